/*
 * Shows properties of the current batch and lets the user edit its description. The constructor
 * reads every value from the page element with id "plugin", mostly through DoCustomAction calls
 * with "Get ..." commands. The OK handler writes the description back with a "Set
 * BatchDescription" command. Both buttons close with DialogResult true.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using System.Windows.Browser;
using System.Globalization;

namespace Torlatix.WelleLia.WebStations.Scanning
{
    public partial class BatchPropertiesChildWindow : ChildWindow
    {
        public BatchPropertiesChildWindow()
        {
            InitializeComponent();

            HtmlDocument doc = System.Windows.Browser.HtmlPage.Document;
            HtmlElement element = doc.GetElementById("plugin");
            string res;

            // The plugin's priority is mapped as 2 minus its value. So 2 gives index 0 (Highest),
            // 0 gives 2 (Normal) and -2 gives 4 (Lowest).
            this.BatchPriority.Text = getPriorityText(2-Int32.Parse((string)element.Invoke("DoCustomAction", "Get NewBatchPriority")));
            
            // PageCount comes back as a double and is truncated to an int.
            int pagesCount = (int)((double)element.GetProperty("PageCount"));
            this.BatchPages.Text = pagesCount.ToString();

            this.BatchType.Text = (string)element.Invoke("GetProjectBatchTypeName", -1, Convert.ToInt32((string)element.Invoke("DoCustomAction", "Get CurrentBatchTypeIndex")));

            res = (string)element.Invoke("DoCustomAction", "Get BatchStartTime");
            String[] resArray = res.Split(new char[]{';'});
            if (resArray.Length == 2)
            {
                // The start time arrives as "high;low", the two unsigned 32-bit halves of a
                // Windows file time; "1;0" becomes 1 << 32 = 4294967296 ticks. Any other number of
                // parts leaves BatchStarted unchanged.
                long fileTime = UInt32.Parse(resArray[0]);
                fileTime <<= 32;
                fileTime += UInt32.Parse(resArray[1]);
                DateTime dt = System.DateTime.FromFileTime(fileTime);
                // The time is shown as the short day name, short date and short time in the
                // current UI culture.
                this.BatchStarted.Text = dt.ToString("ddd", CultureInfo.CurrentUICulture) + " " + dt.ToString("d", CultureInfo.CurrentUICulture) + " " + dt.ToString("t", CultureInfo.CurrentUICulture);
            }

            this.BatchDescription.MaxLength = 500;
            this.BatchDescription.Text = (string)element.Invoke("DoCustomAction", "Get BatchDescription");

            Int32.Parse((string)element.Invoke("DoCustomAction", "Get ExportedBatchID"));
        }

        /// <summary>
        /// Maps 0 to 4 onto priority labels from highest to lowest; any other index gives an empty
        /// string.
        /// </summary>
        private string getPriorityText(int index)
        {
            switch (index)
            {
                case 0:
                    return StringRes.Highest;

                case 1:
                    return StringRes.High;

                case 2:
                    return StringRes.Normal;

                case 3:
                    return StringRes.Low;

                case 4:
                    return StringRes.Lowest;
            }
            return "";
        }

        private void okButtonClicked(object sender, RoutedEventArgs e)
        {
            HtmlDocument doc = System.Windows.Browser.HtmlPage.Document;
            HtmlElement element = doc.GetElementById("plugin");
            // The edited text follows the command after a single space.
            element.Invoke("DoCustomAction", "Set BatchDescription " + this.BatchDescription.Text);
            DialogResult = true;
        }

        private void cancelButtonClicked(object sender, RoutedEventArgs e)
        {
            DialogResult = true;
        }
    }
}
