namespace Torlatix.WelleLia.WebStations.Verification
{
	using System;
	using System.Configuration;
	using System.IO;
	using System.Web;
	using System.Web.UI;
	using System.Web.UI.HtmlControls;
	using System.Web.UI.WebControls;

	/// <summary>
	/// Login page of Verification Station application.
	/// </summary>
	public class Login : Page
	{
		/// <summary>
		/// Gets or sets the body element of the page.
		/// </summary>
		protected HtmlGenericControl mainBody;

		/// <summary>
		/// Gets or sets the main form of the page.
		/// </summary>
		protected HtmlForm mainForm;

		/// <summary>
		/// Gets or sets the header image block.
		/// </summary>
		protected HtmlGenericControl headerImage;

		/// <summary>
		/// Gets or sets the image of the page header.
		/// </summary>
		protected Image Image1;

		/// <summary>
		/// Gets or sets UI element that shows the list of available languages.
		/// </summary>
		protected DropDownList LanguageCombo;

		/// <summary>
		/// Gets or sets UI element that shows the error message.
		/// </summary>
		protected Literal ErrorMessageLiteral;

		/// <summary>
		/// Gets or sets UI element for the user login.
		/// </summary>
		protected TextBox LoginTextBox;

		/// <summary>
		/// Gets or sets UI element for the user password.
		/// </summary>
		protected TextBox PasswordTextBox;

		/// <summary>
		/// Gets or sets UI element that process a click on the 'Log on' button.
		/// </summary>
		protected Button LogOnButton;

		/// <summary>
		/// Gets or sets the link to the registration page.
		/// </summary>
		protected HyperLink RegistrationLink;

		/// <summary>
		/// Gets or sets the footer block of the page.
		/// </summary>
		protected HtmlGenericControl footerDiv;

		/// <summary>
		/// Prepares current page.
		/// </summary>
		protected override void InitializeCulture()
		{
			Tools.SetUserLanguage();
			base.InitializeCulture();
		}

		/// <summary>
		/// Handles the selection changed event for the language combobox.
		/// </summary>
		/// <param name="sender">The event sender.</param>
		/// <param name="e">The event arguments.</param>
		protected void LanguageChanged(object sender, EventArgs e)
		{
			if (!string.IsNullOrEmpty(this.LanguageCombo.SelectedValue))
			{
				UserSettings.UserLanguage = this.LanguageCombo.SelectedValue;

				bool eForm = string.Equals(this.Request.QueryString["EForm"], bool.TrueString, StringComparison.OrdinalIgnoreCase);
				this.Response.Redirect(eForm ? Resources.NonLocalizedResources.LoginEFormPagePath : Resources.NonLocalizedResources.LoginPagePath);
			}
		}

