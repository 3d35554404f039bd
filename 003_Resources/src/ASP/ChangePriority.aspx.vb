' Builds the page's whole control tree in code: a doctype and html shell, a head with title, icon
' link and two script includes, and a form holding a priority list box with OK and Cancel buttons
' in a table. FrameworkInitialize drives everything; __BuildControlTree calls the head and form
' builders, and those call the smaller builders for each child, adding children in markup order.
' The list box is stored in the base class's PriorityList, and the two button clicks are routed to
' the base class handlers. Shared fields hold the file dependency list, computed on first
' construction and reused by every later instance.
Imports Resources
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace Global.ASP

''' <summary>
''' Handles requests for ~/ChangePriority.aspx with session state available, by adding the
''' markup-defined controls on top of the inherited ChangePriority page logic.
''' </summary>
Public Class changepriority_aspx
	Inherits Torlatix.WelleLia.WebStations.Verification.ChangePriority
	Implements System.Web.SessionState.IRequiresSessionState, System.Web.IHttpHandler

''' <summary>
''' Set after the first constructor run, so the shared fields below are filled once per application
''' domain rather than once per request.
''' </summary>
Private Shared __initialized As Boolean

Private Shared __stringResource As Object

''' <summary>
''' Wrapped form of the dependency list containing only ~/ChangePriority.aspx; FrameworkInitialize
''' attaches it to every instance.
''' </summary>
Private Shared __fileDependencies As Object

<System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Public Sub New()
	MyBase.New()
	Me.AppRelativeVirtualPath = "~/ChangePriority.aspx"
	' Only the first instance computes the dependencies; later instances skip this block and reuse
	' the shared values.
	If Not changepriority_aspx.__initialized Then
		changepriority_aspx.__stringResource = Nothing
		Dim dependencies(0) As String
		dependencies(0) = "~/ChangePriority.aspx"
		changepriority_aspx.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
		changepriority_aspx.__initialized = True
	End If
End Sub

''' <summary>
''' Typed view of the request's profile; CType raises an InvalidCastException if the context profile
''' is not a DefaultProfile.
''' </summary>
Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
	Get
		Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
	End Get
End Property

''' <summary>
''' Typed view of the running application object, cast to the global_asax class in the same way as
''' Profile.
''' </summary>
Protected ReadOnly Property ApplicationInstance() As global_asax
	Get
		Return CType(Me.Context.ApplicationInstance, global_asax)
	End Get
End Property

<System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Private Function __BuildControl__control3() As System.Web.UI.HtmlControls.HtmlTitle

	Dim __ctrl As System.Web.UI.HtmlControls.HtmlTitle

	__ctrl = New System.Web.UI.HtmlControls.HtmlTitle()

	Return __ctrl

End Function

