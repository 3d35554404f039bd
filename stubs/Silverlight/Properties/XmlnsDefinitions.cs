// Compile-level stand-in: the XAML namespaces of the Silverlight plug-in and SDK.
// - The presentation namespace also holds this assembly's System.Windows.Controls types (ChildWindow, HyperlinkButton).
// - The sdk namespace (xmlns:sdk=".../presentation/sdk") maps to System.Windows.Controls here; the SDK controls that
//   WPF already has (TabControl, TabItem, GridSplitter, DataGrid and its columns) are forwarded to WPF's types, so
//   sdk:TabItem and controls:TabItem (clr-namespace:System.Windows.Controls;assembly=System.Windows.Controls) are WPF's.
using System.Runtime.CompilerServices;
using System.Windows.Markup;

[assembly: XmlnsDefinition("http://schemas.microsoft.com/winfx/2006/xaml/presentation", "System.Windows.Controls")]
[assembly: XmlnsDefinition("http://schemas.microsoft.com/winfx/2006/xaml/presentation/sdk", "System.Windows.Controls")]
[assembly: XmlnsPrefix("http://schemas.microsoft.com/winfx/2006/xaml/presentation/sdk", "sdk")]

[assembly: TypeForwardedTo(typeof(System.Windows.Controls.TabControl))]
[assembly: TypeForwardedTo(typeof(System.Windows.Controls.TabItem))]
[assembly: TypeForwardedTo(typeof(System.Windows.Controls.GridSplitter))]
[assembly: TypeForwardedTo(typeof(System.Windows.Controls.DataGrid))]
[assembly: TypeForwardedTo(typeof(System.Windows.Controls.DataGridTextColumn))]
[assembly: TypeForwardedTo(typeof(System.Windows.Controls.DataGridCheckBoxColumn))]
[assembly: TypeForwardedTo(typeof(System.Windows.Controls.DataGridTemplateColumn))]
[assembly: TypeForwardedTo(typeof(System.Windows.Controls.Button))]
[assembly: TypeForwardedTo(typeof(System.Windows.Controls.TextBlock))]
[assembly: TypeForwardedTo(typeof(System.Windows.Controls.TextBox))]
[assembly: TypeForwardedTo(typeof(System.Windows.Controls.Grid))]
[assembly: TypeForwardedTo(typeof(System.Windows.Controls.StackPanel))]
[assembly: TypeForwardedTo(typeof(System.Windows.Controls.Border))]
[assembly: TypeForwardedTo(typeof(System.Windows.Controls.CheckBox))]
[assembly: TypeForwardedTo(typeof(System.Windows.Controls.ComboBox))]
[assembly: TypeForwardedTo(typeof(System.Windows.Controls.ListBox))]
[assembly: TypeForwardedTo(typeof(System.Windows.Controls.Image))]
[assembly: TypeForwardedTo(typeof(System.Windows.Controls.ScrollViewer))]