		/// <summary>
		/// Prepares UI elements of page.
		/// </summary>
		/// <param name="sender">The event sender.</param>
		/// <param name="e">The event arguments.</param>
		protected void Page_Load(object sender, EventArgs e)
		{
			Response.Cache.SetCacheability(HttpCacheability.NoCache);
			Page.Error += Tools.Page_Error;
			if (!Page.IsPostBack)
			{
				this.detectOldFirefoxAndChrome();

				if (this.checkRedirect())
				{
					return;
				}

				UserSettings.ClearUserData();
				this.LanguageCombo.SelectedValue = UserSettings.UserLanguage;

				string externalLoginUrl = ConfigurationManager.AppSettings["ExternalLoginUrl"];
				if (string.IsNullOrEmpty(ErrorMessageLiteral.Text) && !string.IsNullOrEmpty(externalLoginUrl))
				{
					// Replace IS host with the local host because we can't change the external site setup.
					Uri isUri = new Uri(externalLoginUrl);
					int hostPosition = externalLoginUrl.IndexOf(isUri.Host);
					externalLoginUrl = externalLoginUrl.Substring(0, hostPosition) + this.Request.Url.Host + externalLoginUrl.Substring(hostPosition + isUri.Host.Length);

					// Prepare URL of the current page to return to after successful login on an external site.
					HttpCookie fcAuthRedirectCookie = new HttpCookie("FCAuthCustomRedirect");
					string returnUrl = this.Request.Url.AbsoluteUri;
					int queryPos = returnUrl.IndexOf("?");
					if (queryPos >= 0)
					{
						returnUrl = returnUrl.Substring(0, queryPos);
					}

					fcAuthRedirectCookie.Value = UserSettings.EncodeString(returnUrl + "?redirect=true");
					this.Response.Cookies.Set(fcAuthRedirectCookie);
					this.Response.Redirect(externalLoginUrl);
					return;
				}
			}

			this.initRegistration();
			this.LoginTextBox.Focus();

			if (string.Equals(ConfigurationManager.AppSettings["EnableCustomization"], bool.TrueString, StringComparison.OrdinalIgnoreCase))
			{
				DirectoryInfo currentFolder = new DirectoryInfo(System.AppDomain.CurrentDomain.BaseDirectory);
				FileInfo[] customJsPage = currentFolder.GetFiles("Login.js");
				if (customJsPage.Length > 0)
				{
					this.headerImage.Visible = false;
					this.footerDiv.Visible = false;
					HtmlGenericControl divButtons = new HtmlGenericControl("script");
					divButtons.Attributes.Add("type", "text/javascript");
					divButtons.Attributes.Add("src", "Login.js");
					this.mainBody.Controls.Add(divButtons);
				}
			}
		}

		/// <summary>
		/// Handles click on the LogOn button.
		/// </summary>
		/// <param name="sender">The event sender.</param>
		/// <param name="e">The event arguments.</param>
		protected void LogOnButtonClicked(object sender, EventArgs e)
		{
			if (string.IsNullOrEmpty(this.LoginTextBox.Text))
			{
				this.setErrorMessage("EmptyLogin");
				return;
			}

			this.tryLogOn(string.Empty, this.LoginTextBox.Text, this.PasswordTextBox.Text, false);
		}

		/// <summary>
		/// Prepare registration dialog.
		/// </summary>
		private void initRegistration()
		{
			bool customAuthEnabled = Tools.AreNoCaseEqual(bool.TrueString.ToString(), ConfigurationManager.AppSettings[Resources.NonLocalizedResources.UseCustomAuthenticationKey]);
			this.RegistrationLink.Visible = customAuthEnabled;
			this.RegistrationLink.NavigateUrl = this.getServerUrl() + "/Login/RegistrationPage.aspx";
		}

		/// <summary>
		/// Retrieves URI of the current server.
		/// </summary>
		/// <returns>A full URI with out the end slash symbol (<c>'/'</c>).</returns>
		private string getServerUrl()
		{
			int lastPartUrlPos = this.Request.Url.AbsoluteUri.LastIndexOf('/');
			Tools.ArgumentAssert(lastPartUrlPos > 0);

			int dirUrlPos = this.Request.Url.AbsoluteUri.LastIndexOf('/', lastPartUrlPos - 1);
			Tools.ArgumentAssert(dirUrlPos > 0);

			return this.Request.Url.AbsoluteUri.Substring(0, dirUrlPos);
		}

