/*
 * Builds, in code, a role and project picker wrapped in an UpdatePanel. The panel's content
 * template holds a rounded header, a frame with a title label and a project selector, a Repeater
 * that draws one tab row per role, and a TreeView of projects. Each Build method stores its
 * control in a field of PrincipalRolesSelector and wires events to handlers there. The role rows
 * take their class, text and command argument from data-binding handlers that Eval the current
 * item's Id, Type and Name.
 */
using System;
using System.Globalization;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;

namespace ASP
{
    public class principalrolesselector_ascx : PrincipalRolesSelector
    {
        public principalrolesselector_ascx()
        {
            AppRelativeVirtualPath = "~/PrincipalRolesSelector.ascx";
        }

        private roundedheader_ascx BuildRoundedHeader()
        {
            roundedheader_ascx header = new roundedheader_ascx();
            roundedHeader = header;
            header.InitializeAsUserControl(Page);
            header.ID = "roundedHeader";
            return header;
        }

        private Label BuildTitleLabel()
        {
            Label label = new Label();
            Label4 = label;
            label.ApplyStyleSheetSkin(Page);
            label.ID = "Label4";
            label.CssClass = "SectionHeaderNoBlock";
            label.Text = Convert.ToString(GetGlobalResourceObject("Resource", "PRINCIPAL_ROLE_SELECTOR_TITLE"), CultureInfo.CurrentCulture);
            return label;
        }

        private simpleprojectselector_ascx BuildProjectSelector()
        {
            // Unlike the rounded header, the project selector is loaded from its .ascx path and
            // then cast to simpleprojectselector_ascx, so that path must keep producing that type.
            simpleprojectselector_ascx selector = ((simpleprojectselector_ascx)(this.LoadControl("~/SimpleProjectSelector.ascx")));
            ProjectSelector = selector;
            selector.InitializeAsUserControl(Page);
            selector.ID = "ProjectSelector";
            // Project changes raised by the selector reach this control's ChangeCurrentProject
            // handler.
            selector.ChangeCurrentProject += new SimpleProjectSelector.ChangeProjectEventHandler(ChangeCurrentProject);
            return selector;
        }

        private Panel BuildHeaderPanel()
        {
            Panel panel = new Panel();
            Panel2 = panel;
            panel.ApplyStyleSheetSkin(Page);
            panel.ID = "Panel2";
            panel.CssClass = "TableHeader";
            IParserAccessor parser = panel;
            parser.AddParsedSubObject(new LiteralControl("\r\n        "));
            parser.AddParsedSubObject(BuildTitleLabel());
            parser.AddParsedSubObject(new LiteralControl("\r\n        &nbsp;&nbsp;"));
            parser.AddParsedSubObject(BuildProjectSelector());
            parser.AddParsedSubObject(new LiteralControl("\r\n    "));
            return panel;
        }

        private Panel BuildFramePanel()
        {
            Panel panel = new Panel();
            Panel1 = panel;
            // Controls created inside the UpdatePanel template get this control as
            // TemplateControl, so their resource lookups, path resolution and Eval calls refer to
            // this user control.
            panel.TemplateControl = this;
            panel.SkinID = "TableFramePanel";
            panel.ApplyStyleSheetSkin(Page);
            panel.ID = "Panel1";
            IParserAccessor parser = panel;
            parser.AddParsedSubObject(new LiteralControl("\r\n    "));
            parser.AddParsedSubObject(BuildHeaderPanel());
            parser.AddParsedSubObject(new LiteralControl("\r\n"));
            return panel;
        }

        private void BuildRoleListHeader(Control container)
        {
            IParserAccessor parser = container;
            // The header and footer open and close one table around all the items, and each item
            // adds a full tr. The markup is balanced only when all three templates render
            // together.
            parser.AddParsedSubObject(new LiteralControl("<table cellpadding=\"2\" cellspacing=\"0\">"));
        }

        private void BuildRoleListFooter(Control container)
        {
            IParserAccessor parser = container;
            parser.AddParsedSubObject(new LiteralControl("</table>"));
        }

        private DataBoundLiteralControl BuildRoleTabLiteral()
        {
            // Two static strings and one data-bound slot render in the order static 0, bound 0,
            // static 1. That places the bound value inside the td's class attribute, so a class
            // name X becomes <td class='X'><nobr>.
            DataBoundLiteralControl literal = new DataBoundLiteralControl(2, 1);
            literal.TemplateControl = this;
            literal.SetStaticString(0, "\r\n                <tr class=\"Tab\">\r\n                    <td class='");
            literal.SetStaticString(1, "'><nobr>\r\n                        ");
            literal.DataBinding += new EventHandler(BindRoleTabLiteral);
            return literal;
        }

        /// <summary>
        /// Runs while each item is data-bound, when Eval reads Id from that item's data.
        /// GetTabClassName then turns the Id into the tab's CSS class.
        /// </summary>
        public void BindRoleTabLiteral(object sender, EventArgs e)
        {
            DataBoundLiteralControl literal = (DataBoundLiteralControl)sender;
            literal.SetDataBoundString(0, Convert.ToString(GetTabClassName(Eval("Id")), CultureInfo.CurrentCulture));
        }

