' Builds the control tree of a document properties dialog: an HTML head with scripts, then a form
' that holds a script manager, a four-tab container (general, processing, parameters,
' attachments), OK and Cancel buttons, and an object data source for the attachment list.
' FrameworkInitialize calls __BuildControlTree, which calls one builder method per element in
' document order. Each builder creates a control, sets its properties and adds it to its parent
' with IParserAccessor.AddParsedSubObject, with LiteralControl text for the markup in between.
' Named controls are also stored in page fields and wired to page handlers so page code can fill
' and read them. Tab bodies and grid cells come from templates, so their builders run only when a
' tab or row is instantiated.
Imports Resources
Imports System.Globalization
Imports System.Web
Imports System.Web.Profile
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports Torlatix.WelleLia.WebStations.Verification
Imports AjaxControlToolkit

Namespace Global.ASP

    ''' <summary>
    ''' The page class that serves requests for the dialog. IRequiresSessionState makes ASP.NET load
    ''' session state before the page runs, and IHttpHandler makes the class itself the request
    ''' handler. Page logic such as the click handlers lives in the DocumentPropertiesPage base,
    ''' while this class only supplies the markup-derived control tree.
    ''' </summary>
    Public Class documentpropertiespage_aspx
        Inherits DocumentPropertiesPage
        Implements IRequiresSessionState, IHttpHandler

        ''' <summary>
        ''' Shared across all instances in the application domain. The first constructed page sets
        ''' it to True, so later pages reuse the dependency list instead of building it again.
        ''' </summary>
        Private Shared __initialized As Boolean

        ''' <summary>
        ''' Stays Nothing and is passed to SetStringResourcePointer in FrameworkInitialize. All
        ''' static text is added as LiteralControl strings instead of being read from a string
        ''' resource.
        ''' </summary>
        Private Shared __stringResource As Object

        ''' <summary>
        ''' Shared wrapped list of files the page depends on, filled once by the first constructor
        ''' and handed to AddWrappedFileDependencies on every FrameworkInitialize. It holds the
        ''' single .aspx path.
        ''' </summary>
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' Runs for every request, because ASP.NET creates a new page instance per request, but
        ''' only the first call does the one-time shared setup.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Sub New()
            ' Page-relative lookups such as GetLocalResourceObject and "~/" URLs resolve against
            ' this path, so it must be set before any builder reads a local resource.
            MyBase.AppRelativeVirtualPath = "~/DocumentPropertiesPage.aspx"
            ' False only until the first instance finishes the block. Later instances skip
            ' straight past it and use the shared fields as already set.
            If Not __initialized Then
                ' The page's string resource is not in the tree; its literal text is in the control
                ' tree itself.
                __stringResource = Nothing
                ' VB array bounds are inclusive, so dependencies(0) declares a one-element array
                ' whose only slot is index 0.
                Dim dependencies(0) As String
                dependencies(0) = "~/DocumentPropertiesPage.aspx"
                ' Converts the plain path array into the form that AddWrappedFileDependencies
                ' accepts later, so the conversion happens once rather than per request.
                __fileDependencies = MyBase.GetWrappedFileDependencies(dependencies)
                ' Set last, after both shared fields are assigned, so the block is skipped only
                ' once its values exist.
                __initialized = True
            End If
        End Sub

        ''' <summary>
        ''' Typed view of the request's profile. CType throws InvalidCastException if the configured
        ''' profile object is not a DefaultProfile, and returns Nothing when Context.Profile is
        ''' Nothing.
        ''' </summary>
        Protected ReadOnly Property Profile() As DefaultProfile
            Get
                Return CType(Me.Context.Profile, DefaultProfile)
            End Get
        End Property

        ''' <summary>
        ''' Typed view of the running application object. The cast fails with InvalidCastException
        ''' if the application instance is not of type global_asax.
        ''' </summary>
        Protected ReadOnly Property ApplicationInstance() As global_asax
            Get
                Return CType(Me.Context.ApplicationInstance, global_asax)
            End Get
        End Property

        ''' <summary>
        ''' Creates the head's title element with no text. Nothing in this class sets a title, so it
        ''' renders empty unless page code fills it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As HtmlTitle
            Dim pageTitle As New HtmlTitle()
            Return pageTitle
        End Function

        ''' <summary>
        ''' Builds the favicon link for the head. HtmlLink exposes Href but not rel, so rel is
        ''' written as a raw attribute through IAttributeAccessor.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As HtmlLink
            Dim iconLink As New HtmlLink()
            CType(iconLink, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
            ' The icon path comes from the NonLocalizedResources global resource file, key
            ' TabIconPath. If the key is missing the lookup yields Nothing, and Convert.ToString
            ' turns that into an empty string, so Href renders empty.
            iconLink.Href = Convert.ToString(GetGlobalResourceObject("NonLocalizedResources", "TabIconPath"), CultureInfo.CurrentCulture)
            Return iconLink
        End Function

        ''' <summary>
        ''' Wraps two script includes in a PlaceHolder that is appended at the end of the head by
        ''' __BuildControl__control2. A PlaceHolder renders only its children, so this adds no
        ''' markup of its own.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As PlaceHolder
            Dim resourceHolder As New PlaceHolder()
            Dim parser As IParserAccessor = resourceHolder
            ' The head's script includes, as literal text (the string resource they were read
            ' from is not in the tree).
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<script type=""text/javascript"" src=""Scripts/jquery-1.7.2.min.js""></script>" & vbCrLf & vbTab & "<script type=""text/javascript"" src=""GlobalScripts.js""></script>" & vbCrLf))
            Return resourceHolder
        End Function

        ''' <summary>
        ''' Assembles the head in render order: title, base element, favicon link, the page's own
        ''' script includes, then the placeholder of global scripts. Order matters for the scripts,
        ''' because the browser runs them in the order they appear.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As HtmlHead
            ' The string "head" passed to HtmlHead is the tag name it renders.
            Dim pageHead As New HtmlHead("head")
            Dim pageTitle As HtmlTitle = __BuildControl__control3()
            Dim parser As IParserAccessor = pageHead
            parser.AddParsedSubObject(pageTitle)
            ' The base element with target _self makes links and form posts without their own
            ' target open in the current window or frame rather than a new one.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<base target=""_self"" />" & vbCrLf & vbTab))
            Dim iconLink As HtmlLink = __BuildControl__control4()
            parser.AddParsedSubObject(iconLink)
            ' Loads jQuery before DocumentPropertiesScripts.js, so that script can use jQuery when
            ' it runs.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<script type=""text/javascript"" src=""Scripts/jquery-1.7.2.min.js""></script>" & vbCrLf & vbTab & "<script type=""text/javascript"" src=""Scripts/DocumentPropertiesScripts.js""></script>" & vbCrLf & vbTab))
            Dim resourceHolder As PlaceHolder = __BuildControl__control5()
            parser.AddParsedSubObject(resourceHolder)
            Return pageHead
        End Function

        ''' <summary>
        ''' The toolkit script manager must exist in the form before the AjaxControlToolkit
        ''' TabContainer, which needs a script manager on the page. __BuildControl__control6 adds it
        ''' first for that reason.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As ToolkitScriptManager
            Dim toolkitManager As New ToolkitScriptManager()
            toolkitManager.ApplyStyleSheetSkin(Me)
            ' Allows partial-page postbacks through UpdatePanel controls. Without it, every
            ' postback reloads the whole page.
            toolkitManager.EnablePartialRendering = True
            Return toolkitManager
        End Function

        ''' <summary>
        ''' Label shown on the first tab's header. Its text comes from the page's local resource
        ''' GeneralTab in the current UI culture.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control11() As Label
            Dim headerLabel As New Label()
            headerLabel.TemplateControl = Me
            headerLabel.ApplyStyleSheetSkin(Me)
            ' The inline color is written as a raw style attribute, so it renders as given
            ' regardless of skin or CssClass settings.
            CType(headerLabel, IAttributeAccessor).SetAttribute("style", "color: #333333;")
            headerLabel.Text = Convert.ToString(GetLocalResourceObject("GeneralTab"), CultureInfo.CurrentCulture)
            Return headerLabel
        End Function

        ''' <summary>
        ''' Header template body for the general tab. The TabPanel calls it with the header
        ''' container each time the template is instantiated, and it adds the label between
        ''' whitespace literals.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control10(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim headerLabel As Label = __BuildControl__control11()
            parser.AddParsedSubObject(headerLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab))
        End Sub

        ''' <summary>
        ''' Caption for the priority row, read from the local resource key Priority.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control13() As Literal
            Dim caption As New Literal()
            caption.TemplateControl = Me
            caption.Text = Convert.ToString(GetLocalResourceObject("Priority"), CultureInfo.CurrentCulture)
            Return caption
        End Function

        ''' <summary>
        ''' Top entry of the priority list. Its value "2" is what SelectedValue returns when the
        ''' user picks it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control15() As ListItem
            Dim item As New ListItem()
            item.Value = "2"
            item.Text = Convert.ToString(GetGlobalResourceObject("GlobalResources", "HighestPriority"), CultureInfo.CurrentCulture)
            Return item
        End Function

        ''' <summary>
        ''' Second priority entry with value "1".
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control16() As ListItem
            Dim item As New ListItem()
            item.Value = "1"
            item.Text = Convert.ToString(GetGlobalResourceObject("GlobalResources", "HighPriority"), CultureInfo.CurrentCulture)
            Return item
        End Function

        ''' <summary>
        ''' Middle priority entry. Value "0" marks normal priority, with positive values above it
        ''' and negative values below.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control17() As ListItem
            Dim item As New ListItem()
            item.Value = "0"
            item.Text = Convert.ToString(GetGlobalResourceObject("GlobalResources", "NormalPriority"), CultureInfo.CurrentCulture)
            Return item
        End Function

        ''' <summary>
        ''' Fourth priority entry with value "-1".
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control18() As ListItem
            Dim item As New ListItem()
            item.Value = "-1"
            item.Text = Convert.ToString(GetGlobalResourceObject("GlobalResources", "LowPriority"), CultureInfo.CurrentCulture)
            Return item
        End Function

        ''' <summary>
        ''' Bottom priority entry with value "-2".
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control19() As ListItem
            Dim item As New ListItem()
            item.Value = "-2"
            item.Text = Convert.ToString(GetGlobalResourceObject("GlobalResources", "LowestPriority"), CultureInfo.CurrentCulture)
            Return item
        End Function

        ''' <summary>
        ''' Adds the five priority items in descending value order, so the item index equals 2 minus
        ''' the value. For example, value "-1" sits at index 2 - (-1) = 3, and value "2" at index 0.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control14(ByVal __ctrl As ListItemCollection)
            Dim highest As ListItem = __BuildControl__control15()
            __ctrl.Add(highest)
            Dim high As ListItem = __BuildControl__control16()
            __ctrl.Add(high)
            Dim normal As ListItem = __BuildControl__control17()
            __ctrl.Add(normal)
            Dim low As ListItem = __BuildControl__control18()
            __ctrl.Add(low)
            Dim lowest As ListItem = __BuildControl__control19()
            __ctrl.Add(lowest)
        End Sub

        ''' <summary>
        ''' Builds the priority drop-down and stores it in documentPriorityList before configuring
        ''' it. That gives page code a reference to the instance that is actually placed in the tab.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldocumentPriorityList() As DropDownList
            Dim priorityList As New DropDownList()
            documentPriorityList = priorityList
            priorityList.TemplateControl = Me
            ' Applies any stylesheet-theme skin before local settings, so the ID, width and items
            ' set below override values coming from the skin.
            priorityList.ApplyStyleSheetSkin(Me)
            ' The ID lets the control keep its view state and posted selection across postbacks.
            ' Changing it would break restoring the chosen priority.
            priorityList.ID = "documentPriorityList"
            ' Stretches the list to the full width of its table cell.
            priorityList.Width = New Unit(100.0, UnitType.Percentage)
            __BuildControl__control14(priorityList.Items)
            Return priorityList
        End Function

        ''' <summary>
        ''' Caption for the document definition row, from the local resource key
        ''' DefinitionDefinition? No: from the local resource key DocumentDefinition.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control20() As Literal
            Dim caption As New Literal()
            caption.TemplateControl = Me
            caption.Text = Convert.ToString(GetLocalResourceObject("DocumentDefinition"), CultureInfo.CurrentCulture)
            Return caption
        End Function

        ''' <summary>
        ''' Value cell for the document definition row. It gets no text here, and page code fills it
        ''' through the documentDefinitionLabel field.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldocumentDefinitionLabel() As Literal
            Dim valueLiteral As New Literal()
            documentDefinitionLabel = valueLiteral
            valueLiteral.TemplateControl = Me
            valueLiteral.ID = "documentDefinitionLabel"
            Return valueLiteral
        End Function

        ''' <summary>
        ''' Caption for the "contains" row, from the local resource key Contains.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control21() As Literal
            Dim caption As New Literal()
            caption.TemplateControl = Me
            caption.Text = Convert.ToString(GetLocalResourceObject("Contains"), CultureInfo.CurrentCulture)
            Return caption
        End Function

        ''' <summary>
        ''' Empty value literal for the "contains" row, reached through documentContainsLabel.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldocumentContainsLabel() As Literal
            Dim valueLiteral As New Literal()
            documentContainsLabel = valueLiteral
            valueLiteral.TemplateControl = Me
            valueLiteral.ID = "documentContainsLabel"
            Return valueLiteral
        End Function

        ''' <summary>
        ''' Caption for the task id row, from the local resource key TaskId.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control22() As Literal
            Dim caption As New Literal()
            caption.TemplateControl = Me
            caption.Text = Convert.ToString(GetLocalResourceObject("TaskId"), CultureInfo.CurrentCulture)
            Return caption
        End Function

        ''' <summary>
        ''' Empty value literal for the task id row, reached through documentTaskIdLabel.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldocumentTaskIdLabel() As Literal
            Dim valueLiteral As New Literal()
            documentTaskIdLabel = valueLiteral
            valueLiteral.TemplateControl = Me
            valueLiteral.ID = "documentTaskIdLabel"
            Return valueLiteral
        End Function

        ''' <summary>
        ''' Caption for the assigned-to row, from the local resource key AssignedTo.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control23() As Literal
            Dim caption As New Literal()
            caption.TemplateControl = Me
            caption.Text = Convert.ToString(GetLocalResourceObject("AssignedTo"), CultureInfo.CurrentCulture)
            Return caption
        End Function

        ''' <summary>
        ''' Empty value literal for the assigned-to row, reached through documentAssignedToLabel.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldocumentAssignedToLabel() As Literal
            Dim valueLiteral As New Literal()
            documentAssignedToLabel = valueLiteral
            valueLiteral.TemplateControl = Me
            valueLiteral.ID = "documentAssignedToLabel"
            Return valueLiteral
        End Function

        ''' <summary>
        ''' Caption for the document id row, from the local resource key DocumentId.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control24() As Literal
            Dim caption As New Literal()
            caption.TemplateControl = Me
            caption.Text = Convert.ToString(GetLocalResourceObject("DocumentId"), CultureInfo.CurrentCulture)
            Return caption
        End Function

        ''' <summary>
        ''' Empty value literal for the document id row, reached through documentIdLabel.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldocumentIdLabel() As Literal
            Dim valueLiteral As New Literal()
            documentIdLabel = valueLiteral
            valueLiteral.TemplateControl = Me
            valueLiteral.ID = "documentIdLabel"
            Return valueLiteral
        End Function

        ''' <summary>
        ''' Caption for the description row, from the local resource key Description.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control25() As Literal
            Dim caption As New Literal()
            caption.TemplateControl = Me
            caption.Text = Convert.ToString(GetLocalResourceObject("Description"), CultureInfo.CurrentCulture)
            Return caption
        End Function

        ''' <summary>
        ''' Editable description box, stored in documentDescriptionTextBox so page code can load it
        ''' and read back what the user typed.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldocumentDescriptionTextBox() As TextBox
            Dim descriptionBox As New TextBox()
            documentDescriptionTextBox = descriptionBox
            descriptionBox.TemplateControl = Me
            descriptionBox.ApplyStyleSheetSkin(Me)
            descriptionBox.ID = "documentDescriptionTextBox"
            ' Rows takes effect only in multi-line mode, which is set on the next line. Together
            ' they render a textarea seven lines tall.
            descriptionBox.Rows = 7
            descriptionBox.TextMode = TextBoxMode.MultiLine
            descriptionBox.Width = New Unit(100.0, UnitType.Percentage)
            ' The resize: none style keeps the browser from letting the user drag the textarea
            ' larger than the fixed tab area.
            CType(descriptionBox, IAttributeAccessor).SetAttribute("style", "resize: none;")
            Return descriptionBox
        End Function

        ''' <summary>
        ''' Content template of the general tab. It writes a seven-row, two-column table: priority,
        ''' definition, contains, task id, assigned to, document id and description. Each row has a
        ''' caption cell with class properties_PropertyClass and a value cell holding the matching
        ''' control. The literals open and close the surrounding table tags, so a new row must add
        ''' both its opening and closing markup.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control12(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' Opens the table with 9pt text and the first row's caption cell. The closing tags for
            ' this cell arrive in the next literal after the caption control.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<table width=""100%"" cellpadding=""5"" style=""font-size: 9pt;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_PropertyClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim priorityCaption As Literal = __BuildControl__control13()
            parser.AddParsedSubObject(priorityCaption)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim priorityList As DropDownList = __BuildControldocumentPriorityList()
            parser.AddParsedSubObject(priorityList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_PropertyClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim definitionCaption As Literal = __BuildControl__control20()
            parser.AddParsedSubObject(definitionCaption)
            ' The value cell opens with no trailing whitespace, so the literal value sits directly
            ' inside the td with no added space.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
            Dim definitionLiteral As Literal = __BuildControldocumentDefinitionLabel()
            parser.AddParsedSubObject(definitionLiteral)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_PropertyClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim containsCaption As Literal = __BuildControl__control21()
            parser.AddParsedSubObject(containsCaption)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
            Dim containsLiteral As Literal = __BuildControldocumentContainsLabel()
            parser.AddParsedSubObject(containsLiteral)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_PropertyClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim taskIdCaption As Literal = __BuildControl__control22()
            parser.AddParsedSubObject(taskIdCaption)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
            Dim taskIdLiteral As Literal = __BuildControldocumentTaskIdLabel()
            parser.AddParsedSubObject(taskIdLiteral)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_PropertyClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim assignedToCaption As Literal = __BuildControl__control23()
            parser.AddParsedSubObject(assignedToCaption)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
            Dim assignedToLiteral As Literal = __BuildControldocumentAssignedToLabel()
            parser.AddParsedSubObject(assignedToLiteral)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_PropertyClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim idCaption As Literal = __BuildControl__control24()
            parser.AddParsedSubObject(idCaption)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
            Dim idLiteral As Literal = __BuildControldocumentIdLabel()
            parser.AddParsedSubObject(idLiteral)
            ' The description caption cell is top-aligned, so the caption lines up with the first
            ' line of the seven-row textarea instead of its middle.
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_PropertyClass"" valign=""top"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim descriptionCaption As Literal = __BuildControl__control25()
            parser.AddParsedSubObject(descriptionCaption)
            ' The 7px right padding on the wrapping div keeps the full-width textarea, whose
            ' borders add to its width, from touching or overflowing the cell edge.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<div style=""padding-right: 7px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim descriptionBox As TextBox = __BuildControldocumentDescriptionTextBox()
            parser.AddParsedSubObject(descriptionBox)
            ' Closes the description row and the table. It must balance every tag opened by the
            ' literals above, or the tab's HTML would be left unclosed.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</table>" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
        End Sub

        ''' <summary>
        ''' General tab panel. Header and content are given as templates, so the TabPanel calls the
        ''' two builder methods when it creates its child controls, not at this point.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As TabPanel
            Dim tab As New TabPanel()
            tab.ApplyStyleSheetSkin(Me)
            tab.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control10))
            tab.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control12))
            Return tab
        End Function

        ''' <summary>
        ''' Label on the processing tab header, from the local resource key ProcessingTab.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control28() As Label
            Dim headerLabel As New Label()
            headerLabel.TemplateControl = Me
            headerLabel.ApplyStyleSheetSkin(Me)
            CType(headerLabel, IAttributeAccessor).SetAttribute("style", "color: #333333;")
            headerLabel.Text = Convert.ToString(GetLocalResourceObject("ProcessingTab"), CultureInfo.CurrentCulture)
            Return headerLabel
        End Function

        ''' <summary>
        ''' Header template body for the processing tab. It places the label between whitespace
        ''' literals.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control27(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim headerLabel As Label = __BuildControl__control28()
            parser.AddParsedSubObject(headerLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab))
        End Sub

        ''' <summary>
        ''' Heading text for the first section of the processing tab, from the local resource key
        ''' State.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control30() As Literal
            Dim caption As New Literal()
            caption.TemplateControl = Me
            caption.Text = Convert.ToString(GetLocalResourceObject("State"), CultureInfo.CurrentCulture)
            Return caption
        End Function

        ''' <summary>
        ''' Caption for the assembled row, from the local resource key Assembled.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control31() As Literal
            Dim caption As New Literal()
            caption.TemplateControl = Me
            caption.Text = Convert.ToString(GetLocalResourceObject("Assembled"), CultureInfo.CurrentCulture)
            Return caption
        End Function

        ''' <summary>
        ''' Empty value for the assembled row, reached through documentAssembledLabel.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldocumentAssembledLabel() As Literal
            Dim valueLiteral As New Literal()
            documentAssembledLabel = valueLiteral
            valueLiteral.TemplateControl = Me
            valueLiteral.ID = "documentAssembledLabel"
            Return valueLiteral
        End Function

        ''' <summary>
        ''' Caption for the recognized row in the state section, from the local resource key
        ''' Recognized.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control32() As Literal
            Dim caption As New Literal()
            caption.TemplateControl = Me
            caption.Text = Convert.ToString(GetLocalResourceObject("Recognized"), CultureInfo.CurrentCulture)
            Return caption
        End Function

        ''' <summary>
        ''' Empty value for the recognized row in the state section, reached through
        ''' documentRecognizedLabel.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldocumentRecognizedLabel() As Literal
            Dim valueLiteral As New Literal()
            documentRecognizedLabel = valueLiteral
            valueLiteral.TemplateControl = Me
            valueLiteral.ID = "documentRecognizedLabel"
            Return valueLiteral
        End Function

        ''' <summary>
        ''' Caption for the verified row, from the local resource key Verified.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control33() As Literal
            Dim caption As New Literal()
            caption.TemplateControl = Me
            caption.Text = Convert.ToString(GetLocalResourceObject("Verified"), CultureInfo.CurrentCulture)
            Return caption
        End Function

        ''' <summary>
        ''' Empty value for the verified row, reached through documentVerifiedLabel.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldocumentVerifiedLabel() As Literal
            Dim valueLiteral As New Literal()
            documentVerifiedLabel = valueLiteral
            valueLiteral.TemplateControl = Me
            valueLiteral.ID = "documentVerifiedLabel"
            Return valueLiteral
        End Function

        ''' <summary>
        ''' Caption for the exported row, from the local resource key Exported.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control34() As Literal
            Dim caption As New Literal()
            caption.TemplateControl = Me
            caption.Text = Convert.ToString(GetLocalResourceObject("Exported"), CultureInfo.CurrentCulture)
            Return caption
        End Function

        ''' <summary>
        ''' Empty value for the exported row, reached through documentExportedLabel.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldocumentExportedLabel() As Literal
            Dim valueLiteral As New Literal()
            documentExportedLabel = valueLiteral
            valueLiteral.TemplateControl = Me
            valueLiteral.ID = "documentExportedLabel"
            Return valueLiteral
        End Function

        ''' <summary>
        ''' Heading text for the second section of the processing tab, from the local resource key
        ''' Symbols.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control35() As Literal
            Dim caption As New Literal()
            caption.TemplateControl = Me
            caption.Text = Convert.ToString(GetLocalResourceObject("Symbols"), CultureInfo.CurrentCulture)
            Return caption
        End Function

        ''' <summary>
        ''' Reads the same Recognized key as __BuildControl__control32, so both sections show
        ''' identical caption text. It still needs a separate Literal, because one control instance
        ''' can sit in the tree only once.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control36() As Literal
            Dim caption As New Literal()
            caption.TemplateControl = Me
            caption.Text = Convert.ToString(GetLocalResourceObject("Recognized"), CultureInfo.CurrentCulture)
            Return caption
        End Function

        ''' <summary>
        ''' Empty value for recognized symbols, reached through symbolsRecognizedLabel.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlsymbolsRecognizedLabel() As Literal
            Dim valueLiteral As New Literal()
            symbolsRecognizedLabel = valueLiteral
            valueLiteral.TemplateControl = Me
            valueLiteral.ID = "symbolsRecognizedLabel"
            Return valueLiteral
        End Function

        ''' <summary>
        ''' Caption for the uncertain-symbols row, from the local resource key Uncertain.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control37() As Literal
            Dim caption As New Literal()
            caption.TemplateControl = Me
            caption.Text = Convert.ToString(GetLocalResourceObject("Uncertain"), CultureInfo.CurrentCulture)
            Return caption
        End Function

        ''' <summary>
        ''' Empty value for uncertain symbols, reached through symbolsUncertainLabel.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlsymbolsUncertainLabel() As Literal
            Dim valueLiteral As New Literal()
            symbolsUncertainLabel = valueLiteral
            valueLiteral.TemplateControl = Me
            valueLiteral.ID = "symbolsUncertainLabel"
            Return valueLiteral
        End Function

        ''' <summary>
        ''' Caption for the for-verification row, from the local resource key ForVerification.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control38() As Literal
            Dim caption As New Literal()
            caption.TemplateControl = Me
            caption.Text = Convert.ToString(GetLocalResourceObject("ForVerification"), CultureInfo.CurrentCulture)
            Return caption
        End Function

        ''' <summary>
        ''' Empty value for symbols for verification, reached through symbolsForVerificationLabel.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlsymbolsForVerificationLabel() As Literal
            Dim valueLiteral As New Literal()
            symbolsForVerificationLabel = valueLiteral
            valueLiteral.TemplateControl = Me
            valueLiteral.ID = "symbolsForVerificationLabel"
            Return valueLiteral
        End Function

        ''' <summary>
        ''' Content template of the processing tab. It builds one outer two-column table with two
        ''' sections, state (assembled, recognized, verified, exported) and symbols (recognized,
        ''' uncertain, for verification). Each section starts with a full-width row holding a nested
        ''' table: a heading cell with class properties_ProcessingHeaderClass and a cell with a
        ''' properties_LineDivClass div beside it. Rows below the heading pair a prompt cell with a
        ''' value cell.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control29(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' The colspan of 2 lets the nested heading table span both the prompt and value
            ' columns of the outer table.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<table width=""100%"" cellpadding=""2"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colspan=""2""><table width=""100%"" cellpadding=""5"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_ProcessingHeaderClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim stateCaption As Literal = __BuildControl__control30()
            parser.AddParsedSubObject(stateCaption)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td><div class=""properties_LineDivClass""></div></td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</table></td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_ProcessingPromptClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim assembledCaption As Literal = __BuildControl__control31()
            parser.AddParsedSubObject(assembledCaption)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_ProcessingValueClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim assembledLiteral As Literal = __BuildControldocumentAssembledLabel()
            parser.AddParsedSubObject(assembledLiteral)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_ProcessingPromptClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim recognizedCaption As Literal = __BuildControl__control32()
            parser.AddParsedSubObject(recognizedCaption)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_ProcessingValueClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim recognizedLiteral As Literal = __BuildControldocumentRecognizedLabel()
            parser.AddParsedSubObject(recognizedLiteral)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_ProcessingPromptClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim verifiedCaption As Literal = __BuildControl__control33()
            parser.AddParsedSubObject(verifiedCaption)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_ProcessingValueClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim verifiedLiteral As Literal = __BuildControldocumentVerifiedLabel()
            parser.AddParsedSubObject(verifiedLiteral)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_ProcessingPromptClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim exportedCaption As Literal = __BuildControl__control34()
            parser.AddParsedSubObject(exportedCaption)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_ProcessingValueClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim exportedLiteral As Literal = __BuildControldocumentExportedLabel()
            parser.AddParsedSubObject(exportedLiteral)
            ' Closes the exported row and opens the second heading row, using the same
            ' nested-table pattern as the state heading so both sections look alike.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colspan=""2""><table width=""100%"" cellpadding=""5"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_ProcessingHeaderClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim symbolsCaption As Literal = __BuildControl__control35()
            parser.AddParsedSubObject(symbolsCaption)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td><div class=""properties_LineDivClass""></div></td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</table></td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_ProcessingPromptClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim symbolsRecognizedCaption As Literal = __BuildControl__control36()
            parser.AddParsedSubObject(symbolsRecognizedCaption)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_ProcessingValueClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim symbolsRecognizedLiteral As Literal = __BuildControlsymbolsRecognizedLabel()
            parser.AddParsedSubObject(symbolsRecognizedLiteral)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_ProcessingPromptClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim uncertainCaption As Literal = __BuildControl__control37()
            parser.AddParsedSubObject(uncertainCaption)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_ProcessingValueClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim uncertainLiteral As Literal = __BuildControlsymbolsUncertainLabel()
            parser.AddParsedSubObject(uncertainLiteral)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_ProcessingPromptClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim forVerificationCaption As Literal = __BuildControl__control38()
            parser.AddParsedSubObject(forVerificationCaption)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_ProcessingValueClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim forVerificationLiteral As Literal = __BuildControlsymbolsForVerificationLabel()
            parser.AddParsedSubObject(forVerificationLiteral)
            ' Closes the last symbols row and the outer table that was opened at the start of this
            ' template.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</table>" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
        End Sub

        ''' <summary>
        ''' Processing tab panel. Its header and content templates are built on demand by
        ''' __BuildControl__control27 and __BuildControl__control29.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control26() As TabPanel
            Dim tab As New TabPanel()
            tab.ApplyStyleSheetSkin(Me)
            tab.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control27))
            tab.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control29))
            Return tab
        End Function

        ''' <summary>
        ''' Header label of the parameters tab. Unlike the first two tab headers it gets no text
        ''' here, and page code sets it through the RegParamTabHeader field.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlRegParamTabHeader() As Label
            Dim headerLabel As New Label()
            RegParamTabHeader = headerLabel
            headerLabel.TemplateControl = Me
            headerLabel.ApplyStyleSheetSkin(Me)
            headerLabel.ID = "RegParamTabHeader"
            CType(headerLabel, IAttributeAccessor).SetAttribute("style", "color: #333333;")
            Return headerLabel
        End Function

        ''' <summary>
        ''' Header template body for the parameters tab. It wraps the label in whitespace literals.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control40(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim headerLabel As Label = __BuildControlRegParamTabHeader()
            parser.AddParsedSubObject(headerLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab))
        End Sub

        ''' <summary>
        ''' Text shown by the parameter grid when it has no rows. The control has two static strings
        ''' and one data-bound slot, rendered in the order static 0, bound 0, static 1, so the
        ''' message ends up between the two whitespace runs.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control43() As DataBoundLiteralControl
            Dim emptyText As New DataBoundLiteralControl(2, 1)
            emptyText.TemplateControl = Me
            emptyText.SetStaticString(0, vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            emptyText.SetStaticString(1, vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            ' The message is filled only when DataBinding fires, which happens when the grid binds
            ' and finds no data. Before any binding the slot is empty.
            AddHandler emptyText.DataBinding, AddressOf __DataBind__control43
            Return emptyText
        End Function

        ''' <summary>
        ''' Sets the bound slot to the local resource EmptyParametersList. For example, with that
        ''' resource set to a "no parameters" sentence, the empty grid renders a newline and tabs,
        ''' the sentence, then another newline and tabs.
        ''' </summary>
        Public Sub __DataBind__control43(ByVal sender As Object, ByVal e As EventArgs)
            Dim emptyText As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As GridViewRow = CType(emptyText.BindingContainer, GridViewRow)
            emptyText.SetDataBoundString(0, Convert.ToString(GetLocalResourceObject("EmptyParametersList"), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Empty-data template of the parameter grid. GridView instantiates it in place of rows
        ''' when its data source has no items.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control42(ByVal __ctrl As Control)
            Dim emptyText As DataBoundLiteralControl = __BuildControl__control43()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(emptyText)
        End Sub

        ''' <summary>
        ''' Select-all checkbox in the check column header. No server-side handler is attached to it
        ''' here.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control47() As CheckBox
            Dim checkAllBox As New CheckBox()
            checkAllBox.TemplateControl = Me
            checkAllBox.ApplyStyleSheetSkin(Me)
            ' The same ID appears in the header of every grid instance. The grid row acts as a
            ' naming container, so the rendered client IDs still differ.
            checkAllBox.ID = "checkAllParametersBox"
            Return checkAllBox
        End Function

        ''' <summary>
        ''' Header template body for the check column.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control46(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim checkAllBox As CheckBox = __BuildControl__control47()
            parser.AddParsedSubObject(checkAllBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        End Sub

        ''' <summary>
        ''' Per-row selection checkbox. It has no binding and no handler, so its checked state
        ''' survives postbacks through view state and posted form data only.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control49() As CheckBox
            Dim checkedBox As New CheckBox()
            checkedBox.TemplateControl = Me
            checkedBox.ApplyStyleSheetSkin(Me)
            ' Every row gets a checkbox with this same ID. Because each GridViewRow is a naming
            ' container, FindControl("isParameterCheckedBox") on a given row returns that row's
            ' box.
            checkedBox.ID = "isParameterCheckedBox"
            Return checkedBox
        End Function

        ''' <summary>
        ''' Item template body for the check column. It runs once per data row.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control48(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim checkedBox As CheckBox = __BuildControl__control49()
            parser.AddParsedSubObject(checkedBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        End Sub

        ''' <summary>
        ''' The check column. The header width is fixed at 20px and the content is centered.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control45() As TemplateField
            Dim field As New TemplateField()
            field.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control46))
            ' Passing Nothing as the value extractor means the template declares no two-way
            ' bindings, so the grid does not collect values from this column on its own.
            field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control48), Nothing)
            field.ItemStyle.HorizontalAlign = HorizontalAlign.Center
            field.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
            field.HeaderStyle.Width = New Unit(20.0, UnitType.Pixel)
            Return field
        End Function

        ''' <summary>
        ''' Header caption for the name column, from the global resource NameColumn. The text is
        ''' shared with the attachment grid's name column.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control52() As Label
            Dim headerLabel As New Label()
            headerLabel.TemplateControl = Me
            headerLabel.ApplyStyleSheetSkin(Me)
            headerLabel.CssClass = "table_HeaderClass"
            headerLabel.Text = Convert.ToString(GetGlobalResourceObject("GlobalResources", "NameColumn"), CultureInfo.CurrentCulture)
            Return headerLabel
        End Function

        ''' <summary>
        ''' Header template body for the name column.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control51(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim headerLabel As Label = __BuildControl__control52()
            parser.AddParsedSubObject(headerLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        End Sub

        ''' <summary>
        ''' Read-only label for the parameter name. Its text comes from data binding, not from this
        ''' builder.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control54() As Label
            Dim nameLabel As New Label()
            nameLabel.TemplateControl = Me
            nameLabel.ApplyStyleSheetSkin(Me)
            nameLabel.ID = "RegParamNameLabel"
            nameLabel.CssClass = "table_ContentClass"
            ' Because the handler is attached here, the label's Text is set each time the row data
            ' binds. The label's text then persists in view state across postbacks that do not
            ' rebind.
            AddHandler nameLabel.DataBinding, AddressOf __DataBinding__control54
            Return nameLabel
        End Function

        ''' <summary>
        ''' Reads the Name field of the row's data item with Eval. Eval works only while data
        ''' binding is in progress, and it throws if the item has no Name member. Convert.ToString
        ''' turns a null value into an empty string.
        ''' </summary>
        Public Sub __DataBinding__control54(ByVal sender As Object, ByVal e As EventArgs)
            Dim nameLabel As Label = CType(sender, Label)
            Dim container As IDataItemContainer = CType(nameLabel.BindingContainer, IDataItemContainer)
            nameLabel.Text = Convert.ToString(Eval("Name"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Item template body for the name column.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control53(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim nameLabel As Label = __BuildControl__control54()
            parser.AddParsedSubObject(nameLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        End Sub

        ''' <summary>
        ''' Name column of the parameter grid, centered in header and cells.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control50() As TemplateField
            Dim field As New TemplateField()
            field.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control51))
            field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control53), Nothing)
            field.ItemStyle.HorizontalAlign = HorizontalAlign.Center
            field.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
            Return field
        End Function

        ''' <summary>
        ''' Header caption for the value column, from the global resource ValueColumn.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control57() As Label
            Dim headerLabel As New Label()
            headerLabel.TemplateControl = Me
            headerLabel.ApplyStyleSheetSkin(Me)
            headerLabel.CssClass = "table_HeaderClass"
            headerLabel.Text = Convert.ToString(GetGlobalResourceObject("GlobalResources", "ValueColumn"), CultureInfo.CurrentCulture)
            Return headerLabel
        End Function

        ''' <summary>
        ''' Header template body for the value column.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control56(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim headerLabel As Label = __BuildControl__control57()
            parser.AddParsedSubObject(headerLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        End Sub

        ''' <summary>
        ''' Editable value box in each parameter row. It is filled from the data item when the grid
        ''' binds, and after that it holds whatever the user typed.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control59() As TextBox
            Dim valueBox As New TextBox()
            valueBox.TemplateControl = Me
            valueBox.ApplyStyleSheetSkin(Me)
            valueBox.ID = "regParameterValue"
            valueBox.CssClass = "table_RegParamValueClass"
            ' Text is set only during data binding. On a postback without rebinding, the box keeps
            ' the posted text, so rebinding would overwrite unsaved edits.
            AddHandler valueBox.DataBinding, AddressOf __DataBinding__control59
            Return valueBox
        End Function

        ''' <summary>
        ''' Loads the Value field of the row's data item into the box. The same rules as the name
        ''' label apply: it works only during binding and turns null into an empty string.
        ''' </summary>
        Public Sub __DataBinding__control59(ByVal sender As Object, ByVal e As EventArgs)
            Dim valueBox As TextBox = CType(sender, TextBox)
            Dim container As IDataItemContainer = CType(valueBox.BindingContainer, IDataItemContainer)
            valueBox.Text = Convert.ToString(Eval("Value"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Item template body for the value column.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control58(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim valueBox As TextBox = __BuildControl__control59()
            parser.AddParsedSubObject(valueBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        End Sub

        ''' <summary>
        ''' Value column of the parameter grid, centered in header and cells.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control55() As TemplateField
            Dim field As New TemplateField()
            field.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control56))
            field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control58), Nothing)
            field.ItemStyle.HorizontalAlign = HorizontalAlign.Center
            field.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
            Return field
        End Function

        ''' <summary>
        ''' Adds the columns in the order check, name, value, so cell indexes in each row are 0, 1
        ''' and 2. Reordering these calls shifts the indexes that any cell-based code depends on.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control44(ByVal __ctrl As DataControlFieldCollection)
            Dim checkField As TemplateField = __BuildControl__control45()
            __ctrl.Add(checkField)
            Dim nameField As TemplateField = __BuildControl__control50()
            __ctrl.Add(nameField)
            Dim valueField As TemplateField = __BuildControl__control55()
            __ctrl.Add(valueField)
        End Sub

        ''' <summary>
        ''' Builds the parameter grid and stores it in RegParametersTable. It has no DataSourceID,
        ''' so it shows rows only after page code sets DataSource and calls DataBind.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlRegParametersTable() As GridView
            Dim grid As New GridView()
            RegParametersTable = grid
            grid.TemplateControl = Me
            ' SkinID must be set before ApplyStyleSheetSkin, because that call picks the skin by
            ' the current SkinID. Setting it afterwards would apply the default skin instead of
            ' PropertiesTableSkin.
            grid.SkinID = "PropertiesTableSkin"
            grid.ApplyStyleSheetSkin(Me)
            grid.EmptyDataTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control42))
            grid.ID = "RegParametersTable"
            grid.CssClass = "table_TableClass"
            ' Columns are added after the skin is applied, so the column definitions here are
            ' added on top of whatever the skin sets up.
            __BuildControl__control44(grid.Columns)
            ' Removing before adding keeps RegParameterRowCreated subscribed just once to this
            ' grid's RowCreated. The handler runs for every row the grid creates, including
            ' header, empty-data and data rows.
            RemoveHandler grid.RowCreated, AddressOf RegParameterRowCreated
            AddHandler grid.RowCreated, AddressOf RegParameterRowCreated
            Return grid
        End Function

        ''' <summary>
        ''' Message for a duplicate parameter name, from the global resource SameParameterName. Its
        ''' text is set up front, and nothing here hides or shows it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlErrorSameParameterNameLabel() As Label
            Dim errorLabel As New Label()
            ErrorSameParameterNameLabel = errorLabel
            errorLabel.TemplateControl = Me
            errorLabel.ApplyStyleSheetSkin(Me)
            errorLabel.ID = "ErrorSameParameterNameLabel"
            errorLabel.CssClass = "properties_ErrorMessageClass"
            errorLabel.Text = Convert.ToString(GetGlobalResourceObject("GlobalResources", "SameParameterName"), CultureInfo.CurrentCulture)
            Return errorLabel
        End Function

        ''' <summary>
        ''' Prompt shown beside the new-parameter entry, from the local resource AddParameter. The
        ''' nowrap style keeps it on one line even in a narrow cell.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlRegParameterNamePromptLabel() As Label
            Dim promptLabel As New Label()
            RegParameterNamePromptLabel = promptLabel
            promptLabel.TemplateControl = Me
            promptLabel.ApplyStyleSheetSkin(Me)
            promptLabel.ID = "RegParameterNamePromptLabel"
            CType(promptLabel, IAttributeAccessor).SetAttribute("style", "color: #333333; font-size: 9pt; white-space: nowrap;")
            promptLabel.Text = Convert.ToString(GetLocalResourceObject("AddParameter"), CultureInfo.CurrentCulture)
            Return promptLabel
        End Function

        ''' <summary>
        ''' Delete button for selected parameters. It starts disabled, and nothing in this class
        ''' enables it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlRegParameterDeleteButton() As Button
            Dim dialogButton As New Button()
            RegParameterDeleteButton = dialogButton
            dialogButton.TemplateControl = Me
            dialogButton.ApplyStyleSheetSkin(Me)
            dialogButton.ID = "RegParameterDeleteButton"
            dialogButton.CssClass = "properties_DialogButtonClass"
            dialogButton.Enabled = False
            dialogButton.Text = Convert.ToString(GetLocalResourceObject("DeleteButton"), CultureInfo.CurrentCulture)
            ' Clicks go to RegParameterDeleteButtonClicked. A disabled button is not posted by the
            ' browser, so the handler can fire only after something enables it.
            RemoveHandler dialogButton.Click, AddressOf RegParameterDeleteButtonClicked
            AddHandler dialogButton.Click, AddressOf RegParameterDeleteButtonClicked
            Return dialogButton
        End Function

        ''' <summary>
        ''' Input for the name of a new parameter, read through RegParameterNameTextBox. It is sized
        ''' by inline style to fit the 1px-wide cell it sits in.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlRegParameterNameTextBox() As TextBox
            Dim nameBox As New TextBox()
            RegParameterNameTextBox = nameBox
            nameBox.TemplateControl = Me
            nameBox.ApplyStyleSheetSkin(Me)
            nameBox.ID = "RegParameterNameTextBox"
            CType(nameBox, IAttributeAccessor).SetAttribute("style", "width: 150px; font-size: 9pt; height: 17px;")
            Return nameBox
        End Function

        ''' <summary>
        ''' Add button for a new parameter. It uses the second dialog button class and, unlike the
        ''' delete button, starts enabled.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlRegParameterAddButton() As Button
            Dim dialogButton As New Button()
            RegParameterAddButton = dialogButton
            dialogButton.TemplateControl = Me
            dialogButton.ApplyStyleSheetSkin(Me)
            dialogButton.ID = "RegParameterAddButton"
            dialogButton.CssClass = "properties_DialogButtonClass2"
            dialogButton.Text = Convert.ToString(GetLocalResourceObject("AddButton"), CultureInfo.CurrentCulture)
            ' Clicks go to RegParameterAddButtonClicked. The remove-then-add pattern keeps that
            ' handler from being attached twice.
            RemoveHandler dialogButton.Click, AddressOf RegParameterAddButtonClicked
            AddHandler dialogButton.Click, AddressOf RegParameterAddButtonClicked
            Return dialogButton
        End Function

        ''' <summary>
        ''' Content template of the parameters tab. It stacks the grid inside a fixed 183px
        ''' scrolling div, the duplicate-name message, and a small table. That table has two rows:
        ''' the prompt plus the delete button, then the name box plus the add button.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control41(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' The fixed height with overflow: auto keeps a long parameter list from pushing the
            ' entry controls below it out of the tab.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<div style=""overflow: auto; height: 183px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim grid As GridView = __BuildControlRegParametersTable()
            parser.AddParsedSubObject(grid)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim errorLabel As Label = __BuildControlErrorSameParameterNameLabel()
            parser.AddParsedSubObject(errorLabel)
            ' Cells styled width: 1px shrink to their content, and the &nbsp; cells take the
            ' remaining width. This keeps the prompt and entry controls left-aligned and the
            ' delete button right-aligned.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<table cellpadding=""0"" cellspacing=""0"" style=""width: 100%; margin-top: 10px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colspan=""3"" style=""width: 1px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim promptLabel As Label = __BuildControlRegParameterNamePromptLabel()
            parser.AddParsedSubObject(promptLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>&nbsp;</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td style=""width: 1px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim deleteButton As Button = __BuildControlRegParameterDeleteButton()
            parser.AddParsedSubObject(deleteButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td style=""width: 1px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim nameBox As TextBox = __BuildControlRegParameterNameTextBox()
            parser.AddParsedSubObject(nameBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td style=""width: 1px;"">&nbsp;</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td style=""width: 1px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim addButton As Button = __BuildControlRegParameterAddButton()
            parser.AddParsedSubObject(addButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>&nbsp;</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>&nbsp;</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</table>" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
        End Sub

        ''' <summary>
        ''' Parameters tab panel, with header and content built on demand by
        ''' __BuildControl__control40 and __BuildControl__control41.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control39() As TabPanel
            Dim tab As New TabPanel()
            tab.ApplyStyleSheetSkin(Me)
            tab.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control40))
            tab.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control41))
            Return tab
        End Function

        ''' <summary>
        ''' Header label of the attachments tab. It gets no text here, and page code sets it through
        ''' AttachmentTabHeader.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlAttachmentTabHeader() As Label
            Dim headerLabel As New Label()
            AttachmentTabHeader = headerLabel
            headerLabel.TemplateControl = Me
            headerLabel.ApplyStyleSheetSkin(Me)
            headerLabel.ID = "AttachmentTabHeader"
            CType(headerLabel, IAttributeAccessor).SetAttribute("style", "color: #333333;")
            Return headerLabel
        End Function

        ''' <summary>
        ''' Header template body for the attachments tab.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control61(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim headerLabel As Label = __BuildControlAttachmentTabHeader()
            parser.AddParsedSubObject(headerLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab))
        End Sub

        ''' <summary>
        ''' Text for an attachment grid with no rows. It uses the same two-static, one-bound layout
        ''' as the parameter grid's empty text.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control64() As DataBoundLiteralControl
            Dim emptyText As New DataBoundLiteralControl(2, 1)
            emptyText.TemplateControl = Me
            emptyText.SetStaticString(0, vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            emptyText.SetStaticString(1, vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            AddHandler emptyText.DataBinding, AddressOf __DataBind__control64
            Return emptyText
        End Function

        ''' <summary>
        ''' Sets the bound slot to the local resource EmptyAttachmentsList when the attachment grid
        ''' binds with no data.
        ''' </summary>
        Public Sub __DataBind__control64(ByVal sender As Object, ByVal e As EventArgs)
            Dim emptyText As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As GridViewRow = CType(emptyText.BindingContainer, GridViewRow)
            emptyText.SetDataBoundString(0, Convert.ToString(GetLocalResourceObject("EmptyAttachmentsList"), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Empty-data template of the attachment grid.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control63(ByVal __ctrl As Control)
            Dim emptyText As DataBoundLiteralControl = __BuildControl__control64()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(emptyText)
        End Sub

        ''' <summary>
        ''' Select-all checkbox in the attachment check column header. No server-side handler is
        ''' attached here.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control68() As CheckBox
            Dim checkAllBox As New CheckBox()
            checkAllBox.TemplateControl = Me
            checkAllBox.ApplyStyleSheetSkin(Me)
            checkAllBox.ID = "checkAllAttachmentsBox"
            Return checkAllBox
        End Function

        ''' <summary>
        ''' Header template body for the attachment check column.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control67(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim checkAllBox As CheckBox = __BuildControl__control68()
            parser.AddParsedSubObject(checkAllBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        End Sub

        ''' <summary>
        ''' Per-row attachment selection box. Page code can find it with
        ''' FindControl("isAttachmentCheckedBox") on each row.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control70() As CheckBox
            Dim checkedBox As New CheckBox()
            checkedBox.TemplateControl = Me
            checkedBox.ApplyStyleSheetSkin(Me)
            checkedBox.ID = "isAttachmentCheckedBox"
            Return checkedBox
        End Function

        ''' <summary>
        ''' Item template body for the attachment check column.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control69(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim checkedBox As CheckBox = __BuildControl__control70()
            parser.AddParsedSubObject(checkedBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        End Sub

        ''' <summary>
        ''' Attachment check column. The header width is 20px, content is centered, and no two-way
        ''' binding is declared.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control66() As TemplateField
            Dim field As New TemplateField()
            field.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control67))
            field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control69), Nothing)
            field.ItemStyle.HorizontalAlign = HorizontalAlign.Center
            field.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
            field.HeaderStyle.Width = New Unit(20.0, UnitType.Pixel)
            Return field
        End Function

        ''' <summary>
        ''' Header caption for the attachment name column. It reads the same NameColumn global
        ''' resource as the parameter grid.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control73() As Label
            Dim headerLabel As New Label()
            headerLabel.TemplateControl = Me
            headerLabel.ApplyStyleSheetSkin(Me)
            headerLabel.CssClass = "table_HeaderClass"
            headerLabel.Text = Convert.ToString(GetGlobalResourceObject("GlobalResources", "NameColumn"), CultureInfo.CurrentCulture)
            Return headerLabel
        End Function

        ''' <summary>
        ''' Header template body for the attachment name column.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control72(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim headerLabel As Label = __BuildControl__control73()
            parser.AddParsedSubObject(headerLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        End Sub

        ''' <summary>
        ''' Clickable attachment name. It raises Command rather than Click, so the handler receives
        ''' the CommandArgument set during binding.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control75() As LinkButton
            Dim nameLink As New LinkButton()
            nameLink.TemplateControl = Me
            nameLink.ApplyStyleSheetSkin(Me)
            nameLink.ID = "attachmentName"
            CType(nameLink, IAttributeAccessor).SetAttribute("style", "font-size: 9pt;")
            AddHandler nameLink.DataBinding, AddressOf __DataBinding__control75
            ' Command goes to SaveAttachment. The remove-then-add pattern keeps one subscription,
            ' and each row's link carries its own argument.
            RemoveHandler nameLink.Command, AddressOf SaveAttachment
            AddHandler nameLink.Command, AddressOf SaveAttachment
            Return nameLink
        End Function

        ''' <summary>
        ''' Each data item is converted to a string as a whole, not read through a field, so the
        ''' data source's items are used directly as names. Text and CommandArgument get the same
        ''' string. For example, an item "scan.pdf" shows as "scan.pdf", and SaveAttachment then
        ''' receives "scan.pdf" as CommandEventArgs.CommandArgument.
        ''' </summary>
        Public Sub __DataBinding__control75(ByVal sender As Object, ByVal e As EventArgs)
            Dim nameLink As LinkButton = CType(sender, LinkButton)
            Dim container As IDataItemContainer = CType(nameLink.BindingContainer, IDataItemContainer)
            nameLink.Text = Convert.ToString(container.DataItem, CultureInfo.CurrentCulture)
            nameLink.CommandArgument = Convert.ToString(container.DataItem, CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Item template body for the attachment name column.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control74(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim nameLink As LinkButton = __BuildControl__control75()
            parser.AddParsedSubObject(nameLink)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        End Sub

        ''' <summary>
        ''' Name column of the attachment grid, centered in header and cells.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control71() As TemplateField
            Dim field As New TemplateField()
            field.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control72))
            field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control74), Nothing)
            field.ItemStyle.HorizontalAlign = HorizontalAlign.Center
            field.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
            Return field
        End Function

        ''' <summary>
        ''' Adds two columns, check and name, so the name is cell index 1 in each attachment row.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control65(ByVal __ctrl As DataControlFieldCollection)
            Dim checkField As TemplateField = __BuildControl__control66()
            __ctrl.Add(checkField)
            Dim nameField As TemplateField = __BuildControl__control71()
            __ctrl.Add(nameField)
        End Sub

        ''' <summary>
        ''' Builds the attachment grid and stores it in AttachmentTable. Unlike the parameter grid,
        ''' it binds itself through its DataSourceID.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlAttachmentTable() As GridView
            Dim grid As New GridView()
            AttachmentTable = grid
            grid.TemplateControl = Me
            ' As with the parameter grid, SkinID is set before ApplyStyleSheetSkin so that
            ' PropertiesTableSkin is the skin applied.
            grid.SkinID = "PropertiesTableSkin"
            grid.ApplyStyleSheetSkin(Me)
            grid.EmptyDataTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control63))
            grid.ID = "AttachmentTable"
            ' Must match the ID set on the ObjectDataSource in
            ' __BuildControlCurrentAttachmentDataSource. If the names differ, binding fails
            ' because the grid cannot find its data source.
            grid.DataSourceID = "CurrentAttachmentDataSource"
            grid.CssClass = "table_TableClass"
            __BuildControl__control65(grid.Columns)
            ' AttachmentRowCreated runs for every row the grid creates, including header and
            ' empty-data rows, subscribed once by the remove-then-add pattern.
            RemoveHandler grid.RowCreated, AddressOf AttachmentRowCreated
            AddHandler grid.RowCreated, AddressOf AttachmentRowCreated
            Return grid
        End Function

        ''' <summary>
        ''' Message for a duplicate attachment name, from the global resource SameAttachmentName.
        ''' Showing or hiding it is left to page code.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlErrorSameAttachmentNameLabel() As Label
            Dim errorLabel As New Label()
            ErrorSameAttachmentNameLabel = errorLabel
            errorLabel.TemplateControl = Me
            errorLabel.ApplyStyleSheetSkin(Me)
            errorLabel.ID = "ErrorSameAttachmentNameLabel"
            errorLabel.CssClass = "properties_ErrorMessageClass"
            errorLabel.Text = Convert.ToString(GetGlobalResourceObject("GlobalResources", "SameAttachmentName"), CultureInfo.CurrentCulture)
            Return errorLabel
        End Function

        ''' <summary>
        ''' Heading above the attachment entry controls, from the local resource AddAttachment. It
        ''' uses a larger 11pt font than the 9pt prompts and does not wrap.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlAttachmentAddLabel() As Label
            Dim addLabel As New Label()
            AttachmentAddLabel = addLabel
            addLabel.TemplateControl = Me
            addLabel.ApplyStyleSheetSkin(Me)
            addLabel.ID = "AttachmentAddLabel"
            CType(addLabel, IAttributeAccessor).SetAttribute("style", "color: #333333; font-size: 11pt; white-space: nowrap;")
            addLabel.Text = Convert.ToString(GetLocalResourceObject("AddAttachment"), CultureInfo.CurrentCulture)
            Return addLabel
        End Function

        ''' <summary>
        ''' Delete button for selected attachments. It starts disabled, and nothing in this class
        ''' enables it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlAttachmentDeleteButton() As Button
            Dim dialogButton As New Button()
            AttachmentDeleteButton = dialogButton
            dialogButton.TemplateControl = Me
            dialogButton.ApplyStyleSheetSkin(Me)
            dialogButton.ID = "AttachmentDeleteButton"
            dialogButton.CssClass = "properties_DialogButtonClass"
            dialogButton.Enabled = False
            dialogButton.Text = Convert.ToString(GetLocalResourceObject("DeleteButton"), CultureInfo.CurrentCulture)
            ' Clicks go to AttachmentDeleteButtonClicked, which can fire only once the button is
            ' enabled.
            RemoveHandler dialogButton.Click, AddressOf AttachmentDeleteButtonClicked
            AddHandler dialogButton.Click, AddressOf AttachmentDeleteButtonClicked
            Return dialogButton
        End Function

        ''' <summary>
        ''' Prompt before the attachment name box, from the local resource NamePrompt.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlAttachmentNamePromptLabel() As Label
            Dim promptLabel As New Label()
            AttachmentNamePromptLabel = promptLabel
            promptLabel.TemplateControl = Me
            promptLabel.ApplyStyleSheetSkin(Me)
            promptLabel.ID = "AttachmentNamePromptLabel"
            CType(promptLabel, IAttributeAccessor).SetAttribute("style", "color: #333333; font-size: 9pt;")
            promptLabel.Text = Convert.ToString(GetLocalResourceObject("NamePrompt"), CultureInfo.CurrentCulture)
            Return promptLabel
        End Function

        ''' <summary>
        ''' Input for the name to give an uploaded attachment, read through AttachmentNameTextBox.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlAttachmentNameTextBox() As TextBox
            Dim nameBox As New TextBox()
            AttachmentNameTextBox = nameBox
            nameBox.TemplateControl = Me
            nameBox.ApplyStyleSheetSkin(Me)
            nameBox.ID = "AttachmentNameTextBox"
            CType(nameBox, IAttributeAccessor).SetAttribute("style", "width: 140px; font-size: 9pt; height: 17px;")
            Return nameBox
        End Function

        ''' <summary>
        ''' Prompt before the file picker, from the local resource PathPrompt.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlAttachmentPathPromptLabel() As Label
            Dim promptLabel As New Label()
            AttachmentPathPromptLabel = promptLabel
            promptLabel.TemplateControl = Me
            promptLabel.ApplyStyleSheetSkin(Me)
            promptLabel.ID = "AttachmentPathPromptLabel"
            CType(promptLabel, IAttributeAccessor).SetAttribute("style", "color: #333333; font-size: 9pt;")
            promptLabel.Text = Convert.ToString(GetLocalResourceObject("PathPrompt"), CultureInfo.CurrentCulture)
            Return promptLabel
        End Function

        ''' <summary>
        ''' File picker for a new attachment, read through AttachmentUploader. The chosen file is
        ''' posted with the form when the upload button is clicked.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlAttachmentUploader() As FileUpload
            Dim uploader As New FileUpload()
            AttachmentUploader = uploader
            uploader.TemplateControl = Me
            uploader.ApplyStyleSheetSkin(Me)
            uploader.ID = "AttachmentUploader"
            CType(uploader, IAttributeAccessor).SetAttribute("style", "width: 230px; height: 23px; color: #333333;")
            Return uploader
        End Function

        ''' <summary>
        ''' Upload button. Its click goes to AttachmentUploadButtonClicked, which gets the posted
        ''' file through AttachmentUploader.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlAttachmentUploadButton() As Button
            Dim dialogButton As New Button()
            AttachmentUploadButton = dialogButton
            dialogButton.TemplateControl = Me
            dialogButton.ApplyStyleSheetSkin(Me)
            dialogButton.ID = "AttachmentUploadButton"
            dialogButton.CssClass = "properties_DialogButtonClass"
            dialogButton.Text = Convert.ToString(GetLocalResourceObject("UploadButton"), CultureInfo.CurrentCulture)
            RemoveHandler dialogButton.Click, AddressOf AttachmentUploadButtonClicked
            AddHandler dialogButton.Click, AddressOf AttachmentUploadButtonClicked
            Return dialogButton
        End Function

        ''' <summary>
        ''' Content template of the attachments tab. It stacks the grid in a fixed 183px scrolling
        ''' div, the duplicate-name message, and a table with four content rows: heading plus delete
        ''' button, name prompt plus name box, path prompt plus file picker, and the upload button.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control62(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<div style=""overflow: auto; height: 183px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim grid As GridView = __BuildControlAttachmentTable()
            parser.AddParsedSubObject(grid)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim errorLabel As Label = __BuildControlErrorSameAttachmentNameLabel()
            parser.AddParsedSubObject(errorLabel)
            ' Opens the entry table 10px below the grid and error message. Cells styled width: 1px
            ' shrink to their content, as in the parameters tab.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<table cellpadding=""0"" cellspacing=""0"" style=""width: 100%; margin-top: 10px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colspan=""3"" style=""width: 1px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim addLabel As Label = __BuildControlAttachmentAddLabel()
            parser.AddParsedSubObject(addLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>&nbsp;</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td style=""width: 1px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim deleteButton As Button = __BuildControlAttachmentDeleteButton()
            parser.AddParsedSubObject(deleteButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td style=""width: 1px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim namePromptLabel As Label = __BuildControlAttachmentNamePromptLabel()
            parser.AddParsedSubObject(namePromptLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td style=""width: 1px;"">&nbsp;</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td style=""width: 1px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim nameBox As TextBox = __BuildControlAttachmentNameTextBox()
            parser.AddParsedSubObject(nameBox)
            ' The spacer rows of height 5 separate the name, path and upload rows. The width:1px
            ' cells shrink to their content, and the remaining width goes to the &nbsp; cells.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>&nbsp;</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>&nbsp;</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr height=""5""><td></td></tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td style=""width: 1px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim pathPromptLabel As Label = __BuildControlAttachmentPathPromptLabel()
            parser.AddParsedSubObject(pathPromptLabel)
            ' Closes the path prompt cell and opens the picker cell, matching the layout of the
            ' name row so prompts and inputs line up in columns.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td style=""width: 1px;"">&nbsp;</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td style=""width: 1px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim uploader As FileUpload = __BuildControlAttachmentUploader()
            parser.AddParsedSubObject(uploader)
            ' Closes the path row, adds a spacer, and opens a colspan 3 cell so the upload button
            ' can sit under both the prompt and input columns.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>&nbsp;</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>&nbsp;</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr height=""5""><td></td></tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colspan=""3"" style=""width: 1px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim uploadButton As Button = __BuildControlAttachmentUploadButton()
            parser.AddParsedSubObject(uploadButton)
            ' Closes the upload row and the entry table opened at the start of this template.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</table>" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
        End Sub

        ''' <summary>
        ''' Attachments tab panel, with header and content built on demand by
        ''' __BuildControl__control61 and __BuildControl__control62.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control60() As TabPanel
            Dim tab As New TabPanel()
            tab.ApplyStyleSheetSkin(Me)
            tab.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control61))
            tab.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control62))
            Return tab
        End Function

        ''' <summary>
        ''' Builds the fixed 410 by 320 pixel tab container and adds the four panels. The add order
        ''' sets the tab indexes: 0 general, 1 processing, 2 parameters, 3 attachments. Any
        ''' ActiveTabIndex value refers to these positions.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As TabContainer
            Dim tabs As New TabContainer()
            tabs.ApplyStyleSheetSkin(Me)
            tabs.Width = New Unit(410.0, UnitType.Pixel)
            tabs.Height = New Unit(320.0, UnitType.Pixel)
            Dim parser As IParserAccessor = tabs
            ' Whitespace literals between panels only format the markup. The tab container builds
            ' its tabs from the TabPanel children.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
            Dim generalTab As TabPanel = __BuildControl__control9()
            parser.AddParsedSubObject(generalTab)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
            Dim processingTab As TabPanel = __BuildControl__control26()
            parser.AddParsedSubObject(processingTab)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
            Dim parametersTab As TabPanel = __BuildControl__control39()
            parser.AddParsedSubObject(parametersTab)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
            Dim attachmentsTab As TabPanel = __BuildControl__control60()
            parser.AddParsedSubObject(attachmentsTab)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab))
            Return tabs
        End Function

        ''' <summary>
        ''' OK button below the tabs. It sits directly in the form rather than in a template, so no
        ''' TemplateControl is set, and its click goes to OkButtonClicked.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlOkButton() As Button
            Dim dialogButton As New Button()
            OkButton = dialogButton
            dialogButton.ApplyStyleSheetSkin(Me)
            dialogButton.ID = "OkButton"
            dialogButton.CssClass = "properties_DialogButtonClass"
            dialogButton.Text = Convert.ToString(GetLocalResourceObject("OkButton"), CultureInfo.CurrentCulture)
            RemoveHandler dialogButton.Click, AddressOf OkButtonClicked
            AddHandler dialogButton.Click, AddressOf OkButtonClicked
            Return dialogButton
        End Function

        ''' <summary>
        ''' Cancel button below the tabs. Its click goes to CancelButtonClicked, attached once by
        ''' the remove-then-add pattern.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlCancelButton() As Button
            Dim dialogButton As New Button()
            CancelButton = dialogButton
            dialogButton.ApplyStyleSheetSkin(Me)
            dialogButton.ID = "CancelButton"
            dialogButton.CssClass = "properties_DialogButtonClass"
            dialogButton.Text = Convert.ToString(GetLocalResourceObject("CancelButton"), CultureInfo.CurrentCulture)
            RemoveHandler dialogButton.Click, AddressOf CancelButtonClicked
            AddHandler dialogButton.Click, AddressOf CancelButtonClicked
            Return dialogButton
        End Function

        ''' <summary>
        ''' Select parameter for the attachment query. It is named attachmentType, typed Int32, with
        ''' default "0", so the string is converted to the integer 0 before being passed.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control77() As Parameter
            Dim typeParameter As New Parameter()
            typeParameter.Name = "attachmentType"
            typeParameter.Type = TypeCode.Int32
            typeParameter.DefaultValue = "0"
            Return typeParameter
        End Function

        ''' <summary>
        ''' Adds the single attachmentType parameter to the data source's select parameters.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control76(ByVal __ctrl As ParameterCollection)
            Dim typeParameter As Parameter = __BuildControl__control77()
            __ctrl.Add(typeParameter)
        End Sub

        ''' <summary>
        ''' Object data source for the attachment grid. On select it creates the type named in
        ''' TypeName by reflection and calls GetAttachments with attachmentType = 0. If a parameter
        ''' name or type does not match a GetAttachments overload, selecting fails at run time.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlCurrentAttachmentDataSource() As ObjectDataSource
            Dim dataSource As New ObjectDataSource()
            CurrentAttachmentDataSource = dataSource
            dataSource.ID = "CurrentAttachmentDataSource"
            dataSource.TypeName = "Torlatix.WelleLia.WebStations.Verification.AttachmentListDataSource"
            dataSource.SelectMethod = "GetAttachments"
            ' When the grid sorts, the sort expression is passed to GetAttachments under the
            ' parameter name sortExpression, so the method must take a parameter with that name.
            dataSource.SortParameterName = "sortExpression"
            __BuildControl__control76(dataSource.SelectParameters)
            Return dataSource
        End Function

        ''' <summary>
        ''' Builds the form in render order: script manager, then the tabs, then the OK and Cancel
        ''' row, then the data source. The script manager comes first because the toolkit controls
        ''' after it depend on it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As HtmlForm
            Dim pageForm As New HtmlForm()
            ' Form-wide margin, font and text color, written as a raw style attribute.
            CType(pageForm, IAttributeAccessor).SetAttribute("style", "margin: 10px; font-family: Verdana; color: #333333;")
            Dim parser As IParserAccessor = pageForm
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab))
            Dim toolkitManager As ToolkitScriptManager = __BuildControl__control7()
            parser.AddParsedSubObject(toolkitManager)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<div>" & vbCrLf & vbTab & vbTab))
            Dim tabs As TabContainer = __BuildControl__control8()
            parser.AddParsedSubObject(tabs)
            ' The OK and Cancel cells have width 1 so they shrink to their buttons. The leading
            ' &nbsp; cell takes the rest of the width and pushes both buttons to the right.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "<table cellpadding=""0"" cellspacing=""0"" style=""width: 401px; margin-top: 5px;"">" & vbCrLf & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td>&nbsp;</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td width=""1"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim okControl As Button = __BuildControlOkButton()
            parser.AddParsedSubObject(okControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td width=""1"">&nbsp;</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td width=""1"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim cancelControl As Button = __BuildControlCancelButton()
            parser.AddParsedSubObject(cancelControl)
            ' Closes the button table and the wrapping div. The data source is added after this,
            ' since it renders no visible output and its position only has to be inside the form.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "</table>" & vbCrLf & vbTab & "</div>" & vbCrLf & vbTab))
            Dim dataSource As ObjectDataSource = __BuildControlCurrentAttachmentDataSource()
            parser.AddParsedSubObject(dataSource)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Return pageForm
        End Function

        ''' <summary>
        ''' Sets page-level options, then adds the doctype and html markup, the head, and the body
        ''' containing the form. The culture settings come first so that the InitializeCulture call
        ''' can apply them before any builder reads resources.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As documentpropertiespage_aspx)
            ' With "auto", the culture and UI culture come from the browser's Accept-Language
            ' header, which picks the resource files used for every caption built later.
            __ctrl.Culture = "auto"
            __ctrl.UICulture = "auto"
            ' Names the theme whose skins apply to this page, including the PropertiesTableSkin
            ' used by both grids.
            __ctrl.Theme = "DefaultTheme"
            ' Restores the browser's scroll position after a postback, so clicking a grid link or
            ' button does not jump the dialog back to the top.
            __ctrl.MaintainScrollPositionOnPostBack = True
            ' Applies the culture settings to the current thread. It must run before
            ' __BuildControl__control2 and the other builders call GetLocalResourceObject or
            ' GetGlobalResourceObject.
            Me.InitializeCulture()
            Dim parser As IParserAccessor = __ctrl
            ' Writes the XHTML 1.0 Transitional doctype and the opening html tag, which puts
            ' browsers into standards mode for the table layout.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" & vbCrLf & vbTab & """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            Dim pageHead As HtmlHead = __BuildControl__control2()
            parser.AddParsedSubObject(pageHead)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf))
            Dim pageForm As HtmlForm = __BuildControl__control6()
            parser.AddParsedSubObject(pageForm)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>"))
        End Sub

        ''' <summary>
        ''' Called by the page framework before Init. The base call runs first, then the string
        ''' resource pointer is set, then the tree is built, then file dependencies are added. All
        ''' named fields are therefore set before any page event handler runs.
        ''' </summary>
        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' Hands the shared string resource, which is Nothing here, to the base page with
            ' offset 0.
            MyBase.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            ' Uses the list the constructor prepared once, so each request registers the .aspx
            ' dependency without building the list again.
            MyBase.AddWrappedFileDependencies(__fileDependencies)
        End Sub

        ''' <summary>
        ''' Returns a fixed integer that identifies this page type to the page framework. Changing
        ''' it changes that identity for everything that compares it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 1943478857
        End Function

        ''' <summary>
        ''' Entry point for each request handled by this page. It passes straight to the base
        ''' Page.ProcessRequest, which runs the full page lifecycle, including FrameworkInitialize.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
