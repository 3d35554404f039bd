/*
 * Code-behind for a dialog that sends documents to the exceptions stage with a comment. OK records
 * the comment as recent and creates one task at the first Exceptions stage of the batch's type.
 * With query type "batch", "ids" holds a batch id and every document in that batch is sent.
 * Otherwise "ids" lists document ids of the current batch joined by underscores. Both buttons end
 * by emitting a script that names the client close function to run.
 */
namespace Torlatix.WelleLia.WebStations.Verification {
	using System;
	using System.Linq;
	using System.Threading;
	using System.Web;
	using System.Web.UI;
	using System.Web.UI.HtmlControls;

	public partial class SendToExceptions : Page {
		#region Overriden

		protected override void InitializeCulture() {
			Tools.SetUserLanguage();
			base.InitializeCulture();
		}

		#endregion

		#region Event actions

		protected void Page_Load(object sender, EventArgs e) {
			Response.Cache.SetCacheability(HttpCacheability.NoCache);
			this.Page.Error += Tools.Page_Error;
			ApplicationServerWrapper.OpenSession(false);
			Title = Resources.GlobalResources.SendToExceptionsTitle;
		}

		protected void Page_Unload(object sender, EventArgs e) {
			ApplicationServerWrapper.CloseSession();
		}

		protected void OkButtonClicked(object sender, EventArgs e) {
			RecentComments.AddRecentComment(this.CommentTextBox.Text);
			this.sendToExceptions();
			Thread.Sleep(200);
			this.addLoadScript("closeByOk");
		}

		protected void CancelButtonClicked(object sender, EventArgs e) {
			this.addLoadScript("closeByCancel");
		}

		#endregion

		#region Private methods

		private void sendToExceptions() {
			int batchId = 0;
			if (Tools.AreNoCaseEqual(Request.QueryString["type"], "batch"))
				batchId = int.Parse(Request.QueryString["ids"]);
			else
				batchId = UserSettings.CurrentBatchId;

			BatchTypeProperties batchType = this.findBatchType(ApplicationServerWrapper.GetBatchTypeId(batchId));
			// Without cached batch type properties or a matching type, no task is created, yet OK
			// still emits the close script.
			if (batchType == null)
				return;

			foreach (ProcessingStage stage in batchType.ProcessingStages) {
				if (stage.StageType == ProcessingStageType.Exceptions) {
					// A stage with pre-processing gets its task at the pre-processing stage's
					// external id, not its own.
					var stageId = (stage.PreProcessing != null ? stage.PreProcessing.ExternalId : stage.ExternalId);

					int[] ids = null;
					if (Tools.AreNoCaseEqual(Request.QueryString["type"], "batch"))
						ids = ApplicationServerWrapper.GetBatchDocuments(batchId).Select(document => document.Id).ToArray();
					else
						ids = Request.QueryString["ids"].Split("_".ToCharArray()).Select(id => int.Parse(id)).ToArray();

					ApplicationServerWrapper.CreateTask(UserSettings.CurrentSessionId, stageId, TaskPriority.Normal, CommentTextBox.Text, 0, ids, batchId);
					break;
				}
			}
		}

		/// <summary>
		/// Looks up the batch type by id in the properties cached in UserSettings. It returns null
		/// when nothing is cached or no id matches.
		/// </summary>
		private BatchTypeProperties findBatchType(int batchTypeId) {
			BatchTypeProperties[] batchTypes = UserSettings.BatchTypesProperties;
			if (batchTypes == null)
				return null;

			BatchTypeProperties result = null;
			foreach (BatchTypeProperties batchType in batchTypes) {
				if (batchType.Id == batchTypeId) {
					result = batchType;
					break;
				}
			}

			return result;
		}

		private void addLoadScript(string functionName) {
			HtmlGenericControl js = new HtmlGenericControl("script");
			js.Attributes.Add("type", "text/javascript");
			// Produces a head script such as $(closeByOk), passing the named client-side function
			// to $.
			js.InnerHtml = "$(" + functionName + ")";
			this.Header.Controls.Add(js);
		}

		#endregion
	}
}
