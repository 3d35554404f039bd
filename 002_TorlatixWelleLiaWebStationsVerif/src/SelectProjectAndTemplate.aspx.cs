/*
 * Code-behind for the page where the user picks an e-form project, batch type and template from
 * three cascading drop-downs. After login, customization and token checks, a first load either
 * jumps straight to the e-form task page or fills the lists. The jump happens when each level has
 * a single choice or a saved id that still exists. The saved choice lives in UserSettings as
 * project, batch type and definition ids, with -1 meaning none. It is cleared from the failing
 * level downward when a stored id no longer exists. Changing a list refills those below it, and
 * Select re-fetches server data and opens the project only when all three ids still exist.
 */
namespace Torlatix.WelleLia.WebStations.Verification {
	using System;
	using System.Collections.Generic;
	using System.Configuration;
	using System.IO;
	using System.Web;
	using System.Web.UI;
	using System.Web.UI.HtmlControls;
	using System.Web.UI.WebControls;

	public partial class SelectProjectAndTemplate : Page {
		#region Overriden

		protected override void InitializeCulture() {
			Tools.SetUserLanguage();
			base.InitializeCulture();
		}

		#endregion

		#region Event actions

		protected void Page_Load(object sender, EventArgs e) {
			Response.Cache.SetCacheability(HttpCacheability.NoCache);
			this.Page.Error += Tools.Page_Error;
			// This page sends failures to the e-form login page rather than the ordinary one.
			if (!ApplicationServerWrapper.CheckUserId()) {
				Response.Redirect(Resources.NonLocalizedResources.LoginEFormPagePath);
				return;
			}

			if (string.Equals(ConfigurationManager.AppSettings["EnableCustomization"], "true", StringComparison.OrdinalIgnoreCase) &&
				string.IsNullOrEmpty(UserSettings.StationsAvailable))
			{
				Response.Redirect(Resources.NonLocalizedResources.LoginEFormPagePath);
				return;
			}
			if (!Tools.CheckToken(Request)) {
				Response.Redirect(Resources.NonLocalizedResources.LoginEFormPagePath);
				return;
			}

			// A new token is issued only after the previous one has been checked.
			UserSettings.UserToken = Tools.GenerateUniqueUserToken();

			if (!IsPostBack) {
				this.OperatorNameLabel.Text = UserSettings.UserFullName;

				ProjectInformation[] projects = ApplicationServerWrapper.GetAvailableProjects(true);

				// The automatic jump is skipped when the no-redirect query value equals "True" in
				// any letter case.
				if (!Tools.AreNoCaseEqual(Request.QueryString[Resources.NonLocalizedResources.NoRedirectKey], bool.TrueString))
					if (this.tryRedirect(projects)) return;

				this.updateProjects(projects);
			}

			this.mainBody.Attributes["userIdleTimeout"] = ConfigurationManager.AppSettings["UserIdleTimeout"] ?? "0";
			this.mainBody.Attributes["onload"] = "pageLoaded()";

			if (string.Equals(ConfigurationManager.AppSettings["EnableCustomization"], "true", StringComparison.OrdinalIgnoreCase)) {
				DirectoryInfo directoryInfo = new DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory);
				var jsFiles = directoryInfo.GetFiles("SelectProjectAndTemplate.js");
				if (jsFiles.Length > 0) {
					this.headerDiv.Visible = false;
					HtmlGenericControl js = new HtmlGenericControl("script");
					js.Attributes.Add("type", "text/javascript");
					js.Attributes.Add("src", "SelectProjectAndTemplate.js");
					this.mainBody.Controls.Add(js);
				}
			}
		}

		/// <summary>
		/// Clearing the saved batch type and definition ids makes the refill fall back to the
		/// previously selected item's text. A batch type with the same name in the new project
		/// therefore stays selected.
		/// </summary>
		protected void ProjectChanged(object sender, EventArgs e) {
			UserSettings.CurrentEFormBatchTypeId = -1;
			UserSettings.CurrentEFormDefinitionId = -1;
			this.fillBatchTypeCombo(int.Parse(this.ProjectComboBox.SelectedValue));
			this.updateControlsState();
		}

