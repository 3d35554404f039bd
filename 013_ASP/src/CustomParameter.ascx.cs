/*
 * Edits one custom report parameter of type Int, String or Date. Setting Parameter stores it in
 * ViewState and calls prepareUI, which casts it to its typed form, shows a dropdown when it has
 * possible values and otherwise a text box or date selector, and fills in the default and prompt.
 * Reading Parameter copies the visible control's value into that typed copy, writes it back under
 * "parameter" and returns it. All state lives in ViewState, so it survives postbacks, and the
 * getter returns null until Parameter has been set.
 */
using System;
using System.Web.UI;
using System.Web.UI.WebControls;

public partial class CustomParameter : UserControl
{
    protected void Page_Load(object sender, EventArgs e)
    {
    }

    /// <summary>
    /// Typed copy of the parameter, stored by prepareUI; null if none has been stored.
    /// </summary>
    private CustomReportParameter<int?> intParameter
    {
        get
        {
            if(ViewState["intParameter"] != null)
            {
                return (CustomReportParameter<int?>)ViewState["intParameter"];
            }
            return null;
        }
        set { ViewState["intParameter"] = value; }
    }


    private CustomReportParameter<string> stringParameter
    {
        get
        {
            if(ViewState["stringParameter"] != null)
            {
                return (CustomReportParameter<string>)ViewState["stringParameter"];
            }
            return null;
        }
        set { ViewState["stringParameter"] = value; }
    }

    private CustomReportParameter<DateTime?> dateTimeParameter
    {
        get
        {
            if(ViewState["dateTimeParameter"] != null)
            {
                return (CustomReportParameter<DateTime?>)ViewState["dateTimeParameter"];
            }
            return null;
        }
        set { ViewState["dateTimeParameter"] = value; }
    }

    /// <summary>
    /// False when nothing is stored yet, so free entry (text box or date selector) is the default
    /// mode.
    /// </summary>
    private bool iSSelectFromList
    {
        get
        {
            if(ViewState["iSSelectFromList"] != null)
            {
                return (bool)ViewState["iSSelectFromList"];
            }
            return false;
        }
        set { ViewState["iSSelectFromList"] = value; }
    }

    public CustomReportParameterBase Parameter
    {
        get
        {
            if(ViewState["parameter"] != null)
            {
                // The branch is picked by the stored parameter's Type; any other type is returned
                // unchanged.
                if(((CustomReportParameterBase)ViewState["parameter"]).Type == CustomReportParameterType.Int)
                {
                    if(!iSSelectFromList)
                    {
                        // Empty text keeps the previous Value (the default or the last read value)
                        // instead of clearing it; Convert.ToInt32 throws on text such as "12a".
                        if(!string.IsNullOrEmpty(txtText.Text))
                        {
                            intParameter.Value = Convert.ToInt32(txtText.Text);
                        }
                    }
                    else
                    {
                        // Dropdown values are each item's Key.ToString(), so a key of 5 comes back
                        // as "5" and parses to 5.
                        intParameter.Value = Convert.ToInt32(ddlList.SelectedValue);
                    }
                    // Replaces the stored base object with the typed copy, so both ViewState
                    // entries hold the same object.
                    ViewState["parameter"] = intParameter;
                }
                else if(((CustomReportParameterBase)ViewState["parameter"]).Type == CustomReportParameterType.String)
                {
                    if(!iSSelectFromList)
                    {
                        if(string.IsNullOrEmpty(txtText.Text))
                        {
                            // Empty text yields "" and never null.
                            stringParameter.Value = "";
                        }
                        else
                        {
                            stringParameter.Value = txtText.Text;
                        }
                    }
                    else
                    {
                        stringParameter.Value = ddlList.SelectedValue;
                    }
                    ViewState["parameter"] = stringParameter;
                }
                else if(((CustomReportParameterBase)ViewState["parameter"]).Type == CustomReportParameterType.Date)
                {
                    if(!iSSelectFromList)
                    {
                        // As with ints, an empty date keeps the previous value; Convert.ToDateTime
                        // parses with the current culture.
                        if(!string.IsNullOrEmpty(dsDate.Date))
                        {
                            dateTimeParameter.Value = Convert.ToDateTime(dsDate.Date);
                        }
                    }
                    else
                    {
                        dateTimeParameter.Value = Convert.ToDateTime(ddlList.SelectedValue);
                    }
                    ViewState["parameter"] = dateTimeParameter;
                }
                // Null only when Parameter was never set.
                return (CustomReportParameterBase)ViewState["parameter"];
            }
            return null;
        }
        set
        {
            // Stored before prepareUI so the getter can branch on Type even if prepareUI meets an
            // unhandled type.
            ViewState["parameter"] = value;
            prepareUI(value);
        }
    }

