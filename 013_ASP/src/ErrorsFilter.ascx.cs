/*
 * Moves the settings of an error-log filter between its form controls and storage: the date range,
 * role, project associate and error description text. As BaseFilter overrides, these methods fill
 * the controls from a stored filter, save the controls to the database under a filter id, or keep
 * them in the session as a temporary filter. Both save paths convert the dates to SQL format and
 * trim the description, so both stored copies hold values in the same form.
 */
using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;

public partial class ErrorsFilter : BaseFilter
{
    protected override void ShowFilterParameters(int filterId)
    {
        // The second argument is true only for filter id 0. The helper is told that this is an
        // error-log filter.
        FilterHelper filter = new FilterHelper(filterId, filterId == 0, SqlDBManager.FilterType.ErrorLog);

        dateFrom.Date = filter.GetFilterSettingValue(SqlDBManager.FilterSettingType.StartDate);
        dateTo.Date = filter.GetFilterSettingValue(SqlDBManager.FilterSettingType.FinishDate);

        roleSelector.RoleType = filter.GetFilterSettingValue(SqlDBManager.FilterSettingType.Role);

        projectAssociateSelector.AssociateType = filter.GetFilterSettingValue(SqlDBManager.FilterSettingType.ProjectAssociate);

        txtErrorDescription.Text = filter.GetFilterSettingValue(SqlDBManager.FilterSettingType.ErrorDescription);
    }

    protected override void SaveFilterInDatabase(string connString, int filterId)
    {
        // Each setting is written by a separate call, one row per setting type, all under the same
        // filter id.
        SqlDBManager.SetFilterSetting(connString, filterId, SqlDBManager.FilterSettingType.StartDate, Utility.ConvertDateToSqlFormat(dateFrom.Date));
        SqlDBManager.SetFilterSetting(connString, filterId, SqlDBManager.FilterSettingType.FinishDate, Utility.ConvertDateToSqlFormat(dateTo.Date));
        SqlDBManager.SetFilterSetting(connString, filterId, SqlDBManager.FilterSettingType.Role, roleSelector.RoleType);
        SqlDBManager.SetFilterSetting(connString, filterId, SqlDBManager.FilterSettingType.ProjectAssociate, projectAssociateSelector.AssociateType);
        SqlDBManager.SetFilterSetting(connString, filterId, SqlDBManager.FilterSettingType.ErrorDescription, txtErrorDescription.Text.Trim());
    }


    protected override void SaveFilterInSession()
    {
        // Whatever reads the temporary filter must use these exact session keys.
        Session["TempFilterStartDate"] = Utility.ConvertDateToSqlFormat(dateFrom.Date);
        Session["TempFilterFinishDate"] = Utility.ConvertDateToSqlFormat(dateTo.Date);
        Session["TempFilterRoleType"] = roleSelector.RoleType;
        Session["TempFilterAssociateType"] = projectAssociateSelector.AssociateType;
        Session["TempFilterErrorDescription"] = txtErrorDescription.Text.Trim();
    }
}