		/// <summary>
		/// Only the definition id is cleared, so a template of the same name stays selected after
		/// the batch type changes.
		/// </summary>
		protected void BatchTypeChanged(object sender, EventArgs e) {
			UserSettings.CurrentEFormDefinitionId = -1;
			this.fillTemplateCombo(int.Parse(ProjectComboBox.SelectedValue), int.Parse(BatchTypeComboBox.SelectedValue));
			this.updateControlsState();
		}

		/// <summary>
		/// SelectedValue is parsed from all three lists. This relies on updateControlsState
		/// disabling the button while any list has no selection.
		/// </summary>
		protected void SelectButtonClicked(object sender, EventArgs e) {
			ProjectInformation[] projects = ApplicationServerWrapper.GetAvailableProjects(true);

			int selectedProjectId = int.Parse(ProjectComboBox.SelectedValue);
			int selectedBatchTypeId = int.Parse(BatchTypeComboBox.SelectedValue);
			int selectedTemplateId = int.Parse(TemplateComboBox.SelectedValue);

			foreach (ProjectInformation project in projects) {
				if (project.Id == selectedProjectId) {
					List<Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi.BatchType> batchTypes = ApplicationServerWrapper.GetBatchTypesPropertiesforEForm(selectedProjectId);
					foreach (Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi.BatchType batchType in batchTypes) {
						if (batchType.Id == selectedBatchTypeId) {
							List<Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi.Template> templates = ApplicationServerWrapper.GetBatchTypeTemplates(selectedProjectId, selectedBatchTypeId);
							foreach (Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi.Template template in templates) {
								if (template.Id == selectedTemplateId) {
									this.openProject(project, selectedBatchTypeId, selectedTemplateId);
								}
							}
							// Once the batch type matches, the method returns even when the
							// template is gone, leaving the lists as they are.
							return;
						}
					}
				}
			}
			// If the selected project or batch type no longer exists, the lists are rebuilt from
			// the fresh project array.
			this.updateProjects(projects);
		}

		protected void RefreshButtonClicked(object sender, EventArgs e) {
			ProjectInformation[] projects = ApplicationServerWrapper.GetAvailableProjects(true);
			this.updateProjects(projects);
		}

		#endregion

		#region Private methods

		/// <summary>
		/// Chooses a project to jump into: the only one if exactly one exists, otherwise the one
		/// matching the saved project id. An empty array or no match returns false.
		/// </summary>
		private bool tryRedirect(ProjectInformation[] projects) {
			if (Tools.AreNoCaseEqual(Request.QueryString[Resources.NonLocalizedResources.NoRedirectKey], bool.TrueString)) return false;
			if (projects.Length == 1) return this.tryRedirectToProject(projects[0]);

			foreach (ProjectInformation project in projects) {
				if (project.Id == UserSettings.CurrentEFormProjectId) {
					return this.tryRedirectToProject(project);
				}
			}

			return false;
		}

		/// <summary>
		/// Repeats the same rule one level down: a single batch type is taken directly. Otherwise
		/// the saved batch type id must be non-negative and still present.
		/// </summary>
		private bool tryRedirectToProject(ProjectInformation project) {
			List<Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi.BatchType> batchTypes = ApplicationServerWrapper.GetBatchTypesPropertiesforEForm(project.Id);
			if (batchTypes.Count == 1) return this.tryRedirectToBatchType(project, batchTypes[0].Id);
			if (UserSettings.CurrentEFormBatchTypeId < 0) return false;

			foreach (Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi.BatchType batchType in batchTypes) {
				if (batchType.Id == UserSettings.CurrentEFormBatchTypeId) {
					return this.tryRedirectToBatchType(project, batchType.Id);
				}
			}
			return false;
		}

		/// <summary>
		/// A single template opens at once. Otherwise the saved definition id must match one. For
		/// example, three templates with saved id 7 present open template 7, and with 7 absent the
		/// method returns false and the lists are shown.
		/// </summary>
		private bool tryRedirectToBatchType(ProjectInformation project, int batchTypeId) {
			List<Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi.Template> templates = ApplicationServerWrapper.GetBatchTypeTemplates(project.Id, batchTypeId);
			if (templates.Count == 1) {
				this.openProject(project, batchTypeId, templates[0].Id);
				return true;
			}
			if (UserSettings.CurrentEFormDefinitionId < 0) return false;
			foreach (Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi.Template template in templates) {
				if (template.Id == UserSettings.CurrentEFormDefinitionId) {
					this.openProject(project, batchTypeId, template.Id);
					return true;
				}
			}
			return false;
		}

