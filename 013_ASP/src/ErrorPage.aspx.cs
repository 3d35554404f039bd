/*
 * Shows the exception stored in session under "LastError" with its message, description, source
 * and stack trace, filling the labels only on the first load and not on postbacks. When the
 * exception wraps an inner one, the description, source and stack come from the inner exception,
 * and a SOAP fault contributes its detail text. Source and stack labels stay visible only for
 * requests from the local machine.
 */
using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.SessionState;
using System.Web.Security;
using System.Globalization;
using System.Threading;
using System.Web.Services;
using System.Web.Services.Protocols;

public partial class ErrorPage : System.Web.UI.Page 
{
	protected Label Label1;
	protected Label lblErrorMessage;
	protected Label Label6;
	protected Label Label2;
	protected Label lblDescription;
	protected Label lblSourceHeader;
	protected Label lblSource;
	protected Label lblStackHeader;
	protected Label lblStack;
	protected Panel detailsPanel;
	protected HyperLink HyperLink1;

	protected void Page_Load(object sender, System.EventArgs e)
	{
		if (!IsPostBack)
		{
			showErrorInfo();
		}
	}

	protected override void InitializeCulture()
	{
		// Set before base.InitializeCulture so that resource lookups for this request use the
		// configured UI culture.
		Thread.CurrentThread.CurrentUICulture = new CultureInfo(Configuration.CurrentCulture);
		base.InitializeCulture();
	}

	private void showErrorInfo()
	{
		Exception lastError = (Exception)Session["LastError"];
		// With no stored error the message labels stay empty and the source and stack labels are
		// hidden.
		if (lastError == null)
		{
			showDetailsControls(false);
			return;
		}
		Exception innerError = lastError.InnerException;
		lblErrorMessage.Text = Server.HtmlEncode(lastError.Message);
		if (innerError != null)
		{
			SoapException currSoapException = innerError as SoapException;
			// For a SoapException the fault's Detail inner text is shown instead of its Message.
			lblDescription.Text = Server.HtmlEncode(currSoapException == null ? innerError.Message : currSoapException.Detail.InnerText);
			lblSource.Text = Server.HtmlEncode(innerError.Source);
			lblStack.Text = Server.HtmlEncode(innerError.StackTrace);
		}
		else
		{
			lblDescription.Text = Server.HtmlEncode(lastError.Message);
			lblSource.Text = Server.HtmlEncode(lastError.Source);
			lblStack.Text = Server.HtmlEncode(lastError.StackTrace);
		}
		// IsLocal is true only for requests from the same machine, so remote users see just the
		// message and description.
		showDetailsControls(Request.IsLocal);
	}

	private void showDetailsControls(bool isShow)
	{
		lblSource.Visible = isShow;
		lblStack.Visible = isShow;
		lblSourceHeader.Visible = isShow;
		lblStackHeader.Visible = isShow;
	}
}
