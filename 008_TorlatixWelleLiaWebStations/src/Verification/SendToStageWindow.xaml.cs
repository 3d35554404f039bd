/*
 * Runs the dialog in which a user picks a target stage for the current task, plus user, priority
 * and comment. ShowWindow requests the available queues, and their reply fills the stage list
 * before the window is shown. Once the list loads, the first stage is selected and its users are
 * fetched; each later stage change fetches users again. A request counter makes sure only the
 * newest reply fills the user list. Stage, user and priority ids travel as strings in item Tags
 * and are parsed back by the public properties, which callers read after a true DialogResult.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using Torlatix.WelleLia.WebStations.Verification.Resources;
using Torlatix.WelleLia.WebStations.TaskView;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public partial class SendToStageWindow : ChildWindow
    {
        /// <summary>
        /// When false, the create-task checkbox is collapsed and CreateTask always reports true.
        /// </summary>
        private bool _isCreateTaskVisible;
        /// <summary>
        /// Remembers that the checkbox was checked before stage 900 or 800 forced it off, so it can
        /// be re-checked when another stage is chosen.
        /// </summary>
        private bool wasCreateTaskEnabled;
        /// <summary>
        /// Raised by one for each user request; a reply counts only if its captured number still
        /// matches.
        /// </summary>
        private int _usersRequestId;

        public SendToStageWindow(string prompt, bool isCreateTaskVisible)
        {
            this.InitializeComponent();
            ((FrameworkElement)this.StageListBox).Loaded += (new RoutedEventHandler(this.stageListBoxLoaded));
            this.Loaded += (new RoutedEventHandler(this.windowLoaded));
            this.PromptTextBlock.Text = prompt;
            this._isCreateTaskVisible = isCreateTaskVisible;
            this.CreateTaskBox.Visibility = this._isCreateTaskVisible ? Visibility.Visible : Visibility.Collapsed;
            // Traced: without the priority right and with the checkbox visible, only Auto is left;
            // without the right and hidden, only Normal is left. With the right, every item stays
            // except Auto when the checkbox is hidden.
            if (!App.CanChangePriority)
            {
                this.PriorityComboBox.Items.Remove(this.LowestPriorityItem);
                this.PriorityComboBox.Items.Remove(this.LowPriorityItem);
                this.PriorityComboBox.Items.Remove(this.HighPriorityItem);
                this.PriorityComboBox.Items.Remove(this.HighestPriorityItem);
            }
            if (this._isCreateTaskVisible)
            {
                if (!App.CanChangePriority)
                {
                    this.PriorityComboBox.Items.Remove(this.NormalPriorityItem);
                }
            }
            else
            {
                this.PriorityComboBox.Items.Remove(this.AutoPriorityItem);
            }
            // The recent comments button is hidden when there is nothing stored to pick from.
            if (App.RecentComments.GetRecentComments().Length == 0)
            {
                this.RecentComments.Visibility = Visibility.Collapsed;
            }
        }

        /// <summary>
        /// Uses the standard prompt and shows the create-task checkbox.
        /// </summary>
        public SendToStageWindow()
            : this(StrRes.SentToStagePrompt, true)
        {
        }

        /// <summary>
        /// Requires a selected stage; the Tag holds the queue key that availableQueuesReceived
        /// stored as a string.
        /// </summary>
        public int ExternalStageId
        {
            get
            {
                ListBoxItem selectedItem = (ListBoxItem)this.StageListBox.SelectedItem;
                return int.Parse(((object)selectedItem.Tag).ToString());
            }
        }

        public bool CreateTask
        {
            get
            {
                if (this._isCreateTaskVisible)
                {
                    bool? isChecked = this.CreateTaskBox.IsChecked;
                    // An unchecked or indeterminate (null) checkbox gives false.
                    return isChecked.GetValueOrDefault() && isChecked.HasValue;
                }
                return true;
            }
        }

        public TaskPriority TaskPriority
        {
            get
            {
                ComboBoxItem selectedItem = (ComboBoxItem)this.PriorityComboBox.SelectedItem;
                // The selected item's Tag is parsed as an integer and cast to TaskPriority.
                return (TaskPriority)int.Parse(((object)selectedItem.Tag).ToString());
            }
        }

        public int UserId
        {
            get
            {
                ComboBoxItem selectedItem = (ComboBoxItem)this.UserComboBox.SelectedItem;
                return int.Parse(((object)selectedItem.Tag).ToString());
            }
        }

        public string Comment
        {
            get
            {
                return this.CommentTextBox.Text;
            }
        }

        /// <summary>
        /// The window is not shown here but only once the queue reply arrives.
        /// </summary>
        public void ShowWindow()
        {
            AsyncApplicationServer applicationServer = new AsyncApplicationServer();
            applicationServer.AvailableQueuesReceived += new EventHandler<ResultReceivedEventArgs<System.Collections.Generic.Dictionary<int, string>>>(this.availableQueuesReceived);
            applicationServer.ExecuteGetQueuesToSendTask();
        }

        private void availableQueuesReceived(object sender, ResultReceivedEventArgs<System.Collections.Generic.Dictionary<int, string>> e)
        {
            this.StageListBox.Items.Clear();
            if (e.IsSuccessful)
            {
                System.Collections.Generic.Dictionary<int, string> result = e.Result;
                System.Collections.Generic.Dictionary<int, string>.Enumerator enumerator = result.GetEnumerator();
                ListBoxItem listBoxItem;
                while (enumerator.MoveNext())
                {
                    System.Collections.Generic.KeyValuePair<int, string> current = enumerator.Current;
                    listBoxItem = new ListBoxItem();
                    ((FrameworkElement)listBoxItem).Tag = (object)current.Key.ToString();
                    ((ContentControl)listBoxItem).Content = (object)current.Value;
                    this.StageListBox.Items.Add((object)listBoxItem);
                }
            }
            // Shown even when the request fails; an empty stage list then leaves OK disabled in
            // stageListBoxLoaded.
            this.Show();
        }

        private void stageListBoxLoaded(object sender, RoutedEventArgs e)
        {
            this.Focus();
            if (this.StageListBox.Items.Count > 0)
            {
                this.StageListBox.Focus();
                this.StageListBox.SelectedIndex = 0;
                this.fillUserComboBox((ListBoxItem)this.StageListBox.Items[0]);
                // Subscribed only after the first stage is selected and its users requested, so
                // setting SelectedIndex above does not start a second request.
                this.StageListBox.SelectionChanged += (new SelectionChangedEventHandler(this.selectedStageChanged));
                this.OkButton.IsEnabled = true;
            }
            else
            {
                // With no stages there is nothing to send, so only Cancel is usable.
                this.OkButton.IsEnabled = false;
                this.CancelButton.Focus();
            }
        }

        private void selectedStageChanged(object sender, SelectionChangedEventArgs e)
        {
            this.fillUserComboBox((ListBoxItem)this.StageListBox.SelectedItem);
        }

        private void fillUserComboBox(ListBoxItem stageItem)
        {
            int id = int.Parse(((object)((FrameworkElement)stageItem).Tag).ToString());
            // The any-user entry is always first and selected, so UserId has a value while users
            // load or if the request fails.
            this.UserComboBox.Items.Clear();
            this.UserComboBox.Items.Add((object)this.AnyUserItem);
            this.UserComboBox.SelectedIndex = 0;
            // Each stage change starts a new request; only the reply to the latest request adds
            // its users.
            int requestId = ++this._usersRequestId;
            AsyncApplicationServer applicationServer = new AsyncApplicationServer();
            applicationServer.UsersForStageReceived += new EventHandler<ResultReceivedEventArgs<System.Collections.Generic.Dictionary<int, string>>>((s, args) =>
            {
                if (requestId == this._usersRequestId)
                    this.usersReceived(s, args);
            });
            applicationServer.ExecuteGetUsersForStage(App.GeneralInformation.ProjectId, App.GeneralInformation.BatchTypeId, id);
            // Traced: with the box checked, choosing stage 900 sets the flag and unchecks and
            // disables the box. Choosing another stage afterwards enables and re-checks it, and
            // clears the flag.
            if (id == 900 || id == 800)
            {
                if (!this.wasCreateTaskEnabled)
                {
                    bool? isChecked = this.CreateTaskBox.IsChecked;
                    if (isChecked.GetValueOrDefault() && isChecked.HasValue)
                        this.wasCreateTaskEnabled = true;
                }
                this.CreateTaskBox.IsChecked = new bool?(false);
                this.CreateTaskBox.IsEnabled = false;
            }
            else
            {
                this.CreateTaskBox.IsEnabled = true;
                if (this.wasCreateTaskEnabled)
                {
                    this.CreateTaskBox.IsChecked = new bool?(true);
                    this.wasCreateTaskEnabled = false;
                }
            }
        }

        /// <summary>
        /// Users are appended after the any-user entry; on failure only that entry remains.
        /// </summary>
        private void usersReceived(object sender, ResultReceivedEventArgs<System.Collections.Generic.Dictionary<int, string>> e)
        {
            if (e.IsSuccessful)
            {
                System.Collections.Generic.Dictionary<int, string> result = e.Result;
                System.Collections.Generic.Dictionary<int, string>.Enumerator enumerator = result.GetEnumerator();
                ComboBoxItem comboBoxItem;
                while (enumerator.MoveNext())
                {
                    System.Collections.Generic.KeyValuePair<int, string> current = enumerator.Current;
                    comboBoxItem = new ComboBoxItem();
                    ((FrameworkElement)comboBoxItem).Tag = (object)current.Key.ToString();
                    ((ContentControl)comboBoxItem).Content = (object)current.Value;
                    this.UserComboBox.Items.Add((object)comboBoxItem);
                }
            }
        }

        private void okButtonClicked(object sender, RoutedEventArgs e)
        {
            // The entered comment is added to the recent comments before the dialog closes with
            // true.
            App.RecentComments.AddRecentComment(this.CommentTextBox.Text);
            this.DialogResult = new bool?(true);
        }

        private void cancelButtonClicked(object sender, RoutedEventArgs e)
        {
            this.DialogResult = new bool?(false);
        }

        private void windowLoaded(object sender, RoutedEventArgs e)
        {
            this.UserComboBox.SelectedIndex = 0;
            if (this._isCreateTaskVisible)
                this.PriorityComboBox.SelectedIndex = 0;
            else
                this.PriorityComboBox.SelectedItem = (object)this.NormalPriorityItem;
            // Attached once the window has loaded; from then on every edit re-checks the comment
            // length.
            this.CommentTextBox.TextChanged += (new TextChangedEventHandler(this.commentChanged));
        }

        private void commentChanged(object sender, TextChangedEventArgs e)
        {
            // OK stays enabled only up to 255 characters, so a 256-character comment disables it;
            // with no stages OK stays disabled whatever the text.
            if (this.StageListBox.Items.Count > 0)
                this.OkButton.IsEnabled = this.CommentTextBox.Text.Length <= 255;
        }

        private void createTaskBoxToggled(object sender, RoutedEventArgs e)
        {
            // The handler can run during InitializeComponent, before CreateTaskBox is assigned.
            if (this.CreateTaskBox == null)
                return;
            bool isEnabled;
            bool? isChecked = this.CreateTaskBox.IsChecked;
            isEnabled = isChecked.GetValueOrDefault() && isChecked.HasValue;
            // Unchecking disables the user, priority and comment inputs together, since they only
            // apply to a created task.
            this.UserComboBox.IsEnabled = isEnabled;
            this.PriorityComboBox.IsEnabled = isEnabled;
            this.CommentTextBox.IsEnabled = isEnabled;
            this.RecentComments.IsEnabled = isEnabled;
        }

        private void recentCommentsButtonClicked(object sender, RoutedEventArgs e)
        {
            // The chosen comment is applied in recentCommentWindowClosed when this window closes.
            RecentCommentsChildWindow ccw = new RecentCommentsChildWindow();
            ccw.Closed += new EventHandler(this.recentCommentWindowClosed);
            ccw.Show();
        }

        private void recentCommentWindowClosed(object sender, EventArgs e)
        {
            RecentCommentsChildWindow recentCommentsChildWindow = (RecentCommentsChildWindow)sender;
            bool? dialogResult = ((ChildWindow)recentCommentsChildWindow).DialogResult;
            // The comment is replaced only on a true result; focus returns to the comment box
            // either way.
            if (dialogResult.GetValueOrDefault() && dialogResult.HasValue)
                this.CommentTextBox.Text = recentCommentsChildWindow.Comment;
            this.Focus();
            this.CommentTextBox.Focus();
        }
    }
}
