/*
 * Runs a dialog page that lists the user's recent comments and hands the chosen one back to the
 * opening page. The list is filled from RecentComments on the first request and refilled after a
 * delete, and other postbacks keep the list box contents. OK and Cancel both end by adding a
 * header script that calls closeWithComment in the browser, with the selected comment or with an
 * empty string.
 */
using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public partial class RecentCommentsDialog : System.Web.UI.Page
    {
        protected override void InitializeCulture()
        {
            Tools.SetUserLanguage();
            base.InitializeCulture();
        }

        protected void Page_Load(object sender, EventArgs e)
        {
            // Marks the response as not cacheable and routes unhandled page errors to
            // Tools.Page_Error.
            Response.Cache.SetCacheability(HttpCacheability.NoCache);
            this.Page.Error += new EventHandler(Tools.Page_Error);

            // Filling the list only on the first request keeps the user's selection across
            // postbacks. Refilling here would clear the list and reselect the first item before
            // the button handlers run.
            if (!this.Page.IsPostBack)
                fillRecentCommentList();
        }

        protected void DeleteButtonClicked(object sender, EventArgs e)
        {
            ListItem selectedItem = CommentListBox.SelectedItem;
            if (selectedItem != null)
            {
                // Deletes the comment by its text, then rebuilds the list so the first remaining
                // item is selected.
                RecentComments.DeleteRecentComment(selectedItem.Text);
                fillRecentCommentList();
            }
        }

        protected void OkButtonClicked(object sender, EventArgs e)
        {
            ListItem selectedItem = CommentListBox.SelectedItem;
            // With nothing selected, the dialog closes with an empty comment, the same as Cancel.
            string comment = (selectedItem != null) ? selectedItem.Text : string.Empty;
            addLoadScript(comment);
        }

        protected void CancelButtonClicked(object sender, EventArgs e)
        {
            addLoadScript(string.Empty);
        }

        /// <summary>
        /// Builds a JavaScript string literal in single quotes. Backslashes are doubled first so
        /// that the backslashes added for quotes are not doubled again. Double quotes and line
        /// breaks become spaces, and "\r\n" is handled before "\n" so a Windows line break gives
        /// one space. "&lt;/" becomes "&lt;\/" so text like "&lt;/script&gt;" cannot end the script
        /// element.
        /// </summary>
        private void addLoadScript(string comment)
        {
            HtmlGenericControl script = new HtmlGenericControl("script");
            script.Attributes.Add("type", "text/javascript");
            comment = comment.Replace("\\", "\\\\");
            comment = comment.Replace("'", "\\'");
            comment = comment.Replace('"', ' ');
            comment = comment.Replace("\r\n", " ");
            comment = comment.Replace("\n", " ");
            comment = comment.Replace("</", "<\\/");
            script.InnerHtml = "$(function () {{ closeWithComment(escape('" + comment + "')); }} );";
            Header.Controls.Add(script);
        }

        private void fillRecentCommentList()
        {
            // Clear outdated data
            CommentListBox.Items.Clear();

            // Add recent comments
            ListItem item;
            foreach (string comment in RecentComments.GetRecentComments())
            {
                // The title attribute repeats the full comment as a tooltip.
                item = new ListItem();
                item.Text = comment;
                item.Attributes["title"] = comment;
                CommentListBox.Items.Add(item);
            }

            // Selecting the first item lets OK work without a click. An empty list disables both
            // OK and Delete.
            if (CommentListBox.Items.Count > 0)
                CommentListBox.SelectedIndex = 0;

            // Update buttons
            OkButton.Enabled = CommentListBox.Items.Count > 0;
            DeleteButton.Enabled = CommentListBox.Items.Count > 0;
        }
    }
}
