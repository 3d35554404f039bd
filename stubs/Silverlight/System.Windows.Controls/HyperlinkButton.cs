// Compile-level stand-in for the Silverlight plug-in's System.Windows.Controls.HyperlinkButton: a button that,
// when clicked and given a NavigateUri, sends the page there (HtmlPage.Window.Navigate).
// Other helpers may add missing members here with small edits.
using System;
using System.Windows;
using System.Windows.Browser;
using System.Windows.Controls.Primitives;

namespace System.Windows.Controls
{
    public class HyperlinkButton : ButtonBase
    {
        public static readonly DependencyProperty NavigateUriProperty =
            DependencyProperty.Register("NavigateUri", typeof(Uri), typeof(HyperlinkButton), new PropertyMetadata(null));

        public static readonly DependencyProperty TargetNameProperty =
            DependencyProperty.Register("TargetName", typeof(string), typeof(HyperlinkButton), new PropertyMetadata(string.Empty));

        public Uri NavigateUri
        {
            get { return (Uri)GetValue(NavigateUriProperty); }
            set { SetValue(NavigateUriProperty, value); }
        }

        public string TargetName
        {
            get { return (string)GetValue(TargetNameProperty); }
            set { SetValue(TargetNameProperty, value); }
        }

        protected override void OnClick()
        {
            base.OnClick();
            Uri uri = NavigateUri;
            if (uri == null)
                return;
            if (!uri.IsAbsoluteUri)
                uri = new Uri(HtmlPage.Document.DocumentUri, uri);
            HtmlPage.Window.Navigate(uri, string.IsNullOrEmpty(TargetName) ? "_self" : TargetName);
        }
    }
}