''' <summary>
''' Builds the link element for the browser tab icon.
''' </summary>
<System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Private Function __BuildControl__control4() As System.Web.UI.HtmlControls.HtmlLink

	Dim __ctrl As System.Web.UI.HtmlControls.HtmlLink

	__ctrl = New System.Web.UI.HtmlControls.HtmlLink()
	CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("rel", "shortcut icon")
	' Href comes from the non-localized global resources; if the lookup returns Nothing,
	' Convert.ToString gives an empty string instead of throwing.
	__ctrl.Href = Convert.ToString(Me.GetGlobalResourceObject("NonLocalizedResources", "TabIconPath"), System.Globalization.CultureInfo.CurrentCulture)

	Return __ctrl

End Function

''' <summary>
''' Builds the head element; children go in through the parser interface so their order here is
''' their render order: title, icon link, then the script text.
''' </summary>
<System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Private Function __BuildControl__control2() As System.Web.UI.HtmlControls.HtmlHead

	Dim __ctrl As System.Web.UI.HtmlControls.HtmlHead
	Dim __parser As System.Web.UI.IParserAccessor

	__ctrl = New System.Web.UI.HtmlControls.HtmlHead("head")
	__parser = __ctrl

	Dim __ctrl1 As System.Web.UI.HtmlControls.HtmlTitle
	__ctrl1 = __BuildControl__control3()
	__parser.AddParsedSubObject(__ctrl1)
	Dim __ctrl2 As System.Web.UI.HtmlControls.HtmlLink
	__ctrl2 = __BuildControl__control4()
	__parser.AddParsedSubObject(__ctrl2)
	' The head's script includes, as literal text (the string resource they were read from is not
	' in the tree).
	__parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<script type=""text/javascript"" src=""Scripts/jquery-1.7.2.min.js""></script>" & vbCrLf & vbTab & "<script type=""text/javascript"" src=""GlobalScripts.js""></script>" & vbCrLf))

	Return __ctrl

End Function

''' <summary>
''' Builds the five priority choices. Values run from "2" (highest) down to "-2" (lowest), with "0"
''' as normal, and each Text is a culture-specific global resource.
''' </summary>
<System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Private Function __BuildControl__control7() As System.Web.UI.WebControls.ListItem

	Dim __ctrl As System.Web.UI.WebControls.ListItem

	__ctrl = New System.Web.UI.WebControls.ListItem()

	__ctrl.Value = "2"
	__ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "HighestPriority"), System.Globalization.CultureInfo.CurrentCulture)

	Return __ctrl

End Function

<System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Private Function __BuildControl__control8() As System.Web.UI.WebControls.ListItem

	Dim __ctrl As System.Web.UI.WebControls.ListItem

	__ctrl = New System.Web.UI.WebControls.ListItem()

	__ctrl.Value = "1"
	__ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "HighPriority"), System.Globalization.CultureInfo.CurrentCulture)

	Return __ctrl

End Function

<System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Private Function __BuildControl__control9() As System.Web.UI.WebControls.ListItem

	Dim __ctrl As System.Web.UI.WebControls.ListItem

	__ctrl = New System.Web.UI.WebControls.ListItem()

	__ctrl.Value = "0"
	__ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "NormalPriority"), System.Globalization.CultureInfo.CurrentCulture)

	Return __ctrl

End Function

<System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Private Function __BuildControl__control10() As System.Web.UI.WebControls.ListItem

	Dim __ctrl As System.Web.UI.WebControls.ListItem

	__ctrl = New System.Web.UI.WebControls.ListItem()

	__ctrl.Value = "-1"
	__ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "LowPriority"), System.Globalization.CultureInfo.CurrentCulture)

	Return __ctrl

End Function

<System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Private Function __BuildControl__control11() As System.Web.UI.WebControls.ListItem

	Dim __ctrl As System.Web.UI.WebControls.ListItem

	__ctrl = New System.Web.UI.WebControls.ListItem()

	__ctrl.Value = "-2"
	__ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "LowestPriority"), System.Globalization.CultureInfo.CurrentCulture)

	Return __ctrl

End Function

''' <summary>
''' Fills the list in descending priority, so index 0 is value "2" and index 4 is value "-2". The
''' items are rebuilt on every request, and the selection comes back from post data rather than
''' being set here.
''' </summary>
<System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Private Sub __BuildControl__control6(ByVal __ctrl As System.Web.UI.WebControls.ListItemCollection)

	Dim listItem As System.Web.UI.WebControls.ListItem

	listItem = __BuildControl__control7()
	__ctrl.Add(listItem)

	listItem = __BuildControl__control8()
	__ctrl.Add(listItem)

	listItem = __BuildControl__control9()
	__ctrl.Add(listItem)

	listItem = __BuildControl__control10()
	__ctrl.Add(listItem)

	listItem = __BuildControl__control11()
	__ctrl.Add(listItem)

End Sub

''' <summary>
''' Builds the priority list box and shares it with the base class, whose handlers read the chosen
''' value from it.
''' </summary>
<System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Private Function __BuildControlPriorityList() As System.Web.UI.WebControls.ListBox

	Dim __ctrl As System.Web.UI.WebControls.ListBox

	__ctrl = New System.Web.UI.WebControls.ListBox()
	' Assigned before any other setting so the base class field and the rendered control are the
	' same instance.
	Me.PriorityList = __ctrl
	' Applies the page's style-sheet skin first, so the explicit ID, width and height set
	' afterwards take precedence over skin values.
	__ctrl.ApplyStyleSheetSkin(Me)
	__ctrl.ID = "PriorityList"
	__ctrl.Width = New System.Web.UI.WebControls.Unit(100.0R, System.Web.UI.WebControls.UnitType.Percentage)
	' Width is relative (100% of the cell) but height is a fixed 100 pixels, so the box scrolls
	' rather than grows when items do not fit.
	__ctrl.Height = New System.Web.UI.WebControls.Unit(100.0R, System.Web.UI.WebControls.UnitType.Pixel)
	__BuildControl__control6(__ctrl.Items)

	Return __ctrl

End Function

