using System;
using System.Web.UI;

/// <summary>
/// Base of the filter editors that FilterSettings.aspx loads: shows the settings of the filter
/// being edited and stores them when the page saves (in the database) or applies (in the
/// session, as the temporary filter) it.
/// </summary>
public abstract class BaseFilter : UserControl
{
    protected abstract void ShowFilterParameters(int filterId);
    protected abstract void SaveFilterInDatabase(string connString, int filterId);
    protected abstract void SaveFilterInSession();

    protected override void OnLoad(EventArgs e)
    {
        IFilterSettingsPage settingsPage = Page as IFilterSettingsPage;
        if (settingsPage != null)
        {
            settingsPage.SaveFilter += new SaveFilterEventHandler(saveFilter);
            // shown once the selectors of the editor have filled their lists (in their own Load)
            if (!IsPostBack)
                Page.LoadComplete += delegate(object sender, EventArgs args) { ShowFilterParameters(settingsPage.FilterId); };
        }
        base.OnLoad(e);
    }

    private void saveFilter(object sender, SaveFilterEventArgs e)
    {
        if (e.IsTemporary)
            SaveFilterInSession();
        else
            SaveFilterInDatabase(Configuration.CurrentConnectionString, e.FilterId);
    }
}
