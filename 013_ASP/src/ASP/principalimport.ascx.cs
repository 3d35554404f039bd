/*
 * Builds and renders a popup dialog user control, derived from PrincipalImport, whose base class
 * owns the control fields and event handlers assigned here. The dialog searches accounts through
 * an ObjectDataSource (LDAPPath, LoginToAD, PasswordToAD and related parameters) and lists results
 * in a paged, sortable grid with per-row checkboxes for import. FrameworkInitialize calls
 * __BuildControlTree, which adds five top-level controls. Each builder creates one widget, stores
 * it in a field, applies the skin, sets properties, replaces default texts with local resources
 * and wires handlers. UpdatePanel contents and grid columns are template delegates, run only when
 * instantiated. Rendering goes through __Render__control1, which writes a script block and renders
 * the five children by index, so build order and those indices must agree.
 */
#pragma warning disable 1591

namespace ASP {
    
    
    /// <summary>
    /// principalimport_ascx class.
    /// </summary>
    /// <remarks>
    /// Auto-generated class.
    /// </remarks>
    [global::System.Runtime.CompilerServices.CompilerGlobalScopeAttribute()]
    public class principalimport_ascx : PrincipalImport {
        
        /// <summary>
        /// Static flag shared by every instance. The first constructor run sets it to true, so
        /// later instances skip the one-time block in the constructor.
        /// </summary>
        private static bool @__initialized;
        
        /// <summary>
        /// Static pointer passed to SetStringResourcePointer in FrameworkInitialize. The only
        /// assignment it ever gets is the null set in the constructor.
        /// </summary>
        private static object @__stringResource;
        
        /// <summary>
        /// Sets AppRelativeVirtualPath first. The GetLocalResourceObject calls in the builders
        /// resolve this control's local resources from that virtual path. It then runs the static
        /// one-time initialization if no earlier instance has done so.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public principalimport_ascx() {
            this.AppRelativeVirtualPath = "~/PrincipalImport.ascx";
            // Only the first construction enters this block. Later instances see the flag already
            // true and leave the static pointer untouched.
            if ((global::ASP.principalimport_ascx.@__initialized == false)) {
                global::ASP.principalimport_ascx.@__stringResource = null;
                global::ASP.principalimport_ascx.@__initialized = true;
            }
        }