        private LinkButton BuildRoleButton()
        {
            LinkButton button = new LinkButton();
            button.TemplateControl = this;
            button.ApplyStyleSheetSkin(Page);
            // Every item's button gets the same ID, but each RepeaterItem is a naming container,
            // so the rendered IDs still differ.
            button.ID = "lbtnRole";
            button.DataBinding += new EventHandler(BindRoleButton);
            button.Click += new EventHandler(lbtnRole_Click);
            return button;
        }

        public void BindRoleButton(object sender, EventArgs e)
        {
            LinkButton button = (LinkButton)sender;
            // The role Id goes with the click as CommandArgument, converted to a string using the
            // current culture.
            button.CommandArgument = Convert.ToString(Eval("Id"), CultureInfo.CurrentCulture);
            // The Name is HTML-encoded before ResourceHelper.LoadRoleName receives it together
            // with the numeric Type. LinkButton writes its Text as markup, so a name's own
            // characters are not read as HTML.
            button.Text = Convert.ToString(ResourceHelper.LoadRoleName(Convert.ToInt32(Eval("Type")), HttpUtility.HtmlEncode(Convert.ToString(Eval("Name")))), CultureInfo.CurrentCulture);
        }

        private void BuildRoleItem(Control container)
        {
            IParserAccessor parser = container;
            parser.AddParsedSubObject(BuildRoleTabLiteral());
            parser.AddParsedSubObject(BuildRoleButton());
            parser.AddParsedSubObject(new LiteralControl("        \r\n                    </nobr></td>\r\n                </tr>\r\n            "));
        }

        private Repeater BuildRoleList()
        {
            Repeater repeater = new Repeater();
            roleList = repeater;
            repeater.TemplateControl = this;
            // Each template is a delegate to a Build method: the header and footer builders run
            // once, and BuildRoleItem runs once per data item when the repeater binds.
            repeater.HeaderTemplate = new CompiledTemplateBuilder(new BuildTemplateMethod(BuildRoleListHeader));
            repeater.FooterTemplate = new CompiledTemplateBuilder(new BuildTemplateMethod(BuildRoleListFooter));
            repeater.ItemTemplate = new CompiledTemplateBuilder(new BuildTemplateMethod(BuildRoleItem));
            repeater.ID = "roleList";
            return repeater;
        }

        private TreeView BuildProjectsTree()
        {
            TreeView tree = new TreeView();
            tvProjects = tree;
            tree.TemplateControl = this;
            tree.ApplyStyleSheetSkin(Page);
            tree.ID = "tvProjects";
            tree.NodeStyle.CssClass = "TreeNode";
            tree.ToolTip = "";
            // Only the expand and collapse images get localized tooltips.
            tree.CollapseImageToolTip = Convert.ToString(GetGlobalResourceObject("Resource", "PRINCIPAL_ROLE_SELECTOR_COLAPSE_TOOLTIP"), CultureInfo.CurrentCulture);
            tree.ExpandImageToolTip = Convert.ToString(GetGlobalResourceObject("Resource", "PRINCIPAL_ROLE_SELECTOR_EXPAND_TOOLTIP"), CultureInfo.CurrentCulture);
            return tree;
        }

        private void BuildUpdatePanelContent(Control container)
        {
            IParserAccessor parser = container;
            parser.AddParsedSubObject(new LiteralControl("\r\n"));
            parser.AddParsedSubObject(BuildRoundedHeader());
            parser.AddParsedSubObject(new LiteralControl("\r\n"));
            parser.AddParsedSubObject(BuildFramePanel());
            parser.AddParsedSubObject(new LiteralControl("        \r\n    <table cellpadding=\"0\" cellspacing=\"0\" width=\"100%\">\r\n    <tr><td valign=\"top\">\r\n        "));
            parser.AddParsedSubObject(BuildRoleList());
            parser.AddParsedSubObject(new LiteralControl("\r\n        </td>\r\n        <td valign=\"top\" style=\"width:100%\">\r\n            <div class=\"Tab\">\r\n                "));
            parser.AddParsedSubObject(BuildProjectsTree());
            parser.AddParsedSubObject(new LiteralControl("\r\n            </div>\r\n        </td>\r\n    </tr></table>\r\n\r\n"));
        }

        private UpdatePanel BuildUpdatePanel()
        {
            UpdatePanel panel = new UpdatePanel();
            UP = panel;
            // The content template builds every visible control, so roleList, tvProjects and the
            // other fields stay null until the UpdatePanel instantiates it.
            panel.ContentTemplate = new CompiledTemplateBuilder(new BuildTemplateMethod(BuildUpdatePanelContent));
            panel.ID = "UP";
            return panel;
        }

        private void BuildControlTree(Control container)
        {
            IParserAccessor parser = container;
            parser.AddParsedSubObject(BuildUpdatePanel());
            parser.AddParsedSubObject(new LiteralControl("\r\n"));
        }

        protected override void FrameworkInitialize()
        {
            base.FrameworkInitialize();
            BuildControlTree(this);
        }
    }
}
