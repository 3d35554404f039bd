// Stand-in for the AJAX Control Toolkit (not served by a package registry): one panel of a
// TabContainer, with a header template (the tab's title) and a content template. Both templates
// are instantiated when the panel is initialised, so the controls in them exist for the page's
// Load handler.
using System.Web.UI;
using System.Web.UI.WebControls;

namespace AjaxControlToolkit
{
    [ParseChildren(true)]
    [PersistChildren(false)]
    public class TabPanel : WebControl
    {
        private readonly PlaceHolder _header = new PlaceHolder();
        private readonly PlaceHolder _content = new PlaceHolder();

        public TabPanel() : base(HtmlTextWriterTag.Div)
        {
        }

        [TemplateInstance(TemplateInstance.Single)]
        public ITemplate HeaderTemplate { get; set; }

        [TemplateInstance(TemplateInstance.Single)]
        public ITemplate ContentTemplate { get; set; }

        public string HeaderText { get; set; }

        protected override void OnInit(System.EventArgs e)
        {
            if (HeaderTemplate != null)
                HeaderTemplate.InstantiateIn(_header);
            Controls.Add(_header);
            if (ContentTemplate != null)
                ContentTemplate.InstantiateIn(_content);
            Controls.Add(_content);
            base.OnInit(e);
        }

        internal void RenderHeader(HtmlTextWriter writer)
        {
            if (HeaderTemplate != null)
                _header.RenderControl(writer);
            else
                writer.WriteEncodedText(HeaderText ?? string.Empty);
        }

        protected override void RenderContents(HtmlTextWriter writer)
        {
            _content.RenderControl(writer);
        }
    }
}
