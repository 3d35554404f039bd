namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// A rule error that the application server found and wrote into the document XML. The client cannot check
	/// it again: the error stays until the next server check (ServerRuleChecker), and NeedRecheckAtServer marks it
	/// as out of date once the operator has changed one of its fields.
	/// </summary>
	public class ServerRule : RuleBase
	{
		public ServerRule(Error error, DocumentField[] fields, DocumentField erroneousField)
			: base(error.Type, fields, true, error.Criticality, error.Message, erroneousField)
		{
		}

		public bool NeedRecheckAtServer { get; set; }

		protected override void DoCheck()
		{
		}
	}
}
