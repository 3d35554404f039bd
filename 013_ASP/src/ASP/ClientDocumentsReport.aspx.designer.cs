#pragma warning disable 1591

using System;
using System.Globalization;
using System.Web.UI;
using System.Web.UI.WebControls;

namespace ASP {
    
    
    /// <summary>
    /// clientdocumentsreport_aspx class.
    /// </summary>
    [global::System.Runtime.CompilerServices.CompilerGlobalScopeAttribute()]
    public class clientdocumentsreport_aspx : ClientDocumentsReport {

        private static object stringResource;

        public clientdocumentsreport_aspx() {
            this.AppRelativeVirtualPath = "~/ClientDocumentsReport.aspx";
            if (stringResource == null)
                stringResource = null;
            Server.ScriptTimeout = 30000000;
        }

        private string GetReportTitle() {
            return Convert.ToString(this.GetGlobalResourceObject("Resource", "MSG_CLIENTDOCUMENTS_REPORT_TITLE"), CultureInfo.CurrentCulture);
        }

        private AjaxControlToolkit.ToolkitScriptManager __BuildControlmainScriptManager() {
            AjaxControlToolkit.ToolkitScriptManager scriptManager = new AjaxControlToolkit.ToolkitScriptManager();
            mainScriptManager = scriptManager;
            scriptManager.TemplateControl = this;
            scriptManager.ApplyStyleSheetSkin(this);
            scriptManager.ID = "mainScriptManager";
            scriptManager.EnablePartialRendering = true;
            scriptManager.AsyncPostBackTimeout = 900;
            return scriptManager;
        }

        private Literal __BuildControllitClientDocumentsReport() {
            Literal literal = new Literal();
            litClientDocumentsReport = literal;
            literal.TemplateControl = this;
            literal.ID = "litClientDocumentsReport";
            literal.Text = GetReportTitle();
            return literal;
        }

        private documentsreportsparametersui_ascx __BuildControlDocumentsReportsParametersUIClientDoc() {
            documentsreportsparametersui_ascx parametersUI = new documentsreportsparametersui_ascx();
            DocumentsReportsParametersUIClientDoc = parametersUI;
            parametersUI.InitializeAsUserControl(this.Page);
            parametersUI.ID = "DocumentsReportsParametersUIClientDoc";
            parametersUI.IsBatchTypeDetailsSelector = false;
            parametersUI.IsLoadAllItemsItemInList = false;
            parametersUI.ShowReport += new DocumentsReportsParametersUI.ShowDocumentsReportEventHandler(DocumentsReportsParametersUIClientDoc_ShowReport);
            return parametersUI;
        }

        private void __BuildControldataContent(Control container) {
            IParserAccessor content = container;
            content.AddParsedSubObject(new LiteralControl("\r\n    "));
            content.AddParsedSubObject(__BuildControlmainScriptManager());
            content.AddParsedSubObject(new LiteralControl("\r\n    <table width=\"100%\" cellpadding=\"0\" cellspacing=\"0\">\r\n        <tr>\r\n            <td class=\"PageHeader\">\r\n                "));
            content.AddParsedSubObject(__BuildControllitClientDocumentsReport());
            content.AddParsedSubObject(new LiteralControl("\r\n            </td>\r\n        </tr>\r\n        <tr>\r\n            <td>\r\n                "));
            content.AddParsedSubObject(__BuildControlDocumentsReportsParametersUIClientDoc());
            content.AddParsedSubObject(new LiteralControl("\r\n            </td>\r\n        </tr>\r\n    </table>\r\n"));
        }

        private void __BuildControlTree(clientdocumentsreport_aspx page) {
            page.MasterPageFile = "~/Monitoring.master";
            page.Theme = "DefaultTheme";
            page.ViewStateEncryptionMode = ViewStateEncryptionMode.Never;
            page.MaintainScrollPositionOnPostBack = true;
            InitializeCulture();
            AddContentTemplate("MonitoringContent", new CompiledTemplateBuilder(new BuildTemplateMethod(__BuildControldataContent)));
            ((IParserAccessor)page).AddParsedSubObject(new LiteralControl("\r\n"));
            page.Title = GetReportTitle();
        }

        protected override void FrameworkInitialize() {
            base.FrameworkInitialize();
            this.SetStringResourcePointer(stringResource, 0);
            __BuildControlTree(this);
        }
    }
}

#pragma warning restore 1591
