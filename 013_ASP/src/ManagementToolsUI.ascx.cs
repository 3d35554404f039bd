/*
 * Shows a list of custom report parameters in a repeater and reads their current values back.
 * Setting Parameters stores the array in view state, binds one repeater item per element and shows
 * the heading label only for a non-empty array. Getting it rebuilds the array from the
 * CustomParameter controls in the repeater.
 */
using System;
using System.Collections.Generic;
using System.Web.UI;
using System.Web.UI.WebControls;

public partial class CustomParameters : System.Web.UI.UserControl
{
    protected Label lblParameterList;
    protected Repeater repParametersList;

    public CustomReportParameterBase[] Parameters
    {
        get
        {
            // The view state entry only marks that parameters were set; the values returned come
            // from the controls, so edits made in them are included. A null assignment leaves the
            // entry null and yields an empty array.
            if (ViewState["parameters"] != null)
            {
                List<CustomReportParameterBase> list = new List<CustomReportParameterBase>();
                foreach (Control control in repParametersList.Controls)
                {
                    if (control is RepeaterItem)
                    {
                        // Only direct children of each repeater item are checked, so a
                        // CustomParameter nested deeper would not be collected.
                        foreach (Control cControl in control.Controls)
                        {
                            if (cControl is CustomParameter)
                            {
                                CustomParameter custParam = (CustomParameter)cControl;
                                list.Add(custParam.Parameter);
                            }
                        }
                    }
                }
                return list.ToArray();
            }
            return new CustomReportParameterBase[0];
        }
        set
        {
            ViewState["parameters"] = value;
            repParametersList.DataSource = value;
            repParametersList.DataBind();
            if (value != null && value.Length > 0)
            {
                lblParameterList.Visible = true;
            }
            else
            {
                lblParameterList.Visible = false;
            }
        }
    }

    protected void Page_Load(object sender, EventArgs e)
    {
    }
}
