using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;

/// <summary>
/// Компонент скругленной закгловка
/// </summary>
public partial class RoundedHeader : System.Web.UI.UserControl
{
    /// <summary>
    /// Текст заголовка
    /// </summary>
    public string HeaderText 
    {
        // The label text survives postbacks only through the label's own view state.
        set
        {
            lblHeaderText.Text = value;
        }
        get 
        {
            return lblHeaderText.Text;
        }
    }
}
