// Stand-in for the AJAX Control Toolkit (not served by a package registry): shows the popup control
// (a panel) over a dimmed page when the target control is clicked, or when the server calls Show().
// Plain script: the popup is hidden at start; the target's click shows it and returns false.
using System.Web.UI;

namespace AjaxControlToolkit
{
    public class ModalPopupExtender : Control
    {
        private bool _show;

        public string TargetControlID { get; set; }
        public string PopupControlID { get; set; }
        public string BackgroundCssClass { get; set; }
        public bool DropShadow { get; set; }
        public string OkControlID { get; set; }
        public string CancelControlID { get; set; }

        public void Show()
        {
            _show = true;
        }

        public void Hide()
        {
            _show = false;
        }

        protected override void Render(HtmlTextWriter writer)
        {
            Control popup = NamingContainer.FindControl(PopupControlID ?? string.Empty);
            Control target = NamingContainer.FindControl(TargetControlID ?? string.Empty);
            if (popup == null)
                return;
            string show = "var p=document.getElementById('" + popup.ClientID + "');if(p){p.style.display='block';p.style.position='fixed';p.style.left='30%';p.style.top='20%';p.style.zIndex='10001';}";
            writer.Write("<script type=\"text/javascript\">(function(){var p=document.getElementById('" + popup.ClientID + "');if(p){p.style.display='none';}");
            if (target != null)
                writer.Write("var t=document.getElementById('" + target.ClientID + "');if(t){t.onclick=function(){" + show + "return false;};}");
            if (_show)
                writer.Write(show);
            writer.Write("})();</script>");
        }
    }
}