		/// <summary>
		/// Tries to log on Application Server using specified user name or ticket and password.
		/// </summary>
		/// <param name="ticket">Authorization ticket to check.</param>
		/// <param name="login">The login to check.</param>
		/// <param name="password">The password of the specified user.</param>
		/// <param name="skipHomePage"><c>true</c> if the user should be redirected immediately after the login to deferred task or project selection page.</param>
		/// <returns><c>true</c> if login is successful.</returns>
		private bool tryLogOn(string ticket, string login, string password, bool skipHomePage)
		{
			// Enable single sign-on, aka log on with implicit domain in usernames
			if (login.Length > 0)
			{
				int domainPos = login.IndexOf('\\');
				if (domainPos == -1)
				{
					string defaultDomain = ConfigurationManager.AppSettings[Resources.NonLocalizedResources.DefaultDomainKey];
					if (!string.IsNullOrEmpty(defaultDomain))
					{
						login = defaultDomain + '\\' + login;
					}
				}
			}

			if (bool.TrueString.Equals(ConfigurationManager.AppSettings["UseAuthenticationTicket"], StringComparison.OrdinalIgnoreCase))
			{
				UserSettings.SetUserAuth(ticket, login, password);
				string oldTicket = ticket;
				ticket = ApplicationServerWrapper.CheckAuth() ? UserSettings.AuthTicket : string.Empty;
				UserSettings.ClearUserAuth();
				if (!string.IsNullOrEmpty(oldTicket) && string.IsNullOrEmpty(ticket) && string.IsNullOrEmpty(login) && string.IsNullOrEmpty(password))
				{
					this.ErrorMessageLiteral.Text = this.GetLocalResourceObject("EmptyLogin").ToString();
					return false;
				}
			}

			if (string.IsNullOrEmpty(ticket) && string.IsNullOrEmpty(login) && !string.IsNullOrEmpty(password))
			{
				this.setErrorMessage("EmptyLogin");
				return false;
			}

			bool eForm = string.Equals(this.Request.QueryString["EForm"], bool.TrueString, StringComparison.OrdinalIgnoreCase);
			string errorMessageKey;
			if (!ApplicationServerWrapper.TryLogOn(ticket, login, password, eForm, out errorMessageKey))
			{
				bool redirectToLoginForCustomAuth = (ticket.Length > 0 || login.Length > 0) &&
					Tools.AreNoCaseEqual(bool.TrueString, ConfigurationManager.AppSettings[Resources.NonLocalizedResources.UseCustomAuthenticationKey]);
				if (redirectToLoginForCustomAuth && (errorMessageKey == "NoAvailableProjects" || password == "password"))
				{
					this.redirectToAuthentication(ticket, login, password);
				}
				else
				{
					this.setErrorMessage(string.IsNullOrEmpty(errorMessageKey) ? "InvalidLoginPassword" : errorMessageKey);
				}

				return false;
			}

			string taskId = this.Request.QueryString["taskId"];
			int deferredTaskId = 0;
			if (!string.IsNullOrEmpty(taskId))
			{
				int.TryParse(taskId, out deferredTaskId);
			}

			string roleId = this.Request.QueryString["roleId"];
			int deferredRoleId = 0;
			if (!string.IsNullOrEmpty(roleId))
			{
				int.TryParse(roleId, out deferredRoleId);
			}

			if (deferredTaskId > 0)
			{
				UserSettings.DeferredTaskId = deferredTaskId;

				if (deferredRoleId > 0)
				{
					UserSettings.DeferredRoleId = deferredRoleId;
				}
			}

			UserSettings.UserToken = Tools.GenerateUniqueUserToken();

			string nextPage = Tools.AddTokenToUrl(
				(skipHomePage || UserSettings.DeferredTaskId > 0) ?
					(eForm ? Resources.NonLocalizedResources.SelectProjectAndTemplatePageWithRedirect : Resources.NonLocalizedResources.SelectProjectAndRolePageWithRedirect) :
					(eForm ? Resources.NonLocalizedResources.HomeEFormPagePath : Resources.NonLocalizedResources.HomePagePath));

			this.Response.Redirect(nextPage);

			return true;
		}

		/// <summary>
		/// Shows error message for authorization process.
		/// </summary>
		/// <param name="messageKey">A key used to find error message in the page's resources.</param>
		private void setErrorMessage(string messageKey)
		{
			this.ErrorMessageLiteral.Text = this.GetLocalResourceObject(messageKey).ToString();
		}

