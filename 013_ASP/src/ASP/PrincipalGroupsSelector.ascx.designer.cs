using System;
using System.Globalization;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;

namespace ASP {
    
    
    [global::System.Runtime.CompilerServices.CompilerGlobalScopeAttribute()]
    public class principalgroupsselector_ascx : PrincipalGroupsSelector {

        public principalgroupsselector_ascx()
        {
            this.AppRelativeVirtualPath = "~/PrincipalGroupsSelector.ascx";
        }

        protected override void FrameworkInitialize()
        {
            base.FrameworkInitialize();
            BuildControlTree(this);
        }

        /// <summary>
        /// Текст из локальных ресурсов элемента
        /// </summary>
        private string LocalText(string resourceKey)
        {
            return Convert.ToString(this.GetLocalResourceObject(resourceKey), CultureInfo.CurrentCulture);
        }

        /// <summary>
        /// HTML-кодированное значение поля текущей строки данных
        /// </summary>
        private string EncodedField(string fieldName)
        {
            return Convert.ToString(HttpUtility.HtmlEncode(this.Eval(fieldName)), CultureInfo.CurrentCulture);
        }

        /// <summary>
        /// Литерал с привязкой: между статическими частями вставляется одно и то же значение
        /// </summary>
        private DataBoundLiteralControl CreateBoundLiteral(Func<string> value, params string[] staticParts)
        {
            DataBoundLiteralControl literal = new DataBoundLiteralControl(staticParts.Length, staticParts.Length - 1);
            literal.TemplateControl = this;
            for (int index = 0; index < staticParts.Length; index++)
                literal.SetStaticString(index, staticParts[index]);
            literal.DataBinding += (sender, e) =>
            {
                DataBoundLiteralControl bound = (DataBoundLiteralControl)sender;
                string text = value();
                for (int part = 0; part < staticParts.Length - 1; part++)
                    bound.SetDataBoundString(part, text);
            };
            return literal;
        }

        private void BuildControlTree(Control root)
        {
            IParserAccessor parser = root;
            parser.AddParsedSubObject(BuildUpdatePanel());
            parser.AddParsedSubObject(new LiteralControl("\r\n"));
        }

        private UpdatePanel BuildUpdatePanel()
        {
            UpdatePanel panel = new UpdatePanel();
            UP = panel;
            panel.ContentTemplate = new CompiledTemplateBuilder(BuildUpdatePanelContent);
            panel.ID = "UP";
            return panel;
        }

        private void BuildUpdatePanelContent(Control container)
        {
            IParserAccessor parser = container;
            parser.AddParsedSubObject(new LiteralControl("\r\n    <table><tr><td>\r\n        "));
            parser.AddParsedSubObject(BuildRoundedHeader());
            parser.AddParsedSubObject(new LiteralControl("\r\n        "));
            parser.AddParsedSubObject(BuildGroupsFramePanel());
            parser.AddParsedSubObject(new LiteralControl("\r\n    </td></tr></table>\r\n    <!--Панель для модального окна-->\r\n    "));
            parser.AddParsedSubObject(BuildGroupsListPanel());
            parser.AddParsedSubObject(new LiteralControl("\r\n    "));
            parser.AddParsedSubObject(BuildModalPopupExtender());
            parser.AddParsedSubObject(new LiteralControl("\r\n"));
        }

        private roundedheader_ascx BuildRoundedHeader()
        {
            roundedheader_ascx header = new roundedheader_ascx();
            roundedHeader = header;
            header.InitializeAsUserControl(this.Page);
            header.ID = "roundedHeader";
            return header;
        }

        private Panel BuildGroupsFramePanel()
        {
            Panel panel = new Panel();
            Panel1 = panel;
            panel.TemplateControl = this;
            panel.SkinID = "TableFramePanel";
            panel.ApplyStyleSheetSkin(this.Page);
            panel.ID = "Panel1";
            IParserAccessor parser = panel;
            parser.AddParsedSubObject(new LiteralControl("\r\n            "));
            parser.AddParsedSubObject(BuildHeaderPanel());
            parser.AddParsedSubObject(new LiteralControl("\r\n                "));
            parser.AddParsedSubObject(BuildGroupsView());
            parser.AddParsedSubObject(new LiteralControl("\r\n        "));
            return panel;
        }

        private Panel BuildHeaderPanel()
        {
            Panel panel = new Panel();
            Panel2 = panel;
            panel.ApplyStyleSheetSkin(this.Page);
            panel.ID = "Panel2";
            panel.CssClass = "TableHeader";
            IParserAccessor parser = panel;
            parser.AddParsedSubObject(new LiteralControl("\r\n                "));
            parser.AddParsedSubObject(BuildHeaderLabel());
            parser.AddParsedSubObject(new LiteralControl("\r\n                <span class=\"width30\"></span>\r\n                "));
            parser.AddParsedSubObject(BuildSelectButton());
            parser.AddParsedSubObject(new LiteralControl("\r\n            "));
            return panel;
        }