		/// <summary>
		/// Stores the chosen project, batch type and template in UserSettings before redirecting,
		/// so the task page can read them. A test project's name gets the test suffix.
		/// </summary>
		private void openProject(ProjectInformation project, int batchTypeId, int templateId) {
			string projectName = project.Name;
			if (project.IsTestProject)
				projectName += Resources.GlobalResources.TestProject;
			UserSettings.CurrentEFormProjectId = project.Id;
			UserSettings.CurrentProjectGuid = project.UniqueId;
			UserSettings.CurrentProjectName = projectName;
			UserSettings.CurrentEFormBatchTypeId = batchTypeId;
			UserSettings.CurrentEFormDefinitionId = templateId;
			Response.Redirect(Tools.AddTokenToUrl(Resources.NonLocalizedResources.EFormTaskPagePath));
		}

		/// <summary>
		/// Sorts projects by name, fills the project list and selects the saved project, or the
		/// first one. With no projects, the two lower lists are emptied. Control state is updated
		/// in either case.
		/// </summary>
		private void updateProjects(ProjectInformation[] projects) {
			List<ProjectInformation> projectsList = new List<ProjectInformation>(projects);
			projectsList.Sort(this.sortProjects);
			this.fillProjectCombo(projectsList);

			if (projectsList.Count > 0) {
				int selectedProjectIndex = 0;
				if (UserSettings.CurrentEFormProjectId >= 0) {
					int index = 0;
					for (; index < projectsList.Count; index++) {
						ProjectInformation project = projectsList[index];
						if (project.Id == UserSettings.CurrentEFormProjectId) {
							selectedProjectIndex = index;
							break;
						}
					}
					// The loop ran to the end without a match, so the saved project is gone. For
					// example, saved id 5 absent from the list resets all three ids to -1 and
					// selects index 0.
					if (index == projectsList.Count) {
						UserSettings.CurrentEFormProjectId = -1;
						UserSettings.CurrentEFormBatchTypeId = -1;
						UserSettings.CurrentEFormDefinitionId = -1;
					}
				}
				this.ProjectComboBox.SelectedIndex = selectedProjectIndex;
				this.fillBatchTypeCombo(projectsList[selectedProjectIndex].Id);
			}
			else {
				this.BatchTypeComboBox.Items.Clear();
				this.TemplateComboBox.Items.Clear();
			}
			this.updateControlsState();
		}

		private int sortProjects(ProjectInformation x, ProjectInformation y) {
			return string.Compare(x.Name, y.Name);
		}

		private void fillProjectCombo(List<ProjectInformation> projects) {
			this.ProjectComboBox.Items.Clear();
			foreach (ProjectInformation project in projects) {
				string projectName = project.Name;
				if (project.IsTestProject)
					projectName += Resources.GlobalResources.TestProject;
				ListItem item = new ListItem(projectName, project.Id.ToString());
				this.ProjectComboBox.Items.Add(item);
			}
		}

		/// <summary>
		/// Batch type id 0 always sorts first, and the rest sort by name. For example, ids and
		/// names (3 "B", 0 "Z", 2 "A") order as 0 "Z", 2 "A", 3 "B".
		/// </summary>
		private int sortBatchTypes(Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi.BatchType x, Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi.BatchType y) {
			if (x.Id == 0)
				return (y.Id == 0 ? 0 : -1);
			if (y.Id == 0)
				return 1;
			return string.Compare(x.Name, y.Name);
		}

