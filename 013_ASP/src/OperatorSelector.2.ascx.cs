/*
 * Exposes the selected value of usersList as a user Id. The "-1" placeholder or an empty value is
 * returned as an empty string, and an empty string assigned to UserId selects "-1".
 */
using System;
using System.Web.UI;
using Administration.Web;

public partial class OperatorSelector : UserControl
{
    protected void Page_Load(object sender, EventArgs e)
    {

    }

	public string UserId
	{
		get
		{
			if ((usersList.SelectedValue != (-1).ToString()) && (!String.IsNullOrEmpty(usersList.SelectedValue)))
				return usersList.SelectedValue;
			else
				return String.Empty;
		}
		set
		{
			usersList.SelectedValue = (!String.IsNullOrEmpty(value)) ? value : (-1).ToString();
		}
	}
}
