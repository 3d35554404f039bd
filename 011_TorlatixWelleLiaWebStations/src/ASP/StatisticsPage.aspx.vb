' Builds the server control tree of a statistics page: a head with title and tab icon, then a
' single form holding a name header, a period picker, three tables of figures and a help footer.
' FrameworkInitialize drives the build through __BuildControlTree, which sets culture and theme
' and then adds the head and the form. Each builder method creates one control, fills any static
' caption from local or global resources, and returns it to its parent, which appends it in render
' order. Value labels and the period drop-down are also stored in inherited fields so the
' StatisticsPage code can reach them, and a selection change posts back to an inherited handler.
' Two shared fields, filled by the first constructor call, hold the file dependency list reused by
' every later instance.
Imports Torlatix.WelleLia.WebStations
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
    ''' <summary>
    ''' Supplies the controls behind fields declared in StatisticsPage (projectNameLabel,
    ''' periodDropDown, the value labels and mainForm) and connects the drop-down to the inherited
    ''' periodDropDown_SelectedIndexChanged handler. The base class declares those members, and this
    ''' class creates the objects that end up in them. The shared fields below are common to all
    ''' instances, while the control tree is rebuilt for each instance.
    ''' </summary>
    Public Class statisticspage_aspx
        Inherits StatisticsPage

        ''' <summary>
        ''' Guards the one-time setup in the constructor. It is set only after __fileDependencies
        ''' has been assigned, so a True value means the wrapped list is present. It is never reset,
        ''' so later instances always reuse the first list.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Holds the wrapped form of the two dependency paths. GetWrappedFileDependencies produces
        ''' it in the first constructor call, and every FrameworkInitialize passes it to
        ''' AddWrappedFileDependencies. It is Nothing until the first instance has been constructed.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            ' GetLocalResourceObject locates the page's local resource set from this app-relative
            ' path, so the path must match where the page really lives. If it does not, every
            ' caption lookup below finds nothing.
            Me.AppRelativeVirtualPath = "~/StatisticsPage.aspx"
            ' The wrapped dependency list is loaded once and then shared
            ' by every later instance.
            If Not __initialized Then
                ' An upper bound of 1 gives two slots: the markup file first, then its code-behind
                ' file.
                Dim dependencies(1) As String
                dependencies(0) = "~/StatisticsPage.aspx"
                dependencies(1) = "~/StatisticsPage.aspx.vb"
                ' Wrapping happens once here, so each request only passes the stored object on
                ' instead of rebuilding it from the two path strings.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
        End Sub

        ''' <summary>
        ''' Creates an empty title element. Its text is not set here; it arrives through the page
        ''' Title at the end of __BuildControlTree, after this element already sits inside the head.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As HtmlTitle
            Dim ctrl As New HtmlTitle()
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the icon link for the browser tab. HtmlLink exposes only Href as a property, so
        ''' rel is written as a raw attribute through IAttributeAccessor. Href comes from the
        ''' TabIconPath entry of the NonLocalizedResources global resources. Convert.ToString turns
        ''' a Nothing result into an empty string, so Href is never left Nothing.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As HtmlLink
            Dim ctrl As New HtmlLink()
            CType(ctrl, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
            ctrl.Href = Convert.ToString(Me.GetGlobalResourceObject("NonLocalizedResources", "TabIconPath"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        ''' <summary>
        ''' Assembles the head from the title and the icon link. AddParsedSubObject appends children
        ''' in call order, so the title renders before the link. The "head" argument is the tag name
        ''' the control renders.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As HtmlHead
            Dim ctrl As New HtmlHead("head")
            Dim titleControl As HtmlTitle = Me.__BuildControl__control3()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(titleControl)
            Dim iconLink As HtmlLink = Me.__BuildControl__control4()
            parser.AddParsedSubObject(iconLink)
            Return ctrl
        End Function

        ''' <summary>
        ''' Logo image in the first row of the layout table. ApplyStyleSheetSkin runs before
        ''' ImageUrl is set, so a stylesheet-theme skin can supply defaults while the resource path
        ''' assigned afterwards overrides any skin value. Every WebControl builder below keeps this
        ''' order of skin first, then properties.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As Image
            Dim ctrl As New Image()
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ImageUrl = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "StationLogoImagePath"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        ''' <summary>
        ''' Static caption shown before the project name. Its text comes from the page-local key
        ''' ProjectNameLabelKey.Text and is read in the UI culture that __BuildControlTree set up
        ''' before calling any builder.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As Label
            Dim ctrl As New Label()
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "stat_ProjectLabelClass"
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("ProjectNameLabelKey.Text"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        ''' <summary>
        ''' Creates the project name label and stores it in the inherited projectNameLabel field
        ''' before anything else, so the field and the control tree hold the same object. It gets no
        ''' Text here, so it renders empty unless text is assigned through the field. The fixed ID
        ''' keeps its identity stable across postbacks.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlprojectNameLabel() As Label
            Dim ctrl As New Label()
            projectNameLabel = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "projectNameLabel"
            ctrl.CssClass = "stat_ProjectNameClass"
            Return ctrl
        End Function

        ''' <summary>
        ''' Caption before the operator name. Unlike the project caption, it sets no CssClass, so
        ''' only skin or inherited styles affect it.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As Label
            Dim ctrl As New Label()
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("OperatorNameLabelKey.Text"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        ''' <summary>
        ''' Follows the same pattern as the project name label: the field is assigned first, then
        ''' the skin, ID and class. It starts without text.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControloperatorNameLabel() As Label
            Dim ctrl As New Label()
            operatorNameLabel = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "operatorNameLabel"
            ctrl.CssClass = "stat_OperatorNameClass"
            Return ctrl
        End Function

        ''' <summary>
        ''' Section heading above the period picker, read from StatisticsLabelKey.Text. It shares
        ''' stat_StatisticsLabelClass with the table heading built by __BuildControl__control14, so
        ''' a style change to that class affects both.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As Label
            Dim ctrl As New Label()
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "stat_StatisticsLabelClass"
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("StatisticsLabelKey.Text"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        ''' <summary>
        ''' Caption in the first cell of the period table, to the left of the drop-down.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As Label
            Dim ctrl As New Label()
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "stat_PeriodLabelClass"
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("PeriodLabelKey.Text"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        ''' <summary>
        ''' Each period entry carries a fixed Value (day, week or month) that does not depend on
        ''' culture; only its visible Text is localized. Code that reads
        ''' periodDropDown.SelectedValue therefore sees the same three strings in every language.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control11() As ListItem
            Dim item As New ListItem()
            item.Value = "day"
            item.Text = Convert.ToString(Me.GetLocalResourceObject("DayKey.Text"), CultureInfo.CurrentCulture)
            Return item
        End Function

        ''' <summary>
        ''' Second entry, with Value week and localized text from WeekKey.Text.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control12() As ListItem
            Dim item As New ListItem()
            item.Value = "week"
            item.Text = Convert.ToString(Me.GetLocalResourceObject("WeekKey.Text"), CultureInfo.CurrentCulture)
            Return item
        End Function

        ''' <summary>
        ''' Third entry, with Value month and localized text from MonthKey.Text.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control13() As ListItem
            Dim item As New ListItem()
            item.Value = "month"
            item.Text = Convert.ToString(Me.GetLocalResourceObject("MonthKey.Text"), CultureInfo.CurrentCulture)
            Return item
        End Function

        ''' <summary>
        ''' Fills the given collection in the order day, week, month, and that order becomes the
        ''' index order. A drop-down with no explicit selection renders its first item as selected,
        ''' so day is shown on a first visit. For example, choosing the second entry gives
        ''' SelectedIndex 1 and SelectedValue week.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control10(ByVal __ctrl As ListItemCollection)
            Dim dayItem As ListItem = Me.__BuildControl__control11()
            __ctrl.Add(dayItem)
            Dim weekItem As ListItem = Me.__BuildControl__control12()
            __ctrl.Add(weekItem)
            Dim monthItem As ListItem = Me.__BuildControl__control13()
            __ctrl.Add(monthItem)
        End Sub

        ''' <summary>
        ''' Builds the period drop-down and stores it in periodDropDown. AutoPostBack makes the
        ''' browser submit the form as soon as the selection changes. The SelectedIndexChanged
        ''' hookup routes that postback to the inherited handler, which runs only when the posted
        ''' value differs from the previous selection. The posted form field name comes from the ID,
        ''' and that name is how the submitted value finds its way back to this control.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlperiodDropDown() As DropDownList
            Dim ctrl As New DropDownList()
            periodDropDown = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "periodDropDown"
            ctrl.CssClass = "stat_PeriodDropDownClass"
            ctrl.AutoPostBack = True
            Me.__BuildControl__control10(ctrl.Items)
            AddHandler ctrl.SelectedIndexChanged, AddressOf Me.periodDropDown_SelectedIndexChanged
            Return ctrl
        End Function

        ''' <summary>
        ''' Empty label in the third cell of the period row, next to the drop-down. It is kept in
        ''' the inherited periodStartLabel field and has no text of its own.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlperiodStartLabel() As Label
            Dim ctrl As New Label()
            periodStartLabel = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "periodStartLabel"
            ctrl.CssClass = "stat_PeriodStartLabelClass"
            Return ctrl
        End Function

        ''' <summary>
        ''' Heading of the first statistics table. It sits in a row whose single cell spans both
        ''' columns (colspan 2), above the caption and value rows.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control14() As Label
            Dim ctrl As New Label()
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "stat_StatisticsLabelClass"
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("StatisticsHeadKey.Text"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        ''' <summary>
        ''' Caption for the task total. It uses stat_StatisticsTotalInfoClass, while the verified,
        ''' canceled and excepted captions use stat_StatisticsInfoClass, so total rows can be styled
        ''' apart from the breakdown rows.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control15() As Label
            Dim ctrl As New Label()
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "stat_StatisticsTotalInfoClass"
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("TotalTasksLabelKey.Text"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        ''' <summary>
        ''' Value cell beside the task total caption, held in tasksLabel and empty until filled
        ''' through that field.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltasksLabel() As Label
            Dim ctrl As New Label()
            tasksLabel = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "tasksLabel"
            ctrl.CssClass = "stat_StatisticsInfoClass"
            Return ctrl
        End Function

        ''' <summary>
        ''' Caption of the verified tasks row, placed in the left cell of its row.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control16() As Label
            Dim ctrl As New Label()
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "stat_StatisticsInfoClass"
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("VerifiedTasksLabelKey.Text"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        ''' <summary>
        ''' Value for the verified tasks row, kept in verifiedTasksLabel and rendered in the right
        ''' cell.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlverifiedTasksLabel() As Label
            Dim ctrl As New Label()
            verifiedTasksLabel = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "verifiedTasksLabel"
            ctrl.CssClass = "stat_StatisticsInfoClass"
            Return ctrl
        End Function

        ''' <summary>
        ''' Caption of the canceled tasks row, read from CanceledTasksLabelKey.Text.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control17() As Label
            Dim ctrl As New Label()
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "stat_StatisticsInfoClass"
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("CanceledTasksLabelKey.Text"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        ''' <summary>
        ''' Value for the canceled tasks row, kept in canceledTasksLabel.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlcanceledTasksLabel() As Label
            Dim ctrl As New Label()
            canceledTasksLabel = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "canceledTasksLabel"
            ctrl.CssClass = "stat_StatisticsInfoClass"
            Return ctrl
        End Function

        ''' <summary>
        ''' Caption of the excepted tasks row. Its resource key is ExceptedTasksLabelKey, but the
        ''' value label beside it is the field taskSentToExceptionsLabel, so search for both names
        ''' when tracing this row.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control18() As Label
            Dim ctrl As New Label()
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "stat_StatisticsInfoClass"
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("ExceptedTasksLabelKey.Text"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        ''' <summary>
        ''' Value for the excepted tasks row, stored in taskSentToExceptionsLabel under the same ID.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltaskSentToExceptionsLabel() As Label
            Dim ctrl As New Label()
            taskSentToExceptionsLabel = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "taskSentToExceptionsLabel"
            ctrl.CssClass = "stat_StatisticsInfoClass"
            Return ctrl
        End Function

        ''' <summary>
        ''' Caption of the last row of the first table, styled as a total like the task total
        ''' caption.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control19() As Label
            Dim ctrl As New Label()
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "stat_StatisticsTotalInfoClass"
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("TimeTasksLabelKey.Text"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        ''' <summary>
        ''' Value for that last row, kept in timePerTaskLabel.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltimePerTaskLabel() As Label
            Dim ctrl As New Label()
            timePerTaskLabel = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "timePerTaskLabel"
            ctrl.CssClass = "stat_StatisticsInfoClass"
            Return ctrl
        End Function

        ''' <summary>
        ''' Caption of the second table's first row, from VerifiedLabelKey.Text, styled as a total.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control20() As Label
            Dim ctrl As New Label()
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "stat_StatisticsTotalInfoClass"
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("VerifiedLabelKey.Text"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control21() As Label
            Dim ctrl As New Label()
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "stat_StatisticsInfoClass"
            Return ctrl
        End Function

        ''' <summary>
        ''' Caption of the documents row in the second table.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control22() As Label
            Dim ctrl As New Label()
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "stat_StatisticsInfoClass"
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("DocumentsLabelKey.Text"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        ''' <summary>
        ''' Value for the documents row, stored in verifiedDocumentsLabel.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlverifiedDocumentsLabel() As Label
            Dim ctrl As New Label()
            verifiedDocumentsLabel = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "verifiedDocumentsLabel"
            ctrl.CssClass = "stat_StatisticsInfoClass"
            Return ctrl
        End Function

        ''' <summary>
        ''' Caption of the pages row, the last row of the second table.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control23() As Label
            Dim ctrl As New Label()
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "stat_StatisticsInfoClass"
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("PagesLabelKey.Text"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        ''' <summary>
        ''' Value for the pages row, stored in verifiedPagesLabel.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlverifiedPagesLabel() As Label
            Dim ctrl As New Label()
            verifiedPagesLabel = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "verifiedPagesLabel"
            ctrl.CssClass = "stat_StatisticsInfoClass"
            Return ctrl
        End Function

        ''' <summary>
        ''' Caption of the first row of the third table, from ConfirmedLabelKey.Text.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control24() As Label
            Dim ctrl As New Label()
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "stat_StatisticsInfoClass"
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("ConfirmedLabelKey.Text"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        ''' <summary>
        ''' Value for the confirmed row, stored in confirmedCharactersLabel. It sets CssClass before
        ''' ID, which has no effect on the result.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlconfirmedCharactersLabel() As Label
            Dim ctrl As New Label()
            confirmedCharactersLabel = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "stat_StatisticsInfoClass"
            ctrl.ID = "confirmedCharactersLabel"
            Return ctrl
        End Function

        ''' <summary>
        ''' Caption of the postponed row in the third table.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control25() As Label
            Dim ctrl As New Label()
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "stat_StatisticsInfoClass"
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("PostponedLabelKey.Text"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        ''' <summary>
        ''' Value for the postponed row, stored in postponedCharactersLabel.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlpostponedCharactersLabel() As Label
            Dim ctrl As New Label()
            postponedCharactersLabel = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "stat_StatisticsInfoClass"
            ctrl.ID = "postponedCharactersLabel"
            Return ctrl
        End Function

        ''' <summary>
        ''' Caption of the last row of the third table, styled as a total.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control26() As Label
            Dim ctrl As New Label()
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "stat_StatisticsTotalInfoClass"
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("TotalTimeLabelKey.Text"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        ''' <summary>
        ''' Value for the total time row, stored in totalTimeLabel.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControltotalTimeLabel() As Label
            Dim ctrl As New Label()
            totalTimeLabel = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "stat_StatisticsInfoClass"
            ctrl.ID = "totalTimeLabel"
            Return ctrl
        End Function

        ''' <summary>
        ''' Help icon in the footer, with its path taken from the HelpImagePath entry of the
        ''' NonLocalizedResources global resources rather than from localized ones.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control27() As Image
            Dim ctrl As New Image()
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ImageUrl = Convert.ToString(Me.GetGlobalResourceObject("NonLocalizedResources", "HelpImagePath"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        ''' <summary>
        ''' Help link in the footer. Its address is fixed rather than read from resources, so it is
        ''' the same for every culture, and only the link text is localized. Target _blank opens it
        ''' in a new browsing context, leaving this page and its selected period in place.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control28() As HyperLink
            Dim ctrl As New HyperLink()
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.NavigateUrl = "http://www.help.example"
            ctrl.Target = "_blank"
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("HelpKey.Text"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the single form and everything inside it. Each LiteralControl holds a raw HTML
        ''' fragment that opens or closes table cells, and each control is added between the
        ''' fragment that opens its cell and the one that closes it. AddParsedSubObject appends in
        ''' call order, so moving or removing a call without its neighbouring fragments leaves the
        ''' tags unbalanced. The drop-down must sit inside this form for its automatic submission to
        ''' reach the server.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlmainForm() As HtmlForm
            Dim ctrl As New HtmlForm()
            mainForm = ctrl
            ctrl.ID = "mainForm"
            Dim parser As IParserAccessor = ctrl
            ' Opens the outer div and the layout table, whose rows stack vertically: logo, rule,
            ' name header, section heading, spacer, period picker, three figure tables and footer.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<div class=""stat_OuterDivClass"">" &
                vbCrLf & vbTab & vbTab & "<table width=""100%"">" &
                vbCrLf & vbTab & vbTab & vbTab & "<tr><td class=""stat_LogoClass"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab))
            Dim logoImage As Image = Me.__BuildControl__control5()
            parser.AddParsedSubObject(logoImage)
            ' The markup between the logo and the project caption closes the logo row and opens the header table.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "</td></tr>" &
                vbCrLf & vbTab & vbTab & vbTab & "<tr><td><div class=""global_HorLineDivClass""><hr /></div></td></tr>" &
                vbCrLf & vbTab & vbTab & vbTab & "<tr><td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & "<table width=""100%"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""left"" width=""1px"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            ' The header row is a nested table of five cells: project caption, project name, a
            ' filler cell, operator caption and operator name.
            Dim projectCaption As Label = Me.__BuildControl__control6()
            parser.AddParsedSubObject(projectCaption)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""left"" width=""1px"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim projectName As Label = Me.__BuildControlprojectNameLabel()
            parser.AddParsedSubObject(projectName)
            ' The 1px-wide cells shrink to their content, while the filler cell holding only a
            ' non-breaking space takes the remaining width. This pushes the operator caption and
            ' name to the right edge.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>&nbsp;</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""right"" width=""1px"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim operatorCaption As Label = Me.__BuildControl__control7()
            parser.AddParsedSubObject(operatorCaption)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""right"" width=""1px"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim operatorName As Label = Me.__BuildControloperatorNameLabel()
            parser.AddParsedSubObject(operatorName)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & "</table>" &
                vbCrLf & vbTab & vbTab & vbTab & "</td></tr>" &
                vbCrLf & vbTab & vbTab & vbTab & "<tr><td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab))
            ' Section heading in its own row of the layout table, followed by an empty spacer row.
            Dim statisticsCaption As Label = Me.__BuildControl__control8()
            parser.AddParsedSubObject(statisticsCaption)
            ' The spacer row uses stat_EmptyCellClass, and the period picker is a centered table
            ' of three cells: caption, drop-down and start label.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "</td></tr>" &
                vbCrLf & vbTab & vbTab & vbTab & "<tr><td class=""stat_EmptyCellClass"">&nbsp;</td></tr>" &
                vbCrLf & vbTab & vbTab & vbTab & "<tr><td align=""center"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & "<table class=""stat_PeriodTableClass"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim periodCaption As Label = Me.__BuildControl__control9()
            parser.AddParsedSubObject(periodCaption)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim periodList As DropDownList = Me.__BuildControlperiodDropDown()
            parser.AddParsedSubObject(periodList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim periodStart As Label = Me.__BuildControlperiodStartLabel()
            parser.AddParsedSubObject(periodStart)
            ' Closes the period table and opens the first 400px statistics table. Its first row
            ' holds the heading that spans both columns.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & "</table>" &
                vbCrLf & vbTab & vbTab & vbTab & "</td></tr>" &
                vbCrLf & vbTab & vbTab & vbTab & "<tr><td align=""center"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & "<table class=""stat_StatisticsTableClass"" width=""400px"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr class=""stat_StatisticsTableRowClass""><td colspan=""2"" class=""stat_StatisticsPromptClass"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim statisticsHead As Label = Me.__BuildControl__control14()
            parser.AddParsedSubObject(statisticsHead)
            ' From here on, each row of a statistics table follows the same pattern: a
            ' left-aligned caption cell, then a value cell. The first table has five such rows.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</td></tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr class=""stat_StatisticsTableRowClass"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""left"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim tasksCaption As Label = Me.__BuildControl__control15()
            parser.AddParsedSubObject(tasksCaption)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim tasksValue As Label = Me.__BuildControltasksLabel()
            parser.AddParsedSubObject(tasksValue)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr class=""stat_StatisticsTableRowClass"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""left"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim verifiedTasksCaption As Label = Me.__BuildControl__control16()
            parser.AddParsedSubObject(verifiedTasksCaption)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim verifiedTasksValue As Label = Me.__BuildControlverifiedTasksLabel()
            parser.AddParsedSubObject(verifiedTasksValue)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr class=""stat_StatisticsTableRowClass"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""left"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim canceledTasksCaption As Label = Me.__BuildControl__control17()
            parser.AddParsedSubObject(canceledTasksCaption)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim canceledTasksValue As Label = Me.__BuildControlcanceledTasksLabel()
            parser.AddParsedSubObject(canceledTasksValue)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr class=""stat_StatisticsTableRowClass"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""left"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim exceptedTasksCaption As Label = Me.__BuildControl__control18()
            parser.AddParsedSubObject(exceptedTasksCaption)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim exceptedTasksValue As Label = Me.__BuildControltaskSentToExceptionsLabel()
            parser.AddParsedSubObject(exceptedTasksValue)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr class=""stat_StatisticsTableRowClass"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""left"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim timeTasksCaption As Label = Me.__BuildControl__control19()
            parser.AddParsedSubObject(timeTasksCaption)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim timePerTaskValue As Label = Me.__BuildControltimePerTaskLabel()
            parser.AddParsedSubObject(timePerTaskValue)
            ' Closes the first statistics table and opens the second, which has the same width and
            ' row classes and three caption and value rows.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & "</table>" &
                vbCrLf & vbTab & vbTab & vbTab & "</td></tr>" &
                vbCrLf & vbTab & vbTab & vbTab & "<tr><td align=""center"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & "<table class=""stat_StatisticsTableClass"" width=""400px"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr class=""stat_StatisticsTableRowClass"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""left"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim verifiedCaption As Label = Me.__BuildControl__control20()
            parser.AddParsedSubObject(verifiedCaption)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim verifiedValue As Label = Me.__BuildControl__control21()
            parser.AddParsedSubObject(verifiedValue)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr class=""stat_StatisticsTableRowClass"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""left"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim documentsCaption As Label = Me.__BuildControl__control22()
            parser.AddParsedSubObject(documentsCaption)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim documentsValue As Label = Me.__BuildControlverifiedDocumentsLabel()
            parser.AddParsedSubObject(documentsValue)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr class=""stat_StatisticsTableRowClass"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""left"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim pagesCaption As Label = Me.__BuildControl__control23()
            parser.AddParsedSubObject(pagesCaption)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim pagesValue As Label = Me.__BuildControlverifiedPagesLabel()
            parser.AddParsedSubObject(pagesValue)
            ' Closes the second table and opens the third, which holds the confirmed, postponed
            ' and total time rows.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & "</table>" &
                vbCrLf & vbTab & vbTab & vbTab & "</td></tr>" &
                vbCrLf & vbTab & vbTab & vbTab & "<tr><td align=""center"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & "<table class=""stat_StatisticsTableClass"" width=""400px"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr class=""stat_StatisticsTableRowClass"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""left"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim confirmedCaption As Label = Me.__BuildControl__control24()
            parser.AddParsedSubObject(confirmedCaption)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim confirmedValue As Label = Me.__BuildControlconfirmedCharactersLabel()
            parser.AddParsedSubObject(confirmedValue)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr class=""stat_StatisticsTableRowClass"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""left"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim postponedCaption As Label = Me.__BuildControl__control25()
            parser.AddParsedSubObject(postponedCaption)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim postponedValue As Label = Me.__BuildControlpostponedCharactersLabel()
            parser.AddParsedSubObject(postponedValue)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr class=""stat_StatisticsTableRowClass"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""left"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim totalTimeCaption As Label = Me.__BuildControl__control26()
            parser.AddParsedSubObject(totalTimeCaption)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim totalTimeValue As Label = Me.__BuildControltotalTimeLabel()
            parser.AddParsedSubObject(totalTimeValue)
            ' Closes the third table and opens a centered footer table with two cells: help icon
            ' and help link.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & "</table>" &
                vbCrLf & vbTab & vbTab & vbTab & "</td></tr>" &
                vbCrLf & vbTab & vbTab & vbTab & "<tr><td align=""center"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & "<table class=""stat_FooterTableClass"">" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim helpImage As Image = Me.__BuildControl__control27()
            parser.AddParsedSubObject(helpImage)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim helpLink As HyperLink = Me.__BuildControl__control28()
            parser.AddParsedSubObject(helpLink)
            ' Closes the footer, the layout table and the outer div. There is no closing form tag
            ' here because the HtmlForm control renders its own.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
                vbCrLf & vbTab & vbTab & vbTab & vbTab & "</table>" &
                vbCrLf & vbTab & vbTab & vbTab & "</td></tr>" &
                vbCrLf & vbTab & vbTab & "</table>" &
                vbCrLf & vbTab & "</div>" &
                vbCrLf))
            Return ctrl
        End Function

        ''' <summary>
        ''' Builds the whole page onto __ctrl, which FrameworkInitialize passes as Me. Culture and
        ''' UICulture are set to auto, which follows the browser's language preferences, and
        ''' InitializeCulture is called before any builder runs. As a result, every resource lookup
        ''' below reads in the culture in force at that point, and moving these lines after the
        ''' builders would change which culture the captions are read in. Theme is assigned here,
        ''' before the PreInit stage, which is the latest stage at which a page accepts a theme.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As statisticspage_aspx)
            __ctrl.Culture = "auto"
            __ctrl.UICulture = "auto"
            __ctrl.Theme = "DefaultTheme"
            Me.InitializeCulture()
            Dim parser As IParserAccessor = __ctrl
            ' Emits the XHTML 1.0 Transitional doctype and the opening html element as plain text,
            ' since no server control represents them.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf &
                "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" &
                vbCrLf & vbTab & """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" &
                vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            ' The head must be added before the Title assignment at the end, because the page
            ' title is carried by the HtmlTitle inside this head.
            Dim head As HtmlHead = Me.__BuildControl__control2()
            parser.AddParsedSubObject(head)
            ' Opens the body element. The form follows, and the closing body and html tags are
            ' emitted last.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf))
            Dim form As HtmlForm = Me.__BuildControlmainForm()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>"))
            ' Sets the page title from StatisticsPageKey.Title after the head holding the
            ' HtmlTitle is already in the tree. The value is read in the culture established at
            ' the top of this method.
            __ctrl.Title = Convert.ToString(Me.GetLocalResourceObject("StatisticsPageKey.Title"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' The order matters: the base setup runs first, then the control tree is built, then the
        ''' shared dependency list is registered with the response. ValidateInput switches on
        ''' request validation, so form, query string and cookie values are checked when first read,
        ''' and input that looks like markup raises HttpRequestValidationException. The drop-down's
        ''' postback data passes through this check.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            Me.Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' Returns a constant instead of computing one, so every instance of this page reports the
        ''' same value to the framework.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -1202469429
        End Function

        ''' <summary>
        ''' Passes the request straight to the base class, which runs the page life cycle, including
        ''' FrameworkInitialize above.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class
End Namespace