''' <summary>
''' Builds the OK button; its caption is the localized OkButton resource.
''' </summary>
<System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Private Function __BuildControl__control12() As System.Web.UI.WebControls.Button

	Dim __ctrl As System.Web.UI.WebControls.Button

	__ctrl = New System.Web.UI.WebControls.Button()
	__ctrl.ApplyStyleSheetSkin(Me)

	__ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "OkButton"), System.Globalization.CultureInfo.CurrentCulture)
	' Removing before adding leaves exactly one OkButtonClicked subscription on this button;
	' removing a handler that is not attached does nothing.
	RemoveHandler __ctrl.Click, AddressOf Me.OkButtonClicked
	AddHandler __ctrl.Click, AddressOf Me.OkButtonClicked

	Return __ctrl

End Function

<System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Private Function __BuildControl__control13() As System.Web.UI.WebControls.Button

	Dim __ctrl As System.Web.UI.WebControls.Button

	__ctrl = New System.Web.UI.WebControls.Button()
	__ctrl.ApplyStyleSheetSkin(Me)

	__ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "CancelButton"), System.Globalization.CultureInfo.CurrentCulture)
	' Same remove-then-add pattern, so CancelButtonClicked runs once per click.
	RemoveHandler __ctrl.Click, AddressOf Me.CancelButtonClicked
	AddHandler __ctrl.Click, AddressOf Me.CancelButtonClicked

	Return __ctrl

End Function

''' <summary>
''' Builds the form. Literal text and controls alternate to make a three-column table: a full-width
''' row holding the list box, an empty spacer row, then a row with an empty cell and two 1px-wide
''' cells for OK and Cancel.
''' </summary>
<System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Private Function __BuildControl__control5() As System.Web.UI.HtmlControls.HtmlForm

	Dim __ctrl As System.Web.UI.HtmlControls.HtmlForm
	Dim __parser As System.Web.UI.IParserAccessor

	__ctrl = New System.Web.UI.HtmlControls.HtmlForm()
	__parser = __ctrl
	' Font settings on the form cascade to the list items and table text.
	CType(__ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "font-size: 11pt; font-family: Verdana;")
	__parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
			Global.Microsoft.VisualBasic.ChrW(9) & "<table style=""width: 100%;"">" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
			Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "<tr>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
			Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "<td colspan=""3"">" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
			Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9)))

	Dim __ctrl1 As System.Web.UI.WebControls.ListBox
	__ctrl1 = __BuildControlPriorityList()
	__parser.AddParsedSubObject(__ctrl1)

	' The empty first cell takes the remaining width, and the 1px cells shrink to fit their
	' buttons, which pushes both buttons to the right edge.
	__parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
			Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "</td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
			Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "</tr>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
			Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "<tr><td>&nbsp;</td><td>&nbsp;</td><td>&nbsp;</td></tr>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
			Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "<tr>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
			Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "<td>&nbsp;</td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
			Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "<td style=""width: 1px;"">" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
			Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9)))

	Dim __ctrl2 As System.Web.UI.WebControls.Button
	__ctrl2 = __BuildControl__control12()
	__parser.AddParsedSubObject(__ctrl2)

	__parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
			Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "</td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
			Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "<td style=""width: 1px;"">" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
			Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9)))

	Dim __ctrl3 As System.Web.UI.WebControls.Button
	__ctrl3 = __BuildControl__control13()
	__parser.AddParsedSubObject(__ctrl3)

	__parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
			Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "</td>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
			Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(9) & "</tr>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
			Global.Microsoft.VisualBasic.ChrW(9) & "</table>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)))

	Return __ctrl

End Function

''' <summary>
''' Sets page-level options, then adds the document parts in render order: doctype and html opening,
''' head, body opening, form, and the closing tags.
''' </summary>
<System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Private Sub __BuildControlTree(ByVal __ctrl As changepriority_aspx)

	' "auto" takes the culture from the browser's language preferences; both values must be set
	' before InitializeCulture runs below.
	__ctrl.Culture = "auto"
	__ctrl.UICulture = "auto"
	__ctrl.Theme = "DefaultTheme"
	__ctrl.MaintainScrollPositionOnPostBack = True
	' Applies the cultures before any builder runs, so every GetGlobalResourceObject lookup in the
	' tree uses the request's language.
	Me.InitializeCulture()
	Dim __parser As System.Web.UI.IParserAccessor

	__parser = __ctrl
	__parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
			"<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
			Global.Microsoft.VisualBasic.ChrW(9) & """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & _
			Global.Microsoft.VisualBasic.ChrW(10) & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
			Global.Microsoft.VisualBasic.ChrW(9)))

	Dim __ctrl1 As System.Web.UI.HtmlControls.HtmlHead
	__ctrl1 = __BuildControl__control2()
	' The head must be a server control added here so that the theme and title can be applied to
	' it during the page lifecycle.
	__parser.AddParsedSubObject(__ctrl1)

	__parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "<body>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)))

	Dim __ctrl2 As System.Web.UI.HtmlControls.HtmlForm
	__ctrl2 = __BuildControl__control5()
	__parser.AddParsedSubObject(__ctrl2)

	__parser.AddParsedSubObject(New System.Web.UI.LiteralControl("" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "</body>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "</html>"))
End Sub

''' <summary>
''' Page setup entry point. It attaches the string resource holder, then builds the tree, then
''' registers file dependencies, then turns on request input validation.
''' </summary>
<System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Protected Overrides Sub FrameworkInitialize()

	MyBase.FrameworkInitialize()
	' Passes the shared holder, which the constructor leaves as Nothing.
	Me.SetStringResourcePointer(__stringResource, 0)
	' The tree is built onto this instance before any lifecycle event, so controls exist when view
	' state and post data are loaded.
	Me.__BuildControlTree(Me)
	Me.AddWrappedFileDependencies(__fileDependencies)
	' Marks the request for validation, so later reads of form, query string or cookie values are
	' checked for markup-like input and can raise an exception.
	Me.Request.ValidateInput()

End Sub

''' <summary>
''' A fixed constant, so every instance reports the same type identity; changing it would break view
''' state posted back from pages rendered earlier.
''' </summary>
<System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Public Overrides Function GetTypeHashCode() As Integer
	Return -1629931446
End Function

''' <summary>
''' Delegates the request to the inherited page pipeline unchanged.
''' </summary>
<System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
	MyBase.ProcessRequest(context)
End Sub

End Class

End Namespace