        private Label BuildHeaderLabel()
        {
            Label label = new Label();
            Label4 = label;
            label.ApplyStyleSheetSkin(this.Page);
            label.ID = "Label4";
            label.CssClass = "SectionInlineHeader";
            label.Text = LocalText("USER_GROUPS_HEADER.Text");
            return label;
        }

        private LinkButton BuildSelectButton()
        {
            LinkButton button = new LinkButton();
            lbtnSelect = button;
            button.ApplyStyleSheetSkin(this.Page);
            button.ID = "lbtnSelect";
            button.Text = LocalText("USER_GROUPS_SELECTORBTN.Text");
            return button;
        }

        /// <summary>
        /// Таблица групп пользователя
        /// </summary>
        private GridView BuildGroupsView()
        {
            GridView grid = new GridView();
            groupsView = grid;
            grid.ApplyStyleSheetSkin(this.Page);
            grid.EmptyDataTemplate = new CompiledTemplateBuilder(BuildNoGroupsTemplate);
            grid.ID = "groupsView";
            grid.AutoGenerateColumns = false;
            grid.DataKeyNames = new string[] { "Id" };
            grid.CellPadding = 4;
            grid.AllowSorting = true;

            TemplateField nameField = new TemplateField();
            nameField.ItemTemplate = new CompiledBindableTemplateBuilder(BuildGroupNameItem, null);
            nameField.SortExpression = "Name";
            nameField.HeaderStyle.HorizontalAlign = HorizontalAlign.Left;
            nameField.ItemStyle.HorizontalAlign = HorizontalAlign.Left;
            nameField.HeaderText = LocalText("GROUP_NAME.HeaderText");
            grid.Columns.Add(nameField);

            BoundField descriptionField = new BoundField();
            descriptionField.DataField = "FullName";
            descriptionField.SortExpression = "FullName";
            descriptionField.ItemStyle.HorizontalAlign = HorizontalAlign.Left;
            descriptionField.ItemStyle.Width = new Unit(100d, UnitType.Percentage);
            descriptionField.HeaderText = LocalText("GROUP_DESCRIPTION.HeaderText");
            grid.Columns.Add(descriptionField);

            grid.Sorting += new GridViewSortEventHandler(groupsView_Sorting);
            return grid;
        }

        private void BuildNoGroupsTemplate(Control container)
        {
            IParserAccessor parser = container;
            parser.AddParsedSubObject(CreateBoundLiteral(() => LocalText("MSG_NO_GROUPS"),
                "\r\n                        ", "\r\n                    "));
        }

        private void BuildGroupNameItem(Control container)
        {
            IParserAccessor parser = container;
            parser.AddParsedSubObject(new LiteralControl("\r\n                                "));
            parser.AddParsedSubObject(BuildDeleteButton());
            parser.AddParsedSubObject(CreateBoundLiteral(() => EncodedField("Name"),
                "\r\n                                ", "\r\n                            "));
        }

        private LinkButton BuildDeleteButton()
        {
            LinkButton button = new LinkButton();
            button.TemplateControl = this;
            button.ApplyStyleSheetSkin(this.Page);
            button.CssClass = "inListDeleteBtn";
            button.Text = "X";
            button.ID = "btnDelete";
            button.DataBinding += (sender, e) =>
                ((LinkButton)sender).CommandArgument = Convert.ToString(this.Eval("Id"), CultureInfo.CurrentCulture);
            button.Click += new EventHandler(btnDelete_Click);
            return button;
        }

        /// <summary>
        /// Панель модального окна выбора групп
        /// </summary>
        private Panel BuildGroupsListPanel()
        {
            Panel panel = new Panel();
            pnlGroupsList = panel;
            panel.TemplateControl = this;
            panel.ApplyStyleSheetSkin(this.Page);
            panel.ID = "pnlGroupsList";
            ((IAttributeAccessor)panel).SetAttribute("Style", "display: none;");
            panel.CssClass = "modalPopupGroup";
            IParserAccessor parser = panel;
            parser.AddParsedSubObject(new LiteralControl("\r\n        <table cellpadding=\"0\" cellspacing=\"0\" width=\"100%\"><tr style=\"padding-bottom:5px;padding-top:5px\">\r\n            <td><span class=\"PopUpTitle\">\r\n                "));
            parser.AddParsedSubObject(BuildPopUpTitle());
            parser.AddParsedSubObject(new LiteralControl("</span>\r\n            </td>\r\n            <td style=\"text-align:right\">"));
            parser.AddParsedSubObject(BuildCloseButton());
            parser.AddParsedSubObject(new LiteralControl("</td>\r\n        </tr>\r\n        </table>\r\n        <div class=\"modalGroupsSelectedList\">\r\n            "));
            parser.AddParsedSubObject(BuildSelectedGroupsView());
            parser.AddParsedSubObject(new LiteralControl("\r\n        </div><br />\r\n        <div style=\"text-align:right\" class=\"modalWindowSelectedWidth\">\r\n            "));
            parser.AddParsedSubObject(BuildOkButton());
            parser.AddParsedSubObject(new LiteralControl("&nbsp;&nbsp;\r\n            "));
            parser.AddParsedSubObject(BuildCancelButton());
            parser.AddParsedSubObject(new LiteralControl("\r\n        </div>\r\n    "));
            return panel;
        }

