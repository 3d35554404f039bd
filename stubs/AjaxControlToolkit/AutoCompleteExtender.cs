// Stand-in for the AJAX Control Toolkit (not served by a package registry): suggests values for a
// text box from a script service method (ServicePath/ServiceMethod, called with prefixText, count and
// contextKey as JSON, the way the toolkit calls it) in an HTML datalist.
using System.Web;
using System.Web.UI;

namespace AjaxControlToolkit
{
    public class AutoCompleteExtender : Control
    {
        public AutoCompleteExtender()
        {
            CompletionSetCount = 10;
            MinimumPrefixLength = 3;
        }

        public string TargetControlID { get; set; }
        public string ServicePath { get; set; }
        // kept in view state, as the toolkit keeps its extender properties: the page sets them on its first load
        public string ServiceMethod { get { return (string)ViewState["ServiceMethod"]; } set { ViewState["ServiceMethod"] = value; } }
        public bool UseContextKey { get; set; }
        public string ContextKey { get { return (string)ViewState["ContextKey"]; } set { ViewState["ContextKey"] = value; } }
        public int MinimumPrefixLength { get; set; }
        public int CompletionSetCount { get; set; }
        public bool EnableCaching { get; set; }
        public string CompletionListCssClass { get; set; }
        public string CompletionListItemCssClass { get; set; }
        public string CompletionListHighlightedItemCssClass { get; set; }

        protected override void Render(HtmlTextWriter writer)
        {
            Control target = NamingContainer.FindControl(TargetControlID ?? string.Empty);
            if (target == null)
                return;
            string listId = ClientID + "_list";
            string url = ResolveUrl(ServicePath ?? string.Empty) + "/" + ServiceMethod;
            string context = UseContextKey ? HttpUtility.JavaScriptStringEncode(ContextKey ?? string.Empty) : string.Empty;
            writer.Write("<datalist id=\"" + listId + "\"></datalist>");
            writer.Write("<script type=\"text/javascript\">(function(){var t=document.getElementById('" + target.ClientID + "');if(!t)return;");
            writer.Write("t.setAttribute('list','" + listId + "');t.setAttribute('autocomplete','off');");
            writer.Write("function load(){if(t.value.length<" + MinimumPrefixLength + ")return;var x=new XMLHttpRequest();x.open('POST','" + HttpUtility.JavaScriptStringEncode(url) + "',true);");
            writer.Write("x.setRequestHeader('Content-Type','application/json; charset=utf-8');x.onreadystatechange=function(){if(x.readyState!=4||x.status!=200)return;");
            writer.Write("var r=JSON.parse(x.responseText);r=r.d||r;var l=document.getElementById('" + listId + "');l.innerHTML='';for(var i=0;i<r.length;i++){var o=document.createElement('option');o.value=r[i];l.appendChild(o);}};");
            writer.Write("x.send(JSON.stringify({prefixText:t.value,count:" + CompletionSetCount + ",contextKey:'" + context + "'}));}");
            writer.Write("t.addEventListener('input',load);t.addEventListener('focus',load);})();</script>");
        }
    }
}
