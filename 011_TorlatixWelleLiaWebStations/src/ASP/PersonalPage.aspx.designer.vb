Option Strict On
Option Explicit On


Imports Torlatix.WelleLia.WebStations
Namespace Global.ASP
Partial Public Class personalpage_aspx

	'''<summary>
	'''mainBody control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents mainBody As Global.System.Web.UI.HtmlControls.HtmlGenericControl

	'''<summary>
	'''mainForm control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents mainForm As Global.System.Web.UI.HtmlControls.HtmlForm

	'''<summary>
	'''headerTable control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents headerTable As Global.System.Web.UI.HtmlControls.HtmlTable

	'''<summary>
	'''RoleTitle control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents RoleTitle As Global.System.Web.UI.WebControls.Label

	'''<summary>
	'''operatorNameLabel control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents operatorNameLabel As Global.System.Web.UI.WebControls.Label

	'''<summary>
	'''switchUserButton control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents switchUserButton As Global.System.Web.UI.WebControls.LinkButton

	'''<summary>
	'''RedirectLabel control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents RedirectLabel As Global.System.Web.UI.WebControls.Label

	'''<summary>
	'''NameLabel control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents NameLabel As Global.System.Web.UI.WebControls.Label

	'''<summary>
	'''LoginLabel control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents LoginLabel As Global.System.Web.UI.WebControls.Label

	'''<summary>
	'''EditProfile control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents EditProfile As Global.System.Web.UI.WebControls.LinkButton

	'''<summary>
	'''FrontOfficeLink control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents FrontOfficeLink As Global.System.Web.UI.WebControls.LinkButton

	'''<summary>
	'''DataVerificationLink control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents DataVerificationLink As Global.System.Web.UI.WebControls.LinkButton

	'''<summary>
	'''VerificationLink control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents VerificationLink As Global.System.Web.UI.WebControls.LinkButton

	'''<summary>
	'''ScanStationLink control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents ScanStationLink As Global.System.Web.UI.WebControls.LinkButton

	'''<summary>
	'''MonitoringLink control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents MonitoringLink As Global.System.Web.UI.WebControls.LinkButton

	'''<summary>
	'''StationLabel control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents StationLabel As Global.System.Web.UI.WebControls.Label

	'''<summary>
	'''RequestPrompt control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents RequestPrompt As Global.System.Web.UI.WebControls.Label

	'''<summary>
	'''RequestLabel control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents RequestLabel As Global.System.Web.UI.WebControls.Label

	'''<summary>
	'''ViewProcessedLink control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents ViewProcessedLink As Global.System.Web.UI.WebControls.HyperLink

	'''<summary>
	'''footerTable control.
	'''</summary>
	'''<remarks>
	'''Auto-generated field.
	'''To modify move field declaration from designer file to code-behind file.
	'''</remarks>
	Protected WithEvents footerTable As Global.System.Web.UI.HtmlControls.HtmlTable
End Class
End Namespace
