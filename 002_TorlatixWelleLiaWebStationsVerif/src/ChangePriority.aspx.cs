/*
 * Backs a child window that applies one chosen priority to several batches or documents. Each load
 * opens an application-server session and unload closes it, so server calls are valid only between
 * those events. OK applies the change to the ids in the query string and then emits a client
 * script that closes the window. Cancel only emits its close script.
 */
using System;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Diagnostics.CodeAnalysis;
using System.Threading;
using Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi;

namespace Torlatix.WelleLia.WebStations.Verification
{
	// A child window page for changing priorities of selected batches / documents
	// and adding / editing comments of them
	public partial class ChangePriority : System.Web.UI.Page
	{
		[SuppressMessage("Microsoft.Design", "CA1033:InterfaceMethodsShouldBeCallableByChildTypes",
			Justification = "This is a method from a base class.")]
		protected override void InitializeCulture()
		{
			Tools.SetUserLanguage();
			base.InitializeCulture();
		}

		// --- Initialization ---

		protected void Page_Load(object sender, System.EventArgs e)
		{
			Response.Cache.SetCacheability(System.Web.HttpCacheability.NoCache);
			this.Page.Error += Tools.Page_Error;

			ApplicationServerWrapper.OpenSession(false);
			this.Title = Resources.GlobalResources.ChangePriorityTitle;

			if (!this.Page.IsPostBack)
			{
				// On first display the list starts at the value "0", and postbacks keep the user's
				// choice.
				this.PriorityList.SelectedValue = "0";
			}
		}

		protected void Page_Unload(object sender, System.EventArgs e)
		{
			ApplicationServerWrapper.CloseSession();
		}

		protected void OkButtonClicked(object sender, System.EventArgs e)
		{
			changePriority();
			Thread.Sleep(200);
			addLoadScript("closeByOk");
		}

		protected void CancelButtonClicked(object sender, System.EventArgs e)
		{
			addLoadScript("closeByCancel");
		}

		// --- Data processing ---

		// Change priority of selected batches / documents
		private void changePriority()
		{
			TaskPriority priority = (TaskPriority)int.Parse(this.PriorityList.SelectedValue);

			// The ids parameter is an underscore-separated list, so for example "12_15" yields
			// "12" and "15", each parsed as an integer below.
			string[] selectedItems = Request.QueryString["ids"].Split("_".ToCharArray());

			// Batch processing
			if (Tools.AreNoCaseEqual(Request.QueryString["type"], "batch"))
			{
				foreach (string item in selectedItems)
				{
					ApplicationServerWrapper.ChangeBatchPriority(int.Parse(item), priority);
				}

				return;
			}

			// Document processing
			foreach (string item in selectedItems)
			{
				ApplicationServerWrapper.ChangeDocumentPriority(int.Parse(item), priority);
			}
		}

		// Add to header tag of current page client script for specified function of object Page_Load
		private void addLoadScript(string functionName)
		{
			var script = new HtmlGenericControl("script");
			script.Attributes.Add("type", "text/javascript");
			// Wraps the client function name in a $(...) call inside a script element in the page
			// header, so for example "closeByOk" becomes "$(closeByOk)".
			script.InnerHtml = "$(" + functionName + ")";

			this.Header.Controls.Add(script);
		}
	}
}
