// Stand-in for the AJAX Control Toolkit (not served by a package registry): a container of tab
// panels. It renders a header strip with one link a panel and the panels below it; a click on a
// header shows its panel and hides the others (plain script, no toolkit scripts). The first
// visible panel is shown at start.
using System.Linq;
using System.Web.UI;
using System.Web.UI.WebControls;

namespace AjaxControlToolkit
{
    [ParseChildren(typeof(TabPanel))]
    [PersistChildren(true)]
    public class TabContainer : WebControl
    {
        public TabContainer() : base(HtmlTextWriterTag.Div)
        {
        }

        public int ActiveTabIndex { get; set; }

        protected override void AddParsedSubObject(object obj)
        {
            // Only the panels are kept; the white space between them is dropped.
            if (obj is TabPanel)
                Controls.Add((TabPanel)obj);
        }

        protected override void RenderContents(HtmlTextWriter writer)
        {
            TabPanel[] panels = Controls.OfType<TabPanel>().Where(panel => panel.Visible).ToArray();
            int active = ActiveTabIndex >= 0 && ActiveTabIndex < panels.Length ? ActiveTabIndex : 0;
            writer.Write("<div class=\"ajax__tab_header\">");
            for (int i = 0; i < panels.Length; i++)
            {
                writer.Write("<span class=\"ajax__tab_tab" + (i == active ? " ajax__tab_active" : string.Empty) + "\" style=\"cursor:pointer;padding:2px 8px;\" onclick=\"");
                writer.Write("var c=document.getElementById('" + ClientID + "');");
                for (int j = 0; j < panels.Length; j++)
                    writer.Write("document.getElementById('" + panels[j].ClientID + "').style.display='" + (i == j ? "block" : "none") + "';");
                writer.Write("\">");
                panels[i].RenderHeader(writer);
                writer.Write("</span>");
            }
            writer.Write("</div><div class=\"ajax__tab_body\">");
            for (int i = 0; i < panels.Length; i++)
            {
                panels[i].Style["display"] = i == active ? "block" : "none";
                panels[i].RenderControl(writer);
            }
            writer.Write("</div>");
        }
    }
}
