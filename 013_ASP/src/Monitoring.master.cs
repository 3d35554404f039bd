using System.Web;
using System.Web.Profile;
using System.Web.UI;
using System.Web.UI.WebControls;
using QuataVik.RentaRia.Utils;
using AjaxControlToolkit;
using QuataVik.RentaRia.Utils.Barcode2D;

public partial class Monitoring : System.Web.UI.MasterPage
{
    #region - Свойства -
    /// <summary>
    /// экземпляр класса с профилем пользователя.
    /// </summary>
    protected new DefaultProfile Profile { get { return (DefaultProfile)Context.Profile; } }
    /// <summary>
    /// экземпляр класса текущего приложения, обращение к переменным приложения.
    /// </summary>
    protected new ASP.global_asax ApplicationInstance { get { return (ASP.global_asax)Context.ApplicationInstance; } }
    #endregion
}
