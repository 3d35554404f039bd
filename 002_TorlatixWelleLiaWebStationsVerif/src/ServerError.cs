namespace Torlatix.WelleLia.WebStations.Verification
{
	using System;
	using System.Web.UI;
	using System.IO;
	using System.Web;
	using System.Web.UI.WebControls;
	using System.Web.UI.HtmlControls;
	using System.Configuration;

	/// <summary>
	/// Server error page.
	/// </summary>
	public class ServerError : System.Web.UI.Page
	{
		/// <summary>
		/// Main body control.
		/// </summary>
		protected HtmlGenericControl mainBody;

		/// <summary>
		/// Header image control.
		/// </summary>
		protected Image headerImage;

		/// <summary>
		/// Header underline control.
		/// </summary>
		protected HtmlGenericControl headerUnderline;

		/// <summary>
		/// Return back link control.
		/// </summary>
		protected HyperLink ReturnLink;

		/// <summary>
		/// Description of error.
		/// </summary>
		protected Literal DetailsLiteral;

		/// <summary>
		/// Initializes the culture.
		/// </summary>
		protected override void InitializeCulture()
		{
			// Set user language on server error page
			Tools.SetUserLanguage();

			// Perform base initialization
			base.InitializeCulture();
		}

		/// <summary>
		/// Handles the Load event of the Page control
		/// </summary>
		/// <param name="sender">The source of the event</param>
		/// <param name="e">The <see cref="System.EventArgs"/> instance containing the event data</param>
		/// <remarks>
		/// Add error details to detailsLiteral
		/// </remarks>
		protected void Page_Load(object sender, EventArgs e)
		{
			try
			{
				// The exception is read from the session under "LastServerError". If it is absent,
				// the loop below throws and the outer catch shows the localized unknown-error text
				// instead.
				Exception error = (Exception)Session["LastServerError"];
				string errorDesc = string.Empty;
				// This walks the inner-exception chain, outermost exception first, and appends one
				// block per exception.
				do
				{
					errorDesc += createErrorDescription(error);
					error = error.InnerException;
				}
				while (error != null);

				DetailsLiteral.Text = errorDesc;

				// A failure to reset the project is ignored, so the error details are still shown.
				try
				{
					// Important! The next request will load the initial web page with stations, 
					// not project selector.
					UserSettings.CurrentProjectId = 0;
				}
				catch
				{
				}
			}
			catch
			{
				DetailsLiteral.Text = this.GetLocalResourceObject("UnknownError").ToString();
			}

			ReturnLink.Focus();

			// Customization applies only when the EnableCustomization setting equals "True",
			// ignoring case. A ServerError.js file in the application base directory then replaces
			// the header image and underline with that script.
			if (string.Equals(ConfigurationManager.AppSettings["EnableCustomization"], bool.TrueString, StringComparison.OrdinalIgnoreCase))
			{
				DirectoryInfo serverErrorDirectory = new DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory);
				if (serverErrorDirectory.GetFiles("ServerError.js").Length > 0)
				{
					this.headerImage.Visible = false;
					this.headerUnderline.Visible = false;
					HtmlGenericControl script = new HtmlGenericControl("script");
					script.Attributes.Add("type", "text/javascript");
					script.Attributes.Add("src", "ServerError.js");
					this.mainBody.Controls.Add(script);
				}
			}
		}

		private string createErrorDescription(Exception error)
		{
			// The type name, message and stack trace are HTML-encoded because the result is
			// written into a Literal as markup.
			string description = "Exception: " + HttpUtility.HtmlEncode(error.GetType().FullName) + ".<br />";
			description += "Message: " + HttpUtility.HtmlEncode(error.Message) + "<br />";
			if (string.IsNullOrEmpty(error.StackTrace))
			{
				description += "StackTrace: unknown.<br />";
			}
			else
			{
				string indent = "<br />&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;"; // Indent is 5 spaces
				// Leading spaces are trimmed. Each CRLF line break becomes a line break followed
				// by five non-breaking spaces.
				description += "StackTrace: " + HttpUtility.HtmlEncode(error.StackTrace.TrimStart(" ".ToCharArray())).Replace("\r\n", indent) + "<br /><br />";
			}

			return description;
		}
	}
}
