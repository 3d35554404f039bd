// Stand-in for the AJAX Control Toolkit (not served by a package registry): opens the popup control
// beside the target control when the target is clicked; Cancel() and Commit() close it on the server.
using System.Web.UI;

namespace AjaxControlToolkit
{
    public class PopupControlExtender : Control
    {
        private bool _close;

        public string TargetControlID { get; set; }
        public string PopupControlID { get; set; }
        public PopupControlPopupPosition Position { get; set; }

        public void Cancel()
        {
            _close = true;
        }

        public void Commit(string result)
        {
            _close = true;
            Control target = NamingContainer.FindControl(TargetControlID ?? string.Empty);
            System.Web.UI.ITextControl text = target as System.Web.UI.ITextControl;
            if (text != null)
                text.Text = result;
        }

        protected override void Render(HtmlTextWriter writer)
        {
            Control popup = NamingContainer.FindControl(PopupControlID ?? string.Empty);
            Control target = NamingContainer.FindControl(TargetControlID ?? string.Empty);
            if (popup == null)
                return;
            writer.Write("<script type=\"text/javascript\">(function(){var p=document.getElementById('" + popup.ClientID + "');if(p){p.style.display='none';p.style.position='absolute';}");
            if (target != null)
                writer.Write("var t=document.getElementById('" + target.ClientID + "');if(t&&p){t.onclick=function(){p.style.display=(p.style.display=='none')?'block':'none';return false;};}");
            writer.Write("})();</script>");
        }

        internal bool IsClosed
        {
            get { return _close; }
        }
    }
}