		/// <summary>
		/// Rebuilds the batch type list for a project and restores the selection by name, not by
		/// id. It then fills the template list for whichever batch type ends up selected.
		/// </summary>
		private void fillBatchTypeCombo(int projectId) {
			List<Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi.BatchType> batchTypes = ApplicationServerWrapper.GetBatchTypesPropertiesforEForm(projectId);
			batchTypes.Sort(this.sortBatchTypes);

			string selectedBatchTypeName = "";
			if (UserSettings.CurrentEFormBatchTypeId >= 0) {
				foreach (Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi.BatchType batchType in batchTypes) {
					if (batchType.Id == UserSettings.CurrentEFormBatchTypeId) {
						selectedBatchTypeName = batchType.Name;
					}
				}
				// The saved batch type does not belong to this project, so both it and the
				// dependent definition id are dropped.
				if (selectedBatchTypeName.Length == 0) {
					UserSettings.CurrentEFormBatchTypeId = -1;
					UserSettings.CurrentEFormDefinitionId = -1;
				}
			}

			// With no saved id, the text still selected from the previous list is carried over.
			// This must be read before Items.Clear below wipes it.
			if (selectedBatchTypeName.Length == 0 && this.BatchTypeComboBox.SelectedIndex >= 0)
				selectedBatchTypeName = this.BatchTypeComboBox.SelectedItem.Text;

			this.BatchTypeComboBox.Items.Clear();
			int selectedIndex = 0;
			int itemIndex = 0;
			foreach (Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi.BatchType batchType in batchTypes) {
				ListItem item = new ListItem(batchType.Name, batchType.Id.ToString());
				this.BatchTypeComboBox.Items.Add(item);

				// On duplicate names the last one wins. With no match at all, index 0 is selected.
				if (batchType.Name == selectedBatchTypeName)
					selectedIndex = itemIndex;
				itemIndex++;
			}

			if (batchTypes.Count > 0) {
				this.BatchTypeComboBox.SelectedIndex = selectedIndex;
				this.fillTemplateCombo(projectId, batchTypes[selectedIndex].Id);
			}
			else {
				this.TemplateComboBox.Items.Clear();
			}
		}

		private int sortTemplates(Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi.Template x, Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi.Template y) {
			return string.Compare(x.Name, y.Name);
		}

		/// <summary>
		/// Mirrors fillBatchTypeCombo one level down. It resets only the definition id when the
		/// saved template is missing and matches by name after the list is rebuilt.
		/// </summary>
		private void fillTemplateCombo(int projectId, int batchTypeId) {
			List<Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi.Template> templates = ApplicationServerWrapper.GetBatchTypeTemplates(projectId, batchTypeId);
			templates.Sort(this.sortTemplates);

			string selectedTemplateName = "";
			if (UserSettings.CurrentEFormDefinitionId >= 0) {
				foreach (Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi.Template template in templates) {
					if (template.Id == UserSettings.CurrentEFormDefinitionId) {
						selectedTemplateName = template.Name;
					}
				}
				if (selectedTemplateName.Length == 0) {
					UserSettings.CurrentEFormDefinitionId = -1;
				}
			}

			if (selectedTemplateName.Length == 0 && this.TemplateComboBox.SelectedIndex >= 0)
				selectedTemplateName = this.TemplateComboBox.SelectedItem.Text;

			this.TemplateComboBox.Items.Clear();
			int selectedIndex = 0;
			int itemIndex = 0;
			foreach (Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi.Template template in templates) {
				ListItem item = new ListItem(template.Name, template.Id.ToString());
				this.TemplateComboBox.Items.Add(item);

				if (template.Name == selectedTemplateName)
					selectedIndex = itemIndex;
				itemIndex++;
			}

			// With no templates the cleared list has no selection, which disables Select in
			// updateControlsState.
			if (templates.Count > 0)
				this.TemplateComboBox.SelectedIndex = selectedIndex;
		}

		/// <summary>
		/// Select needs a selection in all three lists, and each list is enabled only when it has
		/// items. The error message shows only when there are no projects at all.
		/// </summary>
		private void updateControlsState() {
			this.SelectButton.Enabled = (ProjectComboBox.SelectedIndex >= 0) && (BatchTypeComboBox.SelectedIndex >= 0) && (TemplateComboBox.SelectedIndex >= 0);
			this.ProjectComboBox.Enabled = ProjectComboBox.Items.Count != 0;
			this.BatchTypeComboBox.Enabled = BatchTypeComboBox.Items.Count != 0;
			this.TemplateComboBox.Enabled = TemplateComboBox.Items.Count != 0;
			this.ErrorMessageLiteral.Visible = ProjectComboBox.Items.Count == 0;
		}

		#endregion
	}
}
