/*
 * Lets a logged-in user choose a project and a verification role, saves the choice in UserSettings
 * and redirects to the queue list page. Page_Load first checks access in three steps and replaces
 * the user token. On the first request it then tries to open a project automatically, through a
 * deferred task, a single available project or the remembered project. If that does not happen, it
 * fills the project and role drop-downs. Role items carry serialized RoleProperties, and both the
 * values and the selected role are checked again against the server before a project is opened.
 */
using System;
using System.Collections.Generic;
using System.Web;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using Torlatix.WelleLia.WebStations.Verification;
using Resources;
using System.Configuration;
using System.IO;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public class SelectProjectAndRole : System.Web.UI.Page
    {
        protected System.Web.UI.HtmlControls.HtmlGenericControl mainBody;
        protected System.Web.UI.HtmlControls.HtmlForm mainForm;
        protected System.Web.UI.HtmlControls.HtmlGenericControl headerDiv;
        protected System.Web.UI.WebControls.Image Image1;
        protected System.Web.UI.WebControls.Literal OperatorNameLabel;
        protected System.Web.UI.WebControls.Image Image2;
        protected System.Web.UI.WebControls.HyperLink HyperLink1;
        protected System.Web.UI.WebControls.HyperLink HyperLink2;
        protected System.Web.UI.WebControls.Literal ErrorMessageLiteral;
        protected System.Web.UI.WebControls.DropDownList ProjectComboBox;
        protected System.Web.UI.WebControls.DropDownList RoleComboBox;
        protected System.Web.UI.WebControls.Button SelectButton;
        protected System.Web.UI.WebControls.Button RefreshButton;

        protected override void InitializeCulture()
        {
            Tools.SetUserLanguage();
            base.InitializeCulture();
        }

        protected void Page_Load(object sender, EventArgs e)
        {
            // Marks the response as not cacheable, so the browser asks for the page again instead
            // of showing a stored copy.
            Response.Cache.SetCacheability(HttpCacheability.NoCache);

            Page.Error += new EventHandler(Tools.Page_Error);

            // Any failed check sends the user to the login page. The checks run in this order:
            // user id, available stations when customization is enabled, then the request token.
            if (!ApplicationServerWrapper.CheckUserId())
            {
                Response.Redirect(Resources.NonLocalizedResources.LoginPagePath);
                return;
            }

            if (string.Equals(ConfigurationManager.AppSettings["EnableCustomization"], bool.TrueString, StringComparison.OrdinalIgnoreCase) &&
                 string.IsNullOrEmpty(UserSettings.StationsAvailable))
            {
                Response.Redirect(Resources.NonLocalizedResources.LoginPagePath);
                return;
            }

            if(!Tools.CheckToken(Request))
            {
                Response.Redirect(Resources.NonLocalizedResources.LoginPagePath);
                return;
            }

            // The token is replaced on every request, but only after CheckToken has accepted it.
            UserSettings.UserToken = Tools.GenerateUniqueUserToken();

            if (!Page.IsPostBack)
            {
                OperatorNameLabel.Text = UserSettings.UserFullName;
                ProjectInformation[] projects = ApplicationServerWrapper.GetAvailableProjects(false);
                // When the NoRedirect query value is "True", ignoring case, tryRedirect is skipped
                // and the drop-downs are always filled.
                if (!Tools.AreNoCaseEqual(Request.QueryString[NonLocalizedResources.NoRedirectKey], bool.TrueString) &&
                     tryRedirect(projects))
                    return;
                updateProjects(projects);
            }
            // If UserIdleTimeout is not configured, the body attribute is set to "0".
            mainBody.Attributes["userIdleTimeout"] = ConfigurationManager.AppSettings["UserIdleTimeout"] ?? "0";
            mainBody.Attributes["onload"] = "pageLoaded()";

            if (string.Equals(ConfigurationManager.AppSettings["EnableCustomization"], bool.TrueString, StringComparison.OrdinalIgnoreCase))
            {
                DirectoryInfo applicationPath = new DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory);
                if (applicationPath.GetFiles("SelectProjectAndRole.js").Length > 0)
                {
                    headerDiv.Visible = false;
                    HtmlGenericControl scriptObj = new HtmlGenericControl("script");
                    scriptObj.Attributes.Add("type", "text/javascript");
                    scriptObj.Attributes.Add("src", "SelectProjectAndRole.js");
                    mainBody.Controls.Add(scriptObj);
                }
            }
        }

        protected void ProjectChanged(object sender, EventArgs e)
        {
            // Clearing the remembered role makes fillRoleCombo keep the role name that was
            // selected for the previous project; if the new project has no role with that name,
            // the first role is selected.
            UserSettings.UserRole = null;

            fillRoleCombo(Int32.Parse(ProjectComboBox.SelectedValue));

            updateControlsState();
        }

        protected void SelectButtonClicked(object sender, EventArgs e)
        {
            // The project list is fetched again and the posted project and role are matched
            // against it. The role must match on both Type and Name, and the server's
            // RoleProperties object, not the deserialized one, is passed to openProject. If
            // nothing matches, the drop-downs are rebuilt instead.
            ProjectInformation[] projects = ApplicationServerWrapper.GetAvailableProjects(false);

            int projectId = Int32.Parse(ProjectComboBox.SelectedValue);
            // This reads the value written by role.Serialize() in fillRoleCombo.
            RoleProperties role = RoleProperties.Deserialize(RoleComboBox.SelectedValue);

            foreach (ProjectInformation project in projects)
            {
                if (project.Id == projectId)
                {
                    RoleProperties[] roles = ApplicationServerWrapper.GetUserVerificationRolesForProject(projectId);
                    foreach (RoleProperties roleProps in roles)
                    {
                        if (roleProps.Type == role.Type && roleProps.Name == role.Name)
                        {
                            openProject(project, roleProps);
                            return;
                        }
                    }
                }
            }

            updateProjects(projects);
        }

        protected void RefreshButtonClicked(object sender, EventArgs e)
        {
            ProjectInformation[] projects = ApplicationServerWrapper.GetAvailableProjects(false);
            updateProjects(projects);
        }

        /// <summary>
        /// Returns true only after openProject has redirected. The order is: a deferred task first,
        /// then the NoRedirect flag, then a single available project, then the project matching
        /// CurrentProjectId.
        /// </summary>
        private bool tryRedirect(ProjectInformation[] projects)
        {
            if (UserSettings.DeferredTaskId > 0)
            {
                int projectIdOfDeferredTask = ApplicationServerWrapper.GetTaskProperties(UserSettings.DeferredTaskId).ProjectId;
                foreach (ProjectInformation project in projects)
                {
                    if (project.Id == projectIdOfDeferredTask)
                    {
                        RoleProperties[] availableUserRoles = ApplicationServerWrapper.GetUserVerificationRolesForProject(projectIdOfDeferredTask);
                        RoleProperties passedRole = null;
                        // The deferred role is used when it is one of the project's roles;
                        // otherwise the last role in the list is used. For example, with roles [A,
                        // B, C] and an unmatched DeferredRoleId, C is opened.
                        if (UserSettings.DeferredRoleId > 0)
                        {
                            foreach (RoleProperties role in availableUserRoles)
                            {
                                if (role.ID == UserSettings.DeferredRoleId)
                                {
                                    passedRole = role;
                                    break;
                                }
                            }
                        }
                        // When the project grants no role, the selection page is shown instead.
                        if (passedRole == null && availableUserRoles.Length == 0)
                            return false;
                        openProject(project, passedRole != null ? passedRole : availableUserRoles[availableUserRoles.Length - 1]);
                        return true;
                    }
                }
                // The deferred ids are cleared only when the task's project is not among the
                // available projects. If the project is found but has no roles, the ids are kept
                // and false is returned.
                UserSettings.DeferredTaskId = 0;
                UserSettings.DeferredRoleId = 0;
            }

            if (Tools.AreNoCaseEqual(Request.QueryString[NonLocalizedResources.NoRedirectKey], bool.TrueString))
                return false;

            if (projects.Length == 1)
                return tryRedirectToProject(projects[0]);

            foreach (ProjectInformation project in projects)
            {
                if (project.Id == UserSettings.CurrentProjectId)
                    return tryRedirectToProject(project);
            }

            return false;
        }

        /// <summary>
        /// When the project has exactly one role, it is opened whatever role is remembered.
        /// Otherwise the remembered role must match on Type and Name, and the server's object
        /// replaces it in UserSettings. With no roles at all, the result is false.
        /// </summary>
        private bool tryRedirectToProject(ProjectInformation project)
        {
            RoleProperties[] availableUserRoles = ApplicationServerWrapper.GetUserVerificationRolesForProject(project.Id);
            if (availableUserRoles.Length == 1)
            {
                openProject(project, availableUserRoles[0]);
                return true;
            }

            if (UserSettings.UserRole == null)
                return false;

            foreach (RoleProperties role in availableUserRoles)
            {
                if (role.Type == UserSettings.UserRole.Type && role.Name == UserSettings.UserRole.Name)
                {
                    UserSettings.UserRole = role;
                    openProject(project, UserSettings.UserRole);
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// The test-project suffix is added to the stored name, just as fillProjectCombo adds it to
        /// the displayed name. All settings are written before the redirect ends the response.
        /// </summary>
        private void openProject(ProjectInformation project, RoleProperties role)
        {
            string projectName = project.Name;
            if (project.IsTestProject)
                projectName += GlobalResources.TestProject;
		
            UserSettings.CurrentProjectId = project.Id;
            UserSettings.CurrentProjectGuid = project.UniqueId;
            UserSettings.CurrentProjectName = projectName;
            UserSettings.UserRole = role;
            Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.QueueListPagePath));
        }

        /// <summary>
        /// Projects are sorted by name. The project matching CurrentProjectId is selected; if it is
        /// no longer listed, index 0 is selected and both CurrentProjectId and UserRole are reset.
        /// For example, a stored id of 7 that is missing from the list selects the first project.
        /// An empty list clears the roles.
        /// </summary>
        private void updateProjects(ProjectInformation[] projectArray)
        {
            List<ProjectInformation> projects = new List<ProjectInformation>(projectArray);
            projects.Sort(sortProjects);
            fillProjectCombo(projects);

            if (projects.Count > 0)
            {
                int projectIndex = 0;
                if (UserSettings.CurrentProjectId > 0)
                {
                    int i = 0;
                    for (; i < projects.Count; i++)
                    {
                        ProjectInformation project = projects[i];
                        if (project.Id == UserSettings.CurrentProjectId)
                        {
                            projectIndex = i;                            
                            break;
                        }
                    }
                    // i reaches projects.Count only when the loop ends without a break, meaning no
                    // project matched.
                    if (i == projects.Count)
                    {
                        UserSettings.CurrentProjectId = 0;
                        UserSettings.UserRole = null;
                    }
                }
                ProjectComboBox.SelectedIndex = projectIndex;
                fillRoleCombo(projects[projectIndex].Id);
            }
            else
            {
                RoleComboBox.Items.Clear();
            }
            updateControlsState();
        }

        private int sortProjects(ProjectInformation x, ProjectInformation y)
        {
            // string.Compare with no options is culture-sensitive and case-sensitive, and a null
            // name sorts before any other name.
            return string.Compare(x.Name, y.Name);
        }

        private void fillProjectCombo(List<ProjectInformation> projects)
        {
            ProjectComboBox.Items.Clear();

            foreach (ProjectInformation project in projects)
            {            
                string projectName = project.Name;
                if (project.IsTestProject)
                    projectName += GlobalResources.TestProject;
                // The item value is the project id as text; ProjectChanged and SelectButtonClicked
                // turn it back into a number with Int32.Parse.
                ListItem item = new ListItem(projectName, project.Id.ToString());
                ProjectComboBox.Items.Add(item);
            }
        }

        /// <summary>
        /// Chooses the role to select in this order: the remembered role's name, if this project
        /// has it; otherwise the currently selected item's text; otherwise index 0. Only Name is
        /// compared here, while selection also compares Type. A remembered role that is missing is
        /// cleared.
        /// </summary>
        private void fillRoleCombo(int projectId)
        {
            RoleProperties[] roles = ApplicationServerWrapper.GetUserVerificationRolesForProject(projectId);
            string selectRole = "";
            if (UserSettings.UserRole != null)
            {
                foreach (RoleProperties role in roles)
                {
                    if (role.Name == UserSettings.UserRole.Name)
                    {
                        selectRole = role.Name;
                    }
                }
                if(selectRole.Length == 0)
                {
                    UserSettings.UserRole = null;
                }
            }
            // The old selection has to be read here, before the items are cleared on the next
            // line.
            if (selectRole.Length == 0 && RoleComboBox.SelectedIndex >= 0)
                selectRole = RoleComboBox.SelectedItem.Text;
            
            RoleComboBox.Items.Clear();
            int newItemIndex = 0;
            {
                int i = 0;
                foreach (RoleProperties role in roles)
                {
                    ListItem item = new ListItem(role.Name, role.Serialize());
                    RoleComboBox.Items.Add(item);

                    // If two roles share a name, the later index wins.
                    if (role.Name == selectRole)
                        newItemIndex = i;

                    i++;
                }

                // With no roles, SelectedIndex stays -1, and updateControlsState then disables the
                // Select button.
                if (roles.Length > 0)
                    RoleComboBox.SelectedIndex = newItemIndex;
            }
        }

        private void updateControlsState()
        {
            // Select is enabled only when both lists have a selection. The error message is shown
            // only when there are no projects at all.
            SelectButton.Enabled = ProjectComboBox.SelectedIndex >= 0 &&
                                    RoleComboBox.SelectedIndex >= 0;

            ProjectComboBox.Enabled = ProjectComboBox.Items.Count != 0;
            RoleComboBox.Enabled = RoleComboBox.Items.Count != 0;

            ErrorMessageLiteral.Visible = ProjectComboBox.Items.Count == 0;
        }
}
}