        /// <summary>
        /// Builds an invisible button that exists only so the ModalPopupExtender has a target. The
        /// extender names it by the ID string set below. The display:none attribute keeps it off
        /// screen. UseSubmitBehavior false renders it as a plain button that posts back through
        /// script instead of acting as a form submit button.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Button @__BuildControlhiddenTargetControlForModalPopup() {
            global::System.Web.UI.WebControls.Button @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.Button();
            this.hiddenTargetControlForModalPopup = @__ctrl;
            // The skin is applied before the explicit properties. Any property this builder sets
            // therefore overrides the skin's value for that property; every other builder follows
            // the same order.
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "hiddenTargetControlForModalPopup";
            ((global::System.Web.UI.IAttributeAccessor)(@__ctrl)).SetAttribute("Style", "display: none");
            @__ctrl.UseSubmitBehavior = false;
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the button placed inside DialogBoxUpdatePanel. Its Click event goes to
        /// lbtnSelect_Click on the base class. UseSubmitBehavior false keeps the Enter key in a
        /// text box from triggering it as the form's submit button.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Button @__BuildControllbtnSelect() {
            global::System.Web.UI.WebControls.Button @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.Button();
            this.lbtnSelect = @__ctrl;
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lbtnSelect";
            @__ctrl.Text = "Импорт...";
            @__ctrl.UseSubmitBehavior = false;
            // Localization pattern repeated in most builders: the markup default is assigned
            // first, then replaced by the local resource value for the key, converted with the
            // current culture. If the lookup returns null, Convert.ToString yields an empty
            // string, so the default text does not survive.
            @__ctrl.Text = global::System.Convert.ToString(this.GetLocalResourceObject("IMPORT_BTN.Text"), global::System.Globalization.CultureInfo.CurrentCulture);
            @__ctrl.Click += new global::System.EventHandler(this.lbtnSelect_Click);
            return @__ctrl;
        }
        
        /// <summary>
        /// Content template of DialogBoxUpdatePanel: lbtnSelect between two whitespace literals. It
        /// runs when the panel instantiates its template, and the lbtnSelect field is assigned only
        /// at that point.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control2(global::System.Web.UI.Control @__ctrl) {
            global::System.Web.UI.IParserAccessor @__parser = ((global::System.Web.UI.IParserAccessor)(@__ctrl));

            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n        "));

            global::System.Web.UI.WebControls.Button @__ctrl1 = this.@__BuildControllbtnSelect();

            @__parser.AddParsedSubObject(@__ctrl1);

            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n    "));
        }
        
        /// <summary>
        /// Builds a small update panel holding just lbtnSelect. In Conditional mode it refreshes
        /// during a partial postback only when a control inside it posts back or its Update method
        /// is called, not on every async postback. Inline render mode wraps it in a span rather
        /// than a div.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.UpdatePanel @__BuildControlDialogBoxUpdatePanel() {
            global::System.Web.UI.UpdatePanel @__ctrl;
            @__ctrl = new global::System.Web.UI.UpdatePanel();
            this.DialogBoxUpdatePanel = @__ctrl;

            // The template wraps a delegate to __BuildControl__control2. The button is created
            // when the panel instantiates ContentTemplate, not in this method.
            System.Web.UI.CompiledTemplateBuilder @__tb = new System.Web.UI.CompiledTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.@__BuildControl__control2));

            @__ctrl.ContentTemplate = @__tb;
            @__ctrl.ID = "DialogBoxUpdatePanel";
            @__ctrl.UpdateMode = System.Web.UI.UpdatePanelUpdateMode.Conditional;
            @__ctrl.RenderMode = System.Web.UI.UpdatePanelRenderMode.Inline;
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the popup's title label, shown in the header row of pnlGroupsList. Its text is
        /// replaced from the POPUP_WINDOW_TITLE resource.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Label @__BuildControllblPopUpTitle() {
            global::System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.Label();
            this.lblPopUpTitle = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lblPopUpTitle";
            @__ctrl.Text = "Импорт пользователей или групп";
            @__ctrl.Text = global::System.Convert.ToString(this.GetLocalResourceObject("POPUP_WINDOW_TITLE.Text"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the "X" link in the popup header, styled by modalWindowCloseBtn. This builder
        /// attaches no Click handler, and TemplateControl is not set here, unlike most other
        /// controls.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.LinkButton @__BuildControllbtnClose() {
            global::System.Web.UI.WebControls.LinkButton @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.LinkButton();
            this.lbtnClose = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lbtnClose";
            @__ctrl.Text = "X";
            @__ctrl.CssClass = "modalWindowCloseBtn";
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the bold black section heading above the connection fields. Only its text comes
        /// from resources; colour and weight are fixed here.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Label @__BuildControllblDomenSettings() {
            global::System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.Label();
            this.lblDomenSettings = @__ctrl;
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lblDomenSettings";
            @__ctrl.Text = "Настройки подключения к Active Directory";
            @__ctrl.ForeColor = System.Drawing.Color.Black;
            @__ctrl.Font.Bold = true;
            @__ctrl.Text = global::System.Convert.ToString(this.GetLocalResourceObject("AD_CONNECTION_SETTINGS_LBL.Text"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the label for the path field. Both Text and ToolTip are taken from resources
        /// under the AD_PATH_LBL key.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Label @__BuildControllblDomen() {
            global::System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.Label();
            this.lblDomen = @__ctrl;
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lblDomen";
            @__ctrl.Text = "Путь:";
            @__ctrl.Text = global::System.Convert.ToString(this.GetLocalResourceObject("AD_PATH_LBL.Text"), global::System.Globalization.CultureInfo.CurrentCulture);
            @__ctrl.ToolTip = global::System.Convert.ToString(this.GetLocalResourceObject("AD_PATH_LBL.ToolTip"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the path text box. MaxLength 150 is rendered as the input's maxlength attribute,
        /// so the browser stops input at 150 characters. The ToolTip is a fixed string and is not
        /// localized.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.TextBox @__BuildControltxtDomen() {
            global::System.Web.UI.WebControls.TextBox @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.TextBox();
            this.txtDomen = @__ctrl;
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "txtDomen";
            @__ctrl.MaxLength = 150;
            @__ctrl.ToolTip = "Format example: place.organisation.com or empty for default global catalog";
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the login label. It starts disabled, like txtLogin, lblPasswor and txtPassword,
        /// while chkIsCurrent starts checked; the initial states of these five controls go
        /// together.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Label @__BuildControllblLogin() {
            global::System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.Label();
            this.lblLogin = @__ctrl;
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lblLogin";
            @__ctrl.Text = "Логин:";
            @__ctrl.Enabled = false;
            @__ctrl.Text = global::System.Convert.ToString(this.GetLocalResourceObject("LOGIN_LBL.Text"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the login text box, disabled at start. Browsers do not post disabled inputs, so
        /// while it stays disabled no typed value reaches the server.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.TextBox @__BuildControltxtLogin() {
            global::System.Web.UI.WebControls.TextBox @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.TextBox();
            this.txtLogin = @__ctrl;
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "txtLogin";
            @__ctrl.MaxLength = 150;
            @__ctrl.Enabled = false;
            @__ctrl.ToolTip = "domain\\user";
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the password label, disabled at start alongside the password box.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Label @__BuildControllblPasswor() {
            global::System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.Label();
            this.lblPasswor = @__ctrl;
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lblPasswor";
            @__ctrl.Text = "Пароль:";
            @__ctrl.Enabled = false;
            @__ctrl.Text = global::System.Convert.ToString(this.GetLocalResourceObject("PASSWORD_LBL.Text"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the password box, limited to 150 characters and disabled at start.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.TextBox @__BuildControltxtPassword() {
            global::System.Web.UI.WebControls.TextBox @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.TextBox();
            this.txtPassword = @__ctrl;
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "txtPassword";
            @__ctrl.MaxLength = 150;
            @__ctrl.Enabled = false;
            // In Password mode the TextBox does not render its Text back to the browser. After any
            // postback, such as one from the AutoPostBack checkboxes, the field shows empty and
            // must be typed again.
            @__ctrl.TextMode = System.Web.UI.WebControls.TextBoxMode.Password;
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the checkbox that starts checked and, with AutoPostBack, posts back as soon as it
        /// is toggled. On that postback CheckedChanged reaches chkIsCurrent_CheckedChanged on the
        /// base class.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.CheckBox @__BuildControlchkIsCurrent() {
            global::System.Web.UI.WebControls.CheckBox @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.CheckBox();
            this.chkIsCurrent = @__ctrl;
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "chkIsCurrent";
            @__ctrl.Text = "Windows authentication";
            @__ctrl.AutoPostBack = true;
            @__ctrl.Checked = true;
            @__ctrl.Text = global::System.Convert.ToString(this.GetLocalResourceObject("AUTHENTICATION_CHK.Text"), global::System.Globalization.CultureInfo.CurrentCulture);
            @__ctrl.CheckedChanged += new global::System.EventHandler(this.chkIsCurrent_CheckedChanged);
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the bold heading for the search and import settings row, with text from
        /// resources.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Label @__BuildControllblImportSetting() {
            global::System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.Label();
            this.lblImportSetting = @__ctrl;
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lblImportSetting";
            @__ctrl.Text = "Настройки импорта и поиска";
            @__ctrl.ForeColor = System.Drawing.Color.Black;
            @__ctrl.Font.Bold = true;
            @__ctrl.Text = global::System.Convert.ToString(this.GetLocalResourceObject("SEARCH_IMPORT_SETTINGS_LBL.Text"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the group-search checkbox, which posts back on toggle to
        /// chkIsGroupSearch_CheckedChanged. Its Checked value is also read during row data binding,
        /// where it decides whether each row's ISettings selector is visible.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.CheckBox @__BuildControlchkIsGroupSearch() {
            global::System.Web.UI.WebControls.CheckBox @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.CheckBox();
            this.chkIsGroupSearch = @__ctrl;
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "chkIsGroupSearch";
            @__ctrl.Text = "Искать группы";
            @__ctrl.AutoPostBack = true;
            @__ctrl.Text = global::System.Convert.ToString(this.GetLocalResourceObject("GROUPS_SEARCH_CHK.Text"), global::System.Globalization.CultureInfo.CurrentCulture);
            @__ctrl.CheckedChanged += new global::System.EventHandler(this.chkIsGroupSearch_CheckedChanged);
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds a checkbox that starts disabled and checked. No handler is attached, so it only
        /// carries state for other code to read.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.CheckBox @__BuildControlchkIsUserImport() {
            global::System.Web.UI.WebControls.CheckBox @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.CheckBox();
            this.chkIsUserImport = @__ctrl;
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "chkIsUserImport";
            @__ctrl.Text = "Импортировать пользователей групп";
            @__ctrl.Enabled = false;
            @__ctrl.Checked = true;
            @__ctrl.Text = global::System.Convert.ToString(this.GetLocalResourceObject("IMPORT_USER_FROM_GROUPS_CHK.Text"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds a checkbox that starts disabled and unchecked, with no handler attached.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.CheckBox @__BuildControlchkIsSubGroupImport() {
            global::System.Web.UI.WebControls.CheckBox @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.CheckBox();
            this.chkIsSubGroupImport = @__ctrl;
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "chkIsSubGroupImport";
            @__ctrl.Text = "Импортировать подгруппы";
            @__ctrl.Enabled = false;
            @__ctrl.Text = global::System.Convert.ToString(this.GetLocalResourceObject("IMPORT_SUBGROUPS_CHK.Text"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the label for the name search field; its text is replaced from the FIND_NAME_LBL
        /// resource.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Label @__BuildControllblName() {
            global::System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.Label();
            this.lblName = @__ctrl;
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lblName";
            @__ctrl.Text = "Логин:";
            @__ctrl.Text = global::System.Convert.ToString(this.GetLocalResourceObject("FIND_NAME_LBL.Text"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the name search box, limited to 50 characters through the rendered maxlength
        /// attribute.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.TextBox @__BuildControltxtName() {
            global::System.Web.UI.WebControls.TextBox @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.TextBox();
            this.txtName = @__ctrl;
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "txtName";
            @__ctrl.MaxLength = 50;
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the search button. OnClientClick runs showIndicator() before the postback script.
        /// That function returns nothing, so the postback always proceeds. This button keeps the
        /// default submit behaviour, unlike the buttons built with UseSubmitBehavior false.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Button @__BuildControlbtnSearch() {
            global::System.Web.UI.WebControls.Button @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.Button();
            this.btnSearch = @__ctrl;
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "btnSearch";
            @__ctrl.Text = "Найти";
            @__ctrl.OnClientClick = "showIndicator();";
            @__ctrl.Text = global::System.Convert.ToString(this.GetLocalResourceObject("FIND_BTN.Text"), global::System.Globalization.CultureInfo.CurrentCulture);
            @__ctrl.Click += new global::System.EventHandler(this.btnSearch_Click);
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the busy indicator image, hidden by an inline style. The showIndicator script
        /// switches it to inline display when search or import is clicked. A later postback that
        /// re-renders it hides it again through this style.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.HtmlControls.HtmlImage @__BuildControlimgIndicator() {
            global::System.Web.UI.HtmlControls.HtmlImage @__ctrl;
            @__ctrl = new global::System.Web.UI.HtmlControls.HtmlImage();
            this.imgIndicator = @__ctrl;
            @__ctrl.TemplateControl = this;
            @__ctrl.Alt = "Выполнение";
            @__ctrl.Src = "Images/indicator.gif";
            @__ctrl.ID = "imgIndicator";
            ((global::System.Web.UI.IAttributeAccessor)(@__ctrl)).SetAttribute("style", "display: none");
            // Only the alt text is localized; Src stays the relative path set above.
            @__ctrl.Alt = global::System.Convert.ToString(this.GetLocalResourceObject("PROCESSING_IMG.alt"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the red error label, starting empty. showIndicator clears its rendered content on
        /// the client so an old error disappears while a new request runs.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Label @__BuildControllblError() {
            global::System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.Label();
            this.lblError = @__ctrl;
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lblError";
            @__ctrl.Text = "";
            @__ctrl.ForeColor = System.Drawing.Color.Red;
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the bold label, starting empty, that sits next to lblError in the status area.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Label @__BuildControllblSacsess() {
            global::System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.Label();
            this.lblSacsess = @__ctrl;
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lblSacsess";
            @__ctrl.Text = "";
            @__ctrl.Font.Bold = true;
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the select-all checkbox in the first column's header. No field holds it, so code
        /// reaching it must look up ID chkImportSelectAll inside the header row.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.CheckBox @__BuildControl__control7() {
            global::System.Web.UI.WebControls.CheckBox @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.CheckBox();
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "chkImportSelectAll";
            return @__ctrl;
        }
        
        /// <summary>
        /// Header template of the checkbox column: a whitespace literal followed by the select-all
        /// checkbox.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control6(global::System.Web.UI.Control @__ctrl) {
            global::System.Web.UI.IParserAccessor @__parser = ((global::System.Web.UI.IParserAccessor)(@__ctrl));

            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n                                "));

            global::System.Web.UI.WebControls.CheckBox @__ctrl1 = this.@__BuildControl__control7();

            @__parser.AddParsedSubObject(@__ctrl1);
        }
        
        /// <summary>
        /// Builds the per-row import checkbox. Each GridViewRow is a naming container, so the same
        /// chkImport ID repeats on every row without clashing. With no field assigned, it is
        /// reached only by FindControl on a row.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.CheckBox @__BuildControl__control9() {
            global::System.Web.UI.WebControls.CheckBox @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.CheckBox();
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "chkImport";
            return @__ctrl;
        }
        
        /// <summary>
        /// Item template of the checkbox column, instantiated once per data row.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control8(global::System.Web.UI.Control @__ctrl) {
            global::System.Web.UI.IParserAccessor @__parser = ((global::System.Web.UI.IParserAccessor)(@__ctrl));

            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n                                "));

            global::System.Web.UI.WebControls.CheckBox @__ctrl1 = this.@__BuildControl__control9();

            @__parser.AddParsedSubObject(@__ctrl1);
        }
        
        /// <summary>
        /// Builds the first grid column: select-all checkbox in the header and chkImport in each
        /// row, centred, with both header and item cells 50 pixels wide.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.TemplateField @__BuildControl__control5() {
            global::System.Web.UI.WebControls.TemplateField @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.TemplateField();

            System.Web.UI.CompiledTemplateBuilder @__tb = new System.Web.UI.CompiledTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.@__BuildControl__control6));

            @__ctrl.HeaderTemplate = @__tb;

            // A bindable builder with a null extraction delegate, so no two-way bound values are
            // read back from this template.
            System.Web.UI.CompiledBindableTemplateBuilder @__tb1 = new System.Web.UI.CompiledBindableTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.@__BuildControl__control8), null);

            @__ctrl.ItemTemplate = @__tb1;
            @__ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Center;
            @__ctrl.ItemStyle.Width = new System.Web.UI.WebControls.Unit(50D, System.Web.UI.WebControls.UnitType.Pixel);
            @__ctrl.HeaderStyle.Width = new System.Web.UI.WebControls.Unit(50D, System.Web.UI.WebControls.UnitType.Pixel);
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the full-name label for each row. The DataBinding handler below fills it when the
        /// row binds.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Label @__BuildControl__control12() {
            global::System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.Label();
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "clmFullName";
            @__ctrl.DataBinding += new global::System.EventHandler(this.@__DataBinding__control12);
            return @__ctrl;
        }
        
        /// <summary>
        /// Eval reads FullName from the data item bound to the current row, and HtmlEncode escapes
        /// it. A value a&lt;b becomes a&amp;lt;b, which the Label writes as is, so the browser
        /// shows a&lt;b instead of treating it as markup. Eval runs separately for ToolTip and
        /// Text.
        /// </summary>
        public void @__DataBinding__control12(object sender, global::System.EventArgs e) {
            global::System.Web.UI.WebControls.Label @__ctrl = ((global::System.Web.UI.WebControls.Label)(sender));
            global::System.Web.UI.IDataItemContainer Container = ((global::System.Web.UI.IDataItemContainer)(@__ctrl.BindingContainer));
            @__ctrl.ToolTip = global::System.Convert.ToString(global::System.Web.HttpUtility.HtmlEncode(this.Eval("FullName")), global::System.Globalization.CultureInfo.CurrentCulture);
            @__ctrl.Text = global::System.Convert.ToString(global::System.Web.HttpUtility.HtmlEncode(this.Eval("FullName")), global::System.Globalization.CultureInfo.CurrentCulture);
        }
        
        /// <summary>
        /// Creates the settings selector user control with new rather than from its markup path.
        /// InitializeAsUserControl is therefore called to run its own initialization against this
        /// page. One instance is created per row, so the ID ISettings repeats inside each row's
        /// naming container.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private importsettingsselector_ascx @__BuildControl__control13() {
            importsettingsselector_ascx @__ctrl;
            @__ctrl = new importsettingsselector_ascx();
            @__ctrl.InitializeAsUserControl(this.Page);
            @__ctrl.ID = "ISettings";
            @__ctrl.DataBinding += new global::System.EventHandler(this.@__DataBinding__control13);
            return @__ctrl;
        }
        
        /// <summary>
        /// Runs as each row binds and decides the row's selector visibility from chkIsGroupSearch
        /// and the row's IsExists value.
        /// </summary>
        public void @__DataBinding__control13(object sender, global::System.EventArgs e) {
            importsettingsselector_ascx @__ctrl = ((importsettingsselector_ascx)(sender));
            global::System.Web.UI.IDataItemContainer Container = ((global::System.Web.UI.IDataItemContainer)(@__ctrl.BindingContainer));
            // If chkIsGroupSearch is unchecked, the ternary yields false without calling Eval. If
            // it is checked, IsExists is unboxed to bool, so every row must supply a non-null
            // boolean there or the cast throws. Example: group search on and IsExists true gives
            // visible; group search off gives hidden for every row.
            @__ctrl.Visible = (bool)(((chkIsGroupSearch.Checked ? (bool)this.Eval("IsExists") : false)));
        }
        
        /// <summary>
        /// Item template of the full-name column: the name label followed by the settings selector,
        /// separated by whitespace literals.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control11(global::System.Web.UI.Control @__ctrl) {
            global::System.Web.UI.IParserAccessor @__parser = ((global::System.Web.UI.IParserAccessor)(@__ctrl));

            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n                                "));

            global::System.Web.UI.WebControls.Label @__ctrl1 = this.@__BuildControl__control12();

            @__parser.AddParsedSubObject(@__ctrl1);

            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n                                "));

            importsettingsselector_ascx @__ctrl2 = this.@__BuildControl__control13();

            @__parser.AddParsedSubObject(@__ctrl2);

            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n                            "));
        }
        
        /// <summary>
        /// Builds the full-name column. SortExpression FullName is the value handed to the Sorting
        /// event when its header is clicked. Wrap false keeps long names on one line.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.TemplateField @__BuildControl__control10() {
            global::System.Web.UI.WebControls.TemplateField @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.TemplateField();

            // As in the checkbox column, the bindable builder has no extraction delegate.
            System.Web.UI.CompiledBindableTemplateBuilder @__tb = new System.Web.UI.CompiledBindableTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.@__BuildControl__control11), null);

            @__ctrl.ItemTemplate = @__tb;
            @__ctrl.ItemStyle.Wrap = false;
            @__ctrl.HeaderText = "Full name";
            @__ctrl.SortExpression = "FullName";
            @__ctrl.HeaderText = global::System.Convert.ToString(this.GetLocalResourceObject("FULLNAME_HEADER.HeaderText"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the login label for each row, filled by its DataBinding handler.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Label @__BuildControl__control16() {
            global::System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.Label();
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "clmName";
            @__ctrl.DataBinding += new global::System.EventHandler(this.@__DataBinding__control16);
            return @__ctrl;
        }
        
        /// <summary>
        /// Reads Name from the current row's data item and HTML-encodes it, as the full-name
        /// handler does for FullName.
        /// </summary>
        public void @__DataBinding__control16(object sender, global::System.EventArgs e) {
            global::System.Web.UI.WebControls.Label @__ctrl = ((global::System.Web.UI.WebControls.Label)(sender));
            global::System.Web.UI.IDataItemContainer Container = ((global::System.Web.UI.IDataItemContainer)(@__ctrl.BindingContainer));
            @__ctrl.ToolTip = global::System.Convert.ToString(global::System.Web.HttpUtility.HtmlEncode(this.Eval("Name")), global::System.Globalization.CultureInfo.CurrentCulture);
            @__ctrl.Text = global::System.Convert.ToString(global::System.Web.HttpUtility.HtmlEncode(this.Eval("Name")), global::System.Globalization.CultureInfo.CurrentCulture);
        }
        
        /// <summary>
        /// Item template of the login column, holding only the clmName label.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control15(global::System.Web.UI.Control @__ctrl) {
            global::System.Web.UI.IParserAccessor @__parser = ((global::System.Web.UI.IParserAccessor)(@__ctrl));

            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n                                "));

            global::System.Web.UI.WebControls.Label @__ctrl1 = this.@__BuildControl__control16();

            @__parser.AddParsedSubObject(@__ctrl1);

            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n                            "));
        }
        
        /// <summary>
        /// Builds the login column, sortable by the Name expression and not wrapping, with its
        /// header text from resources.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.TemplateField @__BuildControl__control14() {
            global::System.Web.UI.WebControls.TemplateField @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.TemplateField();

            System.Web.UI.CompiledBindableTemplateBuilder @__tb = new System.Web.UI.CompiledBindableTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.@__BuildControl__control15), null);

            @__ctrl.ItemTemplate = @__tb;
            @__ctrl.ItemStyle.Wrap = false;
            @__ctrl.HeaderText = "Login";
            @__ctrl.SortExpression = "Name";
            @__ctrl.HeaderText = global::System.Convert.ToString(this.GetLocalResourceObject("NAME_HEADER.HeaderText"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the e-mail label for each row, filled by its DataBinding handler.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Label @__BuildControl__control19() {
            global::System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.Label();
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "clmEmail";
            @__ctrl.DataBinding += new global::System.EventHandler(this.@__DataBinding__control19);
            return @__ctrl;
        }
        
        /// <summary>
        /// Reads Email from the current row's data item, HTML-encoded for both tooltip and text.
        /// </summary>
        public void @__DataBinding__control19(object sender, global::System.EventArgs e) {
            global::System.Web.UI.WebControls.Label @__ctrl = ((global::System.Web.UI.WebControls.Label)(sender));
            global::System.Web.UI.IDataItemContainer Container = ((global::System.Web.UI.IDataItemContainer)(@__ctrl.BindingContainer));
            @__ctrl.ToolTip = global::System.Convert.ToString(global::System.Web.HttpUtility.HtmlEncode(this.Eval("Email")), global::System.Globalization.CultureInfo.CurrentCulture);
            @__ctrl.Text = global::System.Convert.ToString(global::System.Web.HttpUtility.HtmlEncode(this.Eval("Email")), global::System.Globalization.CultureInfo.CurrentCulture);
        }
        
        /// <summary>
        /// Item template of the e-mail column, holding only the clmEmail label.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control18(global::System.Web.UI.Control @__ctrl) {
            global::System.Web.UI.IParserAccessor @__parser = ((global::System.Web.UI.IParserAccessor)(@__ctrl));

            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n                                "));

            global::System.Web.UI.WebControls.Label @__ctrl1 = this.@__BuildControl__control19();

            @__parser.AddParsedSubObject(@__ctrl1);

            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n                            "));
        }
        
        /// <summary>
        /// Builds the e-mail column, sortable by the Email expression, with its header text from
        /// resources.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.TemplateField @__BuildControl__control17() {
            global::System.Web.UI.WebControls.TemplateField @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.TemplateField();

            System.Web.UI.CompiledBindableTemplateBuilder @__tb = new System.Web.UI.CompiledBindableTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.@__BuildControl__control18), null);

            @__ctrl.ItemTemplate = @__tb;
            @__ctrl.ItemStyle.Wrap = false;
            @__ctrl.HeaderText = "Email";
            @__ctrl.SortExpression = "Email";
            @__ctrl.HeaderText = global::System.Convert.ToString(this.GetLocalResourceObject("EMAIL_HEADER.HeaderText"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// Adds the columns in a fixed order: checkbox, full name, login, e-mail. Column index 0 is
        /// the checkbox column, and any code that addresses cells by position depends on this
        /// order.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control4(global::System.Web.UI.WebControls.DataControlFieldCollection @__ctrl) {
            global::System.Web.UI.WebControls.TemplateField @__ctrl1 = this.@__BuildControl__control5();

            @__ctrl.Add(@__ctrl1);

            global::System.Web.UI.WebControls.TemplateField @__ctrl2 = this.@__BuildControl__control10();

            @__ctrl.Add(@__ctrl2);

            global::System.Web.UI.WebControls.TemplateField @__ctrl3 = this.@__BuildControl__control14();

            @__ctrl.Add(@__ctrl3);

            global::System.Web.UI.WebControls.TemplateField @__ctrl4 = this.@__BuildControl__control17();

            @__ctrl.Add(@__ctrl4);
        }
        
        /// <summary>
        /// Builds the results grid that lists the records returned by usersSource.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.GridView @__BuildControlusersView() {
            global::System.Web.UI.WebControls.GridView @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.GridView();
            this.usersView = @__ctrl;
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "usersView";
            // With automatic columns off, only the four template columns above appear, whatever
            // properties the returned objects carry.
            @__ctrl.AutoGenerateColumns = false;
            // DataKeys keeps each row's Sid value after binding, even though no column displays
            // it.
            @__ctrl.DataKeyNames = new string[] {
                    "Sid"};
            @__ctrl.CellPadding = 4;
            // Binds to the data source by its ID string, which must stay equal to the ID set in
            // __BuildControlusersSource.
            @__ctrl.DataSourceID = "usersSource";
            // Paging splits results into pages of 10. For example, 23 records give three pages,
            // the last holding 3. The pager is rendered both above and below the rows.
            @__ctrl.AllowPaging = true;
            @__ctrl.PagerSettings.Position = System.Web.UI.WebControls.PagerPosition.TopAndBottom;
            @__ctrl.AllowSorting = true;
            @__ctrl.PageSize = 10;
            // Columns are filled before the handlers are attached. Sorting, sorting completion,
            // row creation and page changes all go to base-class methods.
            this.@__BuildControl__control4(@__ctrl.Columns);
            @__ctrl.Sorting += new System.Web.UI.WebControls.GridViewSortEventHandler(this.usersView_Sorting);
            @__ctrl.Sorted += new global::System.EventHandler(this.usersView_Sorted);
            @__ctrl.RowCreated += new System.Web.UI.WebControls.GridViewRowEventHandler(this.RowCreated);
            @__ctrl.PageIndexChanging += new System.Web.UI.WebControls.GridViewPageEventHandler(this.usersView_PageIndexChanging);
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the import button, disabled at start. On click it shows the indicator through
        /// showIndicator, then posts back to btnImport_Click.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Button @__BuildControlbtnImport() {
            global::System.Web.UI.WebControls.Button @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.Button();
            this.btnImport = @__ctrl;
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "btnImport";
            @__ctrl.Text = "Импорт";
            @__ctrl.OnClientClick = "showIndicator();";
            @__ctrl.Enabled = false;
            @__ctrl.Text = global::System.Convert.ToString(this.GetLocalResourceObject("IMPORT_RUN_BTN.Text"), global::System.Globalization.CultureInfo.CurrentCulture);
            @__ctrl.Click += new global::System.EventHandler(this.btnImport_Click);
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the 100-pixel-wide close button. With UseSubmitBehavior false it posts back
        /// through script to btnPanelClose_Click, and the Enter key does not activate it.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Button @__BuildControlbtnPanelClose() {
            global::System.Web.UI.WebControls.Button @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.Button();
            this.btnPanelClose = @__ctrl;
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "btnPanelClose";
            @__ctrl.Text = "Ok";
            @__ctrl.Width = new System.Web.UI.WebControls.Unit(100D, System.Web.UI.WebControls.UnitType.Pixel);
            @__ctrl.UseSubmitBehavior = false;
            @__ctrl.Text = global::System.Convert.ToString(this.GetLocalResourceObject("BTN_CLOSE.Text"), global::System.Globalization.CultureInfo.CurrentCulture);
            @__ctrl.Click += new global::System.EventHandler(this.btnPanelClose_Click);
            return @__ctrl;
        }
        
        /// <summary>
        /// Content template of UP, building the connection and search table, the status area, the
        /// grid and the button row. Every control here sits inside UP, so its postbacks are the
        /// panel's own children and refresh UP even in Conditional mode.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control3(global::System.Web.UI.Control @__ctrl) {
            global::System.Web.UI.IParserAccessor @__parser = ((global::System.Web.UI.IParserAccessor)(@__ctrl));

            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n            <!-- блок ввода параметров -->\r\n            <div class=\"modalWindowParameterPlace\" style=\"width: 750px\">\r\n                <table width=\"100%\">\r\n                    <tr>\r\n                        <td colspan=\"4\">\r\n                            "));

            global::System.Web.UI.WebControls.Label @__ctrl1 = this.@__BuildControllblDomenSettings();

            @__parser.AddParsedSubObject(@__ctrl1);

            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n                        </td>\r\n                    </tr>\r\n                    <tr>\r\n                        <td>\r\n                            "));

            global::System.Web.UI.WebControls.Label @__ctrl2 = this.@__BuildControllblDomen();

            @__parser.AddParsedSubObject(@__ctrl2);

            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n                        </td>\r\n                        <td colspan=\"3\">\r\n                            "));

            global::System.Web.UI.WebControls.TextBox @__ctrl3 = this.@__BuildControltxtDomen();

            @__parser.AddParsedSubObject(@__ctrl3);

            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n                        </td>\r\n                    </tr>\r\n                    <tr>\r\n                        <td>\r\n                            "));

            global::System.Web.UI.WebControls.Label @__ctrl4 = this.@__BuildControllblLogin();

            @__parser.AddParsedSubObject(@__ctrl4);

            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n                        </td>\r\n                        <td>\r\n                            "));

            global::System.Web.UI.WebControls.TextBox @__ctrl5 = this.@__BuildControltxtLogin();

            @__parser.AddParsedSubObject(@__ctrl5);

            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n                        </td>\r\n                        <td colspan=\"2\">\r\n                            "));

            global::System.Web.UI.WebControls.Label @__ctrl6 = this.@__BuildControllblPasswor();

            @__parser.AddParsedSubObject(@__ctrl6);

            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n                            "));

            global::System.Web.UI.WebControls.TextBox @__ctrl7 = this.@__BuildControltxtPassword();

            @__parser.AddParsedSubObject(@__ctrl7);

            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n                            "));

            global::System.Web.UI.WebControls.CheckBox @__ctrl8 = this.@__BuildControlchkIsCurrent();

            @__parser.AddParsedSubObject(@__ctrl8);

            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n                        </td>\r\n                    </tr>\r\n                    <tr>\r\n                        <td colspan=\"4\">\r\n                            "));

            global::System.Web.UI.WebControls.Label @__ctrl9 = this.@__BuildControllblImportSetting();

            @__parser.AddParsedSubObject(@__ctrl9);

            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n                        </td>\r\n                    </tr>\r\n                    <tr>\r\n                        <td colspan=\"2\">\r\n                            "));

            global::System.Web.UI.WebControls.CheckBox @__ctrl10 = this.@__BuildControlchkIsGroupSearch();

            @__parser.AddParsedSubObject(@__ctrl10);

            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n                        </td>\r\n                        <td>\r\n                            "));

            global::System.Web.UI.WebControls.CheckBox @__ctrl11 = this.@__BuildControlchkIsUserImport();

            @__parser.AddParsedSubObject(@__ctrl11);

            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n                        </td>\r\n                        <td>\r\n                            "));

            global::System.Web.UI.WebControls.CheckBox @__ctrl12 = this.@__BuildControlchkIsSubGroupImport();

            @__parser.AddParsedSubObject(@__ctrl12);

            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n                        </td>\r\n                    </tr>\r\n                    <tr>\r\n                        <td>\r\n                            "));

            global::System.Web.UI.WebControls.Label @__ctrl13 = this.@__BuildControllblName();

            @__parser.AddParsedSubObject(@__ctrl13);

            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n                        </td>\r\n                        <td>\r\n                            "));

            global::System.Web.UI.WebControls.TextBox @__ctrl14 = this.@__BuildControltxtName();

            @__parser.AddParsedSubObject(@__ctrl14);

            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n                        </td>\r\n                        <td>\r\n                            "));

            global::System.Web.UI.WebControls.Button @__ctrl15 = this.@__BuildControlbtnSearch();

            @__parser.AddParsedSubObject(@__ctrl15);

            // The indicator, error and status labels are placed together in the
            // modalWindowStatusPlace div, which is what showIndicator changes on the client.
            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n                        </td>\r\n                    </tr>\r\n                </table>\r\n            </div>\r\n            <div class=\"modalWindowStatusPlace\">\r\n                <span>\r\n                    "));

            global::System.Web.UI.HtmlControls.HtmlImage @__ctrl16 = this.@__BuildControlimgIndicator();

            @__parser.AddParsedSubObject(@__ctrl16);

            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n                </span>\r\n                "));

            global::System.Web.UI.WebControls.Label @__ctrl17 = this.@__BuildControllblError();

            @__parser.AddParsedSubObject(@__ctrl17);

            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n                "));

            global::System.Web.UI.WebControls.Label @__ctrl18 = this.@__BuildControllblSacsess();

            @__parser.AddParsedSubObject(@__ctrl18);

            // The grid sits in a div fixed at 340 pixels high, between the status area and the
            // button row.
            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n            </div>\r\n            <!-- блок списка -->\r\n            <div style=\"height: 340px\">\r\n                "));

            global::System.Web.UI.WebControls.GridView @__ctrl19 = this.@__BuildControlusersView();

            @__parser.AddParsedSubObject(@__ctrl19);

            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n            </div>\r\n            <br />\r\n            <table style=\"width: 100%\">\r\n                <tr>\r\n                    <td style=\"text-align: left\">\r\n                        "));

            global::System.Web.UI.WebControls.Button @__ctrl20 = this.@__BuildControlbtnImport();

            @__parser.AddParsedSubObject(@__ctrl20);

            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n                    </td>\r\n                    <td style=\"text-align: right\">\r\n                        "));

            global::System.Web.UI.WebControls.Button @__ctrl21 = this.@__BuildControlbtnPanelClose();

            @__parser.AddParsedSubObject(@__ctrl21);

            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n                    </td>\r\n                </tr>\r\n            </table>\r\n        "));
        }
        
        /// <summary>
        /// Builds the update panel wrapping the dialog's whole working area. Like
        /// DialogBoxUpdatePanel, it is Conditional and renders inline.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.UpdatePanel @__BuildControlUP() {
            global::System.Web.UI.UpdatePanel @__ctrl;
            @__ctrl = new global::System.Web.UI.UpdatePanel();
            this.UP = @__ctrl;

            // Content is deferred to __BuildControl__control3. Fields such as txtDomen, usersView
            // and btnImport are assigned only when this template is instantiated.
            System.Web.UI.CompiledTemplateBuilder @__tb = new System.Web.UI.CompiledTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.@__BuildControl__control3));

            @__ctrl.ContentTemplate = @__tb;
            @__ctrl.ID = "UP";
            @__ctrl.RenderMode = System.Web.UI.UpdatePanelRenderMode.Inline;
            @__ctrl.UpdateMode = System.Web.UI.UpdatePanelUpdateMode.Conditional;
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the popup panel: 750 by 580 pixels, class modalPopup, starting with display:none
        /// so it stays hidden until the extender shows it. It holds the title row with lbtnClose
        /// and then UP.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Panel @__BuildControlpnlGroupsList() {
            global::System.Web.UI.WebControls.Panel @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.Panel();
            this.pnlGroupsList = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "pnlGroupsList";
            ((global::System.Web.UI.IAttributeAccessor)(@__ctrl)).SetAttribute("Style", "display: none;");
            @__ctrl.CssClass = "modalPopup";
            @__ctrl.Height = new System.Web.UI.WebControls.Unit(580D, System.Web.UI.WebControls.UnitType.Pixel);
            @__ctrl.Width = new System.Web.UI.WebControls.Unit(750D, System.Web.UI.WebControls.UnitType.Pixel);

            global::System.Web.UI.IParserAccessor @__parser = ((global::System.Web.UI.IParserAccessor)(@__ctrl));

            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n    <table cellpadding=\"0\" cellspacing=\"0\" width=\"100%\">\r\n        <tr>\r\n            <td>\r\n                <span class=\"PopUpTitle\">\r\n                    "));

            global::System.Web.UI.WebControls.Label @__ctrl1 = this.@__BuildControllblPopUpTitle();

            @__parser.AddParsedSubObject(@__ctrl1);

            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("</span>\r\n            </td>\r\n            <td style=\"text-align: right\">\r\n                "));

            global::System.Web.UI.WebControls.LinkButton @__ctrl2 = this.@__BuildControllbtnClose();

            @__parser.AddParsedSubObject(@__ctrl2);

            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n            </td>\r\n        </tr>\r\n    </table>\r\n    "));

            // UP is nested in the popup panel, so partial refreshes replace the dialog's content
            // while the popup itself stays in place.
            global::System.Web.UI.UpdatePanel @__ctrl3 = this.@__BuildControlUP();

            @__parser.AddParsedSubObject(@__ctrl3);

            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n"));
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the modal popup extender that links controls by ID strings: TargetControlID to
        /// the hidden button and PopupControlID to pnlGroupsList. Renaming either control's ID
        /// requires the matching string here. Because the target button is hidden, the user cannot
        /// open the popup by clicking it.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::AjaxControlToolkit.ModalPopupExtender @__BuildControlModalPopupExtender() {
            global::AjaxControlToolkit.ModalPopupExtender @__ctrl;
            @__ctrl = new global::AjaxControlToolkit.ModalPopupExtender();
            this.ModalPopupExtender = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "ModalPopupExtender";
            @__ctrl.TargetControlID = "hiddenTargetControlForModalPopup";
            @__ctrl.PopupControlID = "pnlGroupsList";
            // The background class styles the overlay behind the popup, and DropShadow adds a
            // shadow to the panel.
            @__ctrl.BackgroundCssClass = "modalBackground";
            @__ctrl.DropShadow = true;
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the first select parameter, a string named LDAPPath. It declares only a name and
        /// type, with no default value.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Parameter @__BuildControl__control21() {
            global::System.Web.UI.WebControls.Parameter @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.Parameter();
            @__ctrl.Name = "LDAPPath";
            @__ctrl.Type = System.TypeCode.String;
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Parameter @__BuildControl__control22() {
            global::System.Web.UI.WebControls.Parameter @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.Parameter();
            @__ctrl.Name = "LoginToAD";
            @__ctrl.Type = System.TypeCode.String;
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Parameter @__BuildControl__control23() {
            global::System.Web.UI.WebControls.Parameter @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.Parameter();
            @__ctrl.Name = "PasswordToAD";
            @__ctrl.Type = System.TypeCode.String;
            return @__ctrl;
        }
        
        /// <summary>
        /// Boolean parameter for the impersonation flag. Like the others, it has no default value.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Parameter @__BuildControl__control24() {
            global::System.Web.UI.WebControls.Parameter @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.Parameter();
            @__ctrl.Name = "IsImpersonation";
            @__ctrl.Type = System.TypeCode.Boolean;
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Parameter @__BuildControl__control25() {
            global::System.Web.UI.WebControls.Parameter @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.Parameter();
            @__ctrl.Name = "NameMask";
            @__ctrl.Type = System.TypeCode.String;
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Parameter @__BuildControl__control26() {
            global::System.Web.UI.WebControls.Parameter @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.Parameter();
            @__ctrl.Name = "IsGroup";
            @__ctrl.Type = System.TypeCode.Boolean;
            return @__ctrl;
        }
        
        /// <summary>
        /// Adds the six select parameters. ObjectDataSource picks the GetObjects overload by
        /// matching these names and their count, so renaming one requires the same change in the
        /// method's parameter list. Values can be supplied through the InputParameters of the
        /// Selecting event, which is wired to usersSource_Selecting.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control20(global::System.Web.UI.WebControls.ParameterCollection @__ctrl) {
            global::System.Web.UI.WebControls.Parameter @__ctrl1 = this.@__BuildControl__control21();

            @__ctrl.Add(@__ctrl1);

            global::System.Web.UI.WebControls.Parameter @__ctrl2 = this.@__BuildControl__control22();

            @__ctrl.Add(@__ctrl2);

            global::System.Web.UI.WebControls.Parameter @__ctrl3 = this.@__BuildControl__control23();

            @__ctrl.Add(@__ctrl3);

            global::System.Web.UI.WebControls.Parameter @__ctrl4 = this.@__BuildControl__control24();

            @__ctrl.Add(@__ctrl4);

            global::System.Web.UI.WebControls.Parameter @__ctrl5 = this.@__BuildControl__control25();

            @__ctrl.Add(@__ctrl5);

            global::System.Web.UI.WebControls.Parameter @__ctrl6 = this.@__BuildControl__control26();

            @__ctrl.Add(@__ctrl6);
        }
        
        /// <summary>
        /// Builds the data source behind usersView. ADHelper and its GetObjects method are resolved
        /// by name when a select runs, not at build time.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.ObjectDataSource @__BuildControlusersSource() {
            global::System.Web.UI.WebControls.ObjectDataSource @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.ObjectDataSource();
            this.usersSource = @__ctrl;
            @__ctrl.ID = "usersSource";
            @__ctrl.SelectMethod = "GetObjects";
            // For ObjectDataSource a CacheDuration of 0 means no time limit. With caching on, a
            // select with the same parameter values can be answered from the cache instead of
            // calling GetObjects again.
            @__ctrl.CacheDuration = 0;
            @__ctrl.EnableCaching = true;
            @__ctrl.TypeName = "ADHelper";
            this.@__BuildControl__control20(@__ctrl.SelectParameters);
            @__ctrl.Selecting += new System.Web.UI.WebControls.ObjectDataSourceSelectingEventHandler(this.usersSource_Selecting);
            return @__ctrl;
        }
        
        /// <summary>
        /// Adds the five top-level controls in this order: hidden button, DialogBoxUpdatePanel,
        /// pnlGroupsList, ModalPopupExtender, usersSource. __Render__control1 renders them as
        /// Controls[0] to Controls[4], so inserting or reordering here shifts those indices.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControlTree(global::ASP.principalimport_ascx @__ctrl) {
            global::System.Web.UI.WebControls.Button @__ctrl1 = this.@__BuildControlhiddenTargetControlForModalPopup();
            global::System.Web.UI.IParserAccessor @__parser = ((global::System.Web.UI.IParserAccessor)(@__ctrl));

            @__parser.AddParsedSubObject(@__ctrl1);

            global::System.Web.UI.UpdatePanel @__ctrl2 = this.@__BuildControlDialogBoxUpdatePanel();

            @__parser.AddParsedSubObject(@__ctrl2);

            global::System.Web.UI.WebControls.Panel @__ctrl3 = this.@__BuildControlpnlGroupsList();

            @__parser.AddParsedSubObject(@__ctrl3);

            global::AjaxControlToolkit.ModalPopupExtender @__ctrl4 = this.@__BuildControlModalPopupExtender();

            @__parser.AddParsedSubObject(@__ctrl4);

            global::System.Web.UI.WebControls.ObjectDataSource @__ctrl5 = this.@__BuildControlusersSource();

            @__parser.AddParsedSubObject(@__ctrl5);

            // With a render delegate set, the control renders through __Render__control1 instead
            // of the default loop over its children. The children remain in Controls for lifecycle
            // and postback handling.
            @__ctrl.SetRenderMethodDelegate(new global::System.Web.UI.RenderMethod(this.@__Render__control1));
        }
        
        /// <summary>
        /// Writes a script block, then each child by index with line breaks between them. ClientID
        /// is read at render time, so the element ids in the script match those of the rendered
        /// controls inside their naming containers.
        /// </summary>
        private void @__Render__control1(global::System.Web.UI.HtmlTextWriter @__w, global::System.Web.UI.Control parameterContainer) {
            // showIndicator reveals the indicator image and, if the error element is found,
            // empties it.
            @__w.Write("\r\n<script type=\"text/javascript\">\r\n    function showIndicator() {\r\n        var imgRef = document.getElementById(\'");
            @__w.Write(this.imgIndicator.ClientID);
            @__w.Write("\');\r\n        imgRef.style.display = \'inline\';\r\n        var errRef = document.getElementById(\'");
            @__w.Write(this.lblError.ClientID);
            // checkImportAll starts at row index 1, skipping the grid's first row. It sets every
            // enabled checkbox in the remaining rows to the state of the box passed in. Example:
            // three data rows, one with a disabled box, and chkAll checked: two boxes become
            // checked and the disabled one is unchanged. A missing grid element stops the loop at
            // once.
            @__w.Write("');\r\n        if (errRef) errRef.innerHTML = '';\r\n    }\r\n\r\n    function checkImportAll(chkAll) {\r\n        var gridRef = document.getElementById('");
            @__w.Write(this.usersView.ClientID);
            // checkImport, whose script starts after this ClientID, returns true only when no
            // enabled checkbox after the first row is unchecked. With no data rows, or no grid
            // element, it returns true.
            @__w.Write("');\r\n        for (var r = 1; gridRef && r < gridRef.rows.length; r++) {\r\n            var inputs = gridRef.rows[r].getElementsByTagName('input');\r\n            for (var i = 0; i < inputs.length; i++)\r\n                if (inputs[i].type == 'checkbox' && !inputs[i].disabled) inputs[i].checked = chkAll.checked;\r\n        }\r\n    }\r\n\r\n    function checkImport() {\r\n        var gridRef = document.getElementById('");
            @__w.Write(this.usersView.ClientID);
            @__w.Write("');\r\n        var all = true;\r\n        for (var r = 1; gridRef && r < gridRef.rows.length; r++) {\r\n            var inputs = gridRef.rows[r].getElementsByTagName('input');\r\n            for (var i = 0; i < inputs.length; i++)\r\n                if (inputs[i].type == 'checkbox' && !inputs[i].disabled && !inputs[i].checked) all = false;\r\n        }\r\n        return all;\r\n    }\r\n</script>\r\n");
            // Index 0 is the hidden target button, added first in __BuildControlTree.
            parameterContainer.Controls[0].RenderControl(@__w);
            @__w.Write("\r\n");
            // Index 1 is DialogBoxUpdatePanel.
            parameterContainer.Controls[1].RenderControl(@__w);
            @__w.Write("\r\n<!--Панель для модального окна-->\r\n");
            // Index 2 is the popup panel, preceded by an HTML comment in the output.
            parameterContainer.Controls[2].RenderControl(@__w);
            @__w.Write("\r\n");
            // Index 3 is the ModalPopupExtender, then index 4 is usersSource.
            parameterContainer.Controls[3].RenderControl(@__w);
            @__w.Write("\r\n");
            parameterContainer.Controls[4].RenderControl(@__w);
            @__w.Write("\r\n");
        }
        
        /// <summary>
        /// Calls the base initialization first, then registers the static string resource pointer,
        /// then builds the control tree. The tree therefore exists before the control's Init phase
        /// and before any handler or field is used.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        protected override void FrameworkInitialize() {
            base.FrameworkInitialize();
            SetStringResourcePointer(global::ASP.principalimport_ascx.@__stringResource, 0);
            this.@__BuildControlTree(this);
        }
    }
}

#pragma warning restore 1591