    private void prepareUI(CustomReportParameterBase param)
    {
        if(param != null)
        {
            // Every input is hidden first so that only the controls chosen for this type end up
            // visible.
            ddlList.Visible = false;
            dsDate.Visible = false;
            txtText.Visible = false;
            intValidator.Visible = false;
            switch(param.Type)
            {
                case CustomReportParameterType.Int:
                    intParameter = (CustomReportParameter<int?>)param;
                    // Any non-empty PossibleValueList switches to the dropdown; an empty one means
                    // free entry.
                    iSSelectFromList = intParameter.PossibleValueList.Length > 0;
                    if(iSSelectFromList)
                    {
                        ddlList.Visible = true;
                        fillDdlList(intParameter.PossibleValueList, intParameter.DefaultValue);
                    }
                    else
                    {
                        if(intParameter.DefaultValue != null)
                        {
                            // The nullable default is unboxed and shown as text, e.g. 42 becomes
                            // "42".
                            txtText.Text = ((int)intParameter.DefaultValue).ToString();
                        }
                        txtText.Visible = true;
                        // The validator is shown only for free integer entry, not for dropdown or
                        // other types.
                        intValidator.Visible = true;
                    }
                    if(!string.IsNullOrEmpty(intParameter.Prompt))
                    {
                        lblPrompt.Text = intParameter.Prompt;
                    }
                    else
                    {
                        // Without a prompt the name plus a colon is used, e.g. "Year" shows
                        // "Year:".
                        lblPrompt.Text = string.Format("{0}:", intParameter.Name);
                    }
                    break;
                case CustomReportParameterType.String:
                    stringParameter = (CustomReportParameter<string>)param;
                    iSSelectFromList = stringParameter.PossibleValueList.Length > 0;
                    if(iSSelectFromList)
                    {
                        ddlList.Visible = true;
                        fillDdlList(stringParameter.PossibleValueList, stringParameter.DefaultValue);
                    }
                    else
                    {
                        if(stringParameter.DefaultValue != null)
                        {
                            txtText.Text = (string)stringParameter.DefaultValue;
                        }
                        txtText.Visible = true;
                    }
                    if(!string.IsNullOrEmpty(stringParameter.Prompt))
                    {
                        lblPrompt.Text = stringParameter.Prompt;
                    }
                    else
                    {
                        lblPrompt.Text = string.Format("{0}:", stringParameter.Name);
                    }
                    break;
                case CustomReportParameterType.Date:
                    dateTimeParameter = (CustomReportParameter<DateTime?>)param;
                    iSSelectFromList = dateTimeParameter.PossibleValueList.Length > 0;
                    if(iSSelectFromList)
                    {
                        ddlList.Visible = true;
                        // The date default is passed as its short date text, which fillDdlList
                        // compares with each key's ToString() ignoring case.
                        fillDdlList(dateTimeParameter.PossibleValueList,
                                    dateTimeParameter.DefaultValue == null ? null : ((DateTime)dateTimeParameter.DefaultValue).ToShortDateString());
                    }
                    else
                    {
                        if(dateTimeParameter.DefaultValue != null)
                        {
                            dsDate.Date = ((DateTime)dateTimeParameter.DefaultValue).ToShortDateString();
                        }
                        dsDate.Visible = true;
                        // Description and default time are cleared on the selector, leaving the
                        // prompt label as the only caption.
                        dsDate.DateDescription = "";
                        dsDate.DefaultTime = "";
                    }
                    if(!string.IsNullOrEmpty(dateTimeParameter.Prompt))
                    {
                        lblPrompt.Text = dateTimeParameter.Prompt;
                    }
                    else
                    {
                        lblPrompt.Text = string.Format("{0}:", dateTimeParameter.Name);
                    }
                    break;
                // Unknown types leave every input hidden and the prompt unchanged.
                default:
                    break;
            }
        }
    }


    /// <summary>
    /// Rebuilds the dropdown with DisplayValue as text and Key.ToString() as value, flagging items
    /// whose key matches selectedItem ignoring case; with keys 1, 2, 3 and selectedItem 2, the
    /// second item is selected, and with no match none is flagged.
    /// </summary>
    private void fillDdlList(PossibleValueItem[] list, object selectedItem)
    {
        ddlList.Items.Clear();
        foreach(PossibleValueItem item in list)
        {
            ddlList.Items.Add(new ListItem(item.DisplayValue, item.Key.ToString()));
            if(selectedItem != null && item.Key.ToString().Equals(selectedItem.ToString(), StringComparison.InvariantCultureIgnoreCase))
            {
                ddlList.Items[ddlList.Items.Count - 1].Selected = true;
            }
        }
    }

    protected void intValidator_ServerValidate(object source, ServerValidateEventArgs args)
    {
        int i = 0;
        // Empty text is valid; otherwise it must parse as an int, so "15" passes and "1.5" fails.
        args.IsValid = string.IsNullOrEmpty(txtText.Text) ? true : int.TryParse(txtText.Text, out i);
    }
}