		/// <summary>
		/// Checks conditions of the self redirecting to the page.
		/// </summary>
		/// <returns><c>true</c> if redirection was made.</returns>
		private bool checkRedirect()
		{
			UserSettings.CustomAuthTicket = string.Empty;
			if (string.Equals(this.Request.QueryString["windowsAuth"], bool.TrueString, StringComparison.OrdinalIgnoreCase))
			{
				UserSettings.ClearUserData();
				return this.tryLogOn(string.Empty, "system{/*WinAuthUserName*/}metsys", string.Empty, false);
			}
			else if (!string.IsNullOrEmpty(this.Request.QueryString["customAuthTicket"]))
			{
				UserSettings.ClearUserData();
				UserSettings.CustomAuthTicket = this.Request.QueryString["customAuthTicket"];
				return this.tryLogOn(string.Empty, string.Empty, string.Empty, false);
			}
			else if (!string.Equals(this.Request.QueryString["redirect"], bool.TrueString, StringComparison.OrdinalIgnoreCase))
			{
				return false;
			}

			string ticket = bool.TrueString.Equals(ConfigurationManager.AppSettings["UseAuthenticationTicket"], StringComparison.OrdinalIgnoreCase) ? UserSettings.AuthTicket : string.Empty;
			var cookie = this.Request.Cookies[UserSettings.AuthCookieName];
			if (string.IsNullOrEmpty(ticket))
			{
				if (cookie == null || !cookie.HasKeys)
				{
					return false;
				}
			}

			string login = cookie == null ? string.Empty : UserSettings.DecodeTaggedString(cookie[UserSettings.TempLoginKey]);
			if (string.IsNullOrEmpty(login))
			{
				login = cookie == null ? string.Empty : UserSettings.DecodeString(cookie["TempLogin"]);
			}

			string password = cookie == null ? string.Empty : UserSettings.DecodeTaggedString(cookie[UserSettings.TempPasswordKey]);
			if (string.IsNullOrEmpty(password))
			{
				password = cookie == null ? string.Empty : UserSettings.DecodeString(cookie["TempPwd"]);
			}

			UserSettings.ClearUserData();

			return this.tryLogOn(ticket, login, password, true);
		}

		/// <summary>
		/// Creates a path to the page with redirection to external authentication.
		/// </summary>
		/// <param name="ticket">Session ticket to check.</param>
		/// <param name="login">The login to check.</param>
		/// <param name="password">The password of the specified user.</param>
		private void redirectToAuthentication(string ticket, string login, string password)
		{
			UserSettings.SetUserAuth(ticket, login, password);
			this.Response.Redirect(this.getServerUrl() + "/Login/Login.aspx?redirect=verification");
		}

		/// <summary>
		/// Detects Firefox and Chrome older than specified and generates notification for user.
		/// </summary>
		private void detectOldFirefoxAndChrome()
		{
			this.detectOldBrowser("Firefox", 14);
			this.detectOldBrowser("Chrome", 20);
		}

		/// <summary>
		/// Detects specified browser older than required version and generates notification for user.
		/// </summary>
		/// <param name="browser">Browser name.</param>
		/// <param name="requiredVersion">Minimal acceptable version of the specified browser.</param>
		private void detectOldBrowser(string browser, int requiredVersion)
		{
			string browserNameAndVersion = browser + "/";
			int posInUserAgent = (this.Request.UserAgent ?? string.Empty).IndexOf(browserNameAndVersion);
			if (posInUserAgent == -1)
			{
				return;
			}

			string version = this.Request.UserAgent.Substring(posInUserAgent);
			version = version.Replace(browserNameAndVersion, string.Empty);
			posInUserAgent = version.IndexOf('.');
			if (posInUserAgent != -1)
			{
				version = version.Substring(0, posInUserAgent);
			}

			int currentBrowserVersion;
			if (!int.TryParse(version, out currentBrowserVersion) || currentBrowserVersion >= requiredVersion)
			{
				return;
			}

			string alert = this.GetLocalResourceObject("OldBrowser").ToString();

			HtmlGenericControl divButtons = new HtmlGenericControl(
				"script");
			divButtons.Attributes.Add(
				"type",
				"text/javascript");
			divButtons.InnerHtml = "$(function () { window.alert('" + alert + "'); });";
			this.Header.Controls.Add(divButtons);
		}
	}
}
