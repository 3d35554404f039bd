/*
 * Fills a dropdown with the users in role 13 from the current connection and exposes the chosen
 * user's Id as a string. A first item with value "-1" stands for no selection and is returned as
 * an empty string.
 */
using System;
using System.Web.UI;
using System.Web.UI.WebControls;

public class FOOperatorSelector : UserControl
{
	protected DropDownList operatorsList;

	public string UserId
	{
		get
		{
			if (operatorsList.SelectedValue != (-1).ToString())
				return operatorsList.SelectedValue;
			else
				return String.Empty;
		}
		set
		{
			operatorsList.SelectedValue = (!String.IsNullOrEmpty(value)) ? value : (-1).ToString();
		}
	}

	protected void Page_Load(object sender, EventArgs e)
	{
	}

	protected void Page_Init()
	{
		// Binding the items during Init lets the posted-back selection be applied to them later in
		// the page lifecycle.
		fillUsersList(Configuration.CurrentConnectionString);
	}

	private void fillUsersList(string connString)
	{
		operatorsList.Items.Clear();

		operatorsList.DataSource = SqlDBManager.GetUsersInRole(connString, 13);

		operatorsList.DataTextField = "Name";
		operatorsList.DataValueField = "Id";
		operatorsList.DataBind();
		operatorsList.Items.Insert(0, new ListItem(ResourceHelper.LoadResString("NO_FOOPERATORS_SELECTED"), (-1).ToString()));

	}
}
