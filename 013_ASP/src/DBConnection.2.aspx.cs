using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using Microsoft.Win32.SafeHandles; 
using System.Xml.XPath;
using System.Security.Principal;


public partial class DBConnection : System.Web.UI.Page
{
}