        private Label BuildPopUpTitle()
        {
            Label label = new Label();
            lblPopUpTitle = label;
            label.ApplyStyleSheetSkin(this.Page);
            label.ID = "lblPopUpTitle";
            label.Text = LocalText("SELECTED_GROUPS.Text");
            return label;
        }

        private LinkButton BuildCloseButton()
        {
            LinkButton button = new LinkButton();
            lbtnClose = button;
            button.ApplyStyleSheetSkin(this.Page);
            button.ID = "lbtnClose";
            button.Text = "X";
            button.CssClass = "modalWindowCloseBtn";
            button.Click += new EventHandler(btnPanelCancel_Click);
            return button;
        }

        /// <summary>
        /// Таблица групп для выбора в модальном окне
        /// </summary>
        private GridView BuildSelectedGroupsView()
        {
            GridView grid = new GridView();
            selectedGroupsView = grid;
            grid.ApplyStyleSheetSkin(this.Page);
            grid.EmptyDataTemplate = new CompiledTemplateBuilder(BuildNoGroupsInDbTemplate);
            grid.ID = "selectedGroupsView";
            grid.AutoGenerateColumns = false;
            grid.DataKeyNames = new string[] { "Id" };
            grid.CellPadding = 1;

            TemplateField nameField = new TemplateField();
            nameField.ItemTemplate = new CompiledBindableTemplateBuilder(BuildSelectableNameItem, null);
            nameField.ItemStyle.CssClass = "modalTableNameCell";
            nameField.HeaderText = LocalText("GROUP_NAME.HeaderText");
            grid.Columns.Add(nameField);

            TemplateField descriptionField = new TemplateField();
            descriptionField.ItemTemplate = new CompiledBindableTemplateBuilder(BuildDescriptionItem, null);
            descriptionField.ItemStyle.CssClass = "modalTableDescCell";
            descriptionField.HeaderText = LocalText("GROUP_DESCRIPTION.HeaderText");
            grid.Columns.Add(descriptionField);

            return grid;
        }

        private void BuildNoGroupsInDbTemplate(Control container)
        {
            IParserAccessor parser = container;
            parser.AddParsedSubObject(CreateBoundLiteral(() => LocalText("MSG_NO_GROUPS_IN_DB"),
                "\r\n                    ", "\r\n                "));
        }

        private void BuildSelectableNameItem(Control container)
        {
            IParserAccessor parser = container;
            parser.AddParsedSubObject(new LiteralControl("\r\n                            "));
            parser.AddParsedSubObject(BuildSelectedCheckBox());
            parser.AddParsedSubObject(CreateBoundLiteral(() => EncodedField("Name"),
                "                    \r\n                            <span title=\"",
                "\">",
                "</span><span class=\"textGradient\" />\r\n                        "));
        }

        private CheckBox BuildSelectedCheckBox()
        {
            CheckBox checkBox = new CheckBox();
            checkBox.TemplateControl = this;
            checkBox.ApplyStyleSheetSkin(this.Page);
            checkBox.ID = "chkSelected";
            checkBox.DataBinding += (sender, e) =>
                ((CheckBox)sender).Checked = (bool)this.Eval("Checked");
            return checkBox;
        }

        private void BuildDescriptionItem(Control container)
        {
            IParserAccessor parser = container;
            parser.AddParsedSubObject(CreateBoundLiteral(() => EncodedField("FullName"),
                "\r\n                            <span title=\"",
                "\">",
                "</span>\r\n                        "));
        }

        private Button BuildOkButton()
        {
            Button button = new Button();
            btnPanelOk = button;
            button.ApplyStyleSheetSkin(this.Page);
            button.ID = "btnPanelOk";
            button.Width = new Unit(100d, UnitType.Pixel);
            button.Text = LocalText("BTN_OK.Text");
            button.Click += new EventHandler(btnPanelOk_Click);
            return button;
        }

        private Button BuildCancelButton()
        {
            Button button = new Button();
            btnPanelCancel = button;
            button.ApplyStyleSheetSkin(this.Page);
            button.ID = "btnPanelCancel";
            button.Width = new Unit(100d, UnitType.Pixel);
            button.Text = LocalText("BTN_CANCEL.Text");
            button.Click += new EventHandler(btnPanelCancel_Click);
            return button;
        }

        private AjaxControlToolkit.ModalPopupExtender BuildModalPopupExtender()
        {
            AjaxControlToolkit.ModalPopupExtender popup = new AjaxControlToolkit.ModalPopupExtender();
            ModalPopupExtender = popup;
            popup.TemplateControl = this;
            popup.ApplyStyleSheetSkin(this.Page);
            popup.ID = "ModalPopupExtender";
            popup.TargetControlID = "lbtnSelect";
            popup.PopupControlID = "pnlGroupsList";
            popup.BackgroundCssClass = "modalBackground";
            popup.DropShadow = true;
            return popup;
        }
    }
}
