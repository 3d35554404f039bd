' Drives a web page where an operator creates a batch on the application server, uploads image
' files into it as documents, edits its name, priority, description and registration parameters,
' and then sends it on for processing or deletes it. The batch in progress and its documents are
' kept in a per-project server setting string, "WebFOCreatingBatchDescs". Its first '*'-separated
' element is the current batch id, and each later element is a 'batchId|docId?name|...' entry.
' Page_Load parses that string on every request, and the create, upload, delete and reset paths
' rewrite it. Each request opens a server session, and opens the current batch if there is one;
' Page_Unload closes both. Between postbacks, the batch type's name-to-required map and the unused
' parameter definitions live in ViewState, while the parameter grid carries the edited names and
' values.
Imports System
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Imports System.Collections.Generic

Imports System.Web.SessionState

Imports System.Threading
Imports System.Configuration
Imports System.Globalization

Imports Torlatix.WelleLia.WebStations.Verification
Imports Resources
Imports System.IO

Partial Public Class ScanningWithoutPlugin
    Inherits System.Web.UI.Page
    Implements IRequiresSessionState

#Region "constant fields and properties"
    Public Const ApplicationServerAttribute As String = "applicationServer"
    Public Const ProjectIdAttribute As String = "projectId"
    Public Const AuthTagAttribute As String = "authTag"
#End Region

#Region "nonconstant fields"
    ''' <summary>
    ''' Id of the batch being built, taken from element 0 of the setting string. 0 means no batch is
    ''' in progress, and the batch handlers then redirect back to this page instead of acting.
    ''' </summary>
    Private curBatchId As Integer
    ''' <summary>
    ''' True only while this request holds the batch opened in Page_Load. Send, Delete and
    ''' Page_Unload check it so that CloseBatch is called at most once per request.
    ''' </summary>
    Private isBatchOpened As Boolean
    ''' <summary>
    ''' Raw setting string as loaded in Page_Load. Each handler that changes it splits, edits and
    ''' re-joins it, then writes it back with SetSettingValue; an edit that is not written back is
    ''' lost on the next request.
    ''' </summary>
    Private creatingBatches As String = ""
    ''' <summary>
    ''' Documents of the current batch, rebuilt from the setting string on each request and pruned
    ''' against the server's document list. Its order is the row order of ImageTable.
    ''' </summary>
    Private imageDefinitions As New List(Of ImageDefinition)
    ''' <summary>
    ''' Shared ordering for parameter names. addDefinition's sorted insert assumes that the
    ''' availability list was sorted with this same comparer.
    ''' </summary>
    Private comparer As New NaturalSortComparer
#End Region

#Region "page events"
    Protected Overrides Sub InitializeCulture()
        Dim langName As String = UserProfile.CurrentUserLanguage
        ' The UI culture takes the stored language name as is. The formatting culture is built
        ' with CreateSpecificCulture, so the Chinese neutral name is first mapped to zh-CN.
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(langName)

        If langName = "zh-Hans" Then
            langName = "zh-CN"
        End If

        Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture(langName)
        MyBase.InitializeCulture()
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The page shows live batch state, so the browser must not reuse a cached copy.
        Response.Cache.SetCacheability(HttpCacheability.NoCache)

        AddHandler Page.Error, AddressOf Tools.Page_Error
        ' Client script reads the body's onload handler and the idle timeout attribute. The
        ' timeout defaults to "0" when the app setting is absent.
        mainBody.Attributes("onload") = "curPageLoaded()"
        mainBody.Attributes("userIdleTimeout") = If(ConfigurationManager.AppSettings("UserIdleTimeout"), "0")

        ' Three gates send the user to the switch-user page: no valid user id, customization
        ' enabled with no stations for the profile, or a failed token check.
        If Not WebServiceWrapper.CheckUserId Then
            Response.Redirect(NonLocalizedResources.SwitchUserPagePath)
        End If

        If String.Equals(ConfigurationManager.AppSettings("EnableCustomization"), Boolean.TrueString, StringComparison.OrdinalIgnoreCase) Then
            If String.IsNullOrEmpty(UserProfile.StationsAvailable) Then
                Response.Redirect(NonLocalizedResources.SwitchUserPagePath)
            End If
        End If

        If Not Tools.CheckToken(Request, True) Then
            Response.Redirect(NonLocalizedResources.SwitchUserPagePath)
        End If

        ' A fresh user token is generated on every request, after the incoming one has passed the
        ' check above.
        UserProfile.UserToken = Tools.GenerateUniqueUserToken()
        ' The session opened here, and the batch opened below, are released in Page_Unload.
        WebServiceWrapper.OpenSession()
        creatingBatches = WebServiceWrapper.GetSettingValue(UserProfile.CurrentProjectId, "WebFOCreatingBatchDescs")
        Dim batchLost As Boolean = False
        ' An empty setting splits into a single empty element, which gives id 0 below. Example:
        ' "57*57|101?a.tif|102?b.png" gives curBatchId 57 and the entry "57|101?a.tif|102?b.png".
        Dim creatingBatchIds As String() = creatingBatches.Split("*"c)
        curBatchId = If(creatingBatchIds(0).Length = 0, 0, Integer.Parse(creatingBatchIds(0)))
        Dim batch As ApplicationServerApi.DetailedBatch = If(curBatchId = 0, Nothing, WebServiceWrapper.GetDetailedBatch(curBatchId))

        ' A returned batch whose id differs from the stored one means the stored batch is no
        ' longer available. On a first load the setting is reset on the server; on a postback only
        ' the local id is cleared. batchLost decides below whether the lost-batch message stays
        ' visible.
        If curBatchId <> 0 AndAlso batch.Id <> curBatchId Then
            If Not IsPostBack Then
                resetCurBatch()
            Else
                curBatchId = 0
            End If
            batchLost = True
        End If

        imageDefinitions.Clear()

        If curBatchId <> 0 Then
            ' The batch stays open for the rest of the request, and isBatchOpened tells later
            ' steps whether CloseBatch is still due.
            isBatchOpened = WebServiceWrapper.OpenBatch(curBatchId)

            ' The first entry whose text starts with the current id supplies the documents, and
            ' its first '|' piece, the batch id itself, is skipped. A piece without '?' yields id
            ' 0 and is dropped, so "57|101?a.tif|x" loads only document 101, named a.tif.
            For i As Integer = 1 To creatingBatchIds.Length - 1
                If creatingBatchIds(i).StartsWith(creatingBatchIds(0)) Then
                    Dim docIds As String() = creatingBatchIds(i).Split("|"c)

                    For ind As Integer = 1 To docIds.Length - 1
                        Dim docIdAndName As String() = docIds(ind).Split("?"c)
                        Dim id As Integer = If(docIdAndName.Length > 1, Integer.Parse(docIdAndName(0)), 0)

                        If id > 0 Then
                            imageDefinitions.Add(New ImageDefinition(docIdAndName(If(docIdAndName.Length > 1, 1, 0)), id))
                        End If
                    Next

                    Exit For
                End If
            Next
        End If

        ' Controls are filled only on a first load. On postbacks the grids and labels come back
        ' from ViewState, and the handlers rebind only what they change.
        If Not Page.IsPostBack Then
            ' Records that the operator is on this page rather than the plugin-based one;
            ' switchPluginButton_Click sets it back to "Default".
            UserProfile.CurrentUserPlugins = "WithoutScanning"

            OperatorNameLabel.Text = UserProfile.UserFullName
            ProjectLabel.Text = UserProfile.CurrentProjectName

            SelectProjectLink.NavigateUrl = Tools.AddTokenToUrl(NonLocalizedResources.SelectProjectPagePath)

            ' When the configuration fixes this mode, the switch to the plugin page is hidden.
            If String.Equals(ConfigurationManager.AppSettings("PluginMode"), "WithoutScanning", StringComparison.OrdinalIgnoreCase) Then
                pluginDiv.Visible = False
            End If

            ' With no batch in progress, the create panel lists the project's batch types, sorted
            ' by sortBatchTypes. The type remembered in the profile is preselected.
            If curBatchId = 0 Then
                batchDiv.Visible = False

                If Not batchLost Then
                    batchLostError.Visible = False
                End If

                Dim batchTypeNames As List(Of ApplicationServerApi.BatchType) = WebServiceWrapper.GetAvailableBatchTypes(UserProfile.CurrentProjectId)
                batchTypeNames.Sort(AddressOf sortBatchTypes)

                batchTypeList.Items.Clear()

                For i As Integer = 0 To batchTypeNames.Count - 1
                    Dim list_item As New ListItem(batchTypeNames(i).Name, batchTypeNames(i).Id.ToString)
                    batchTypeList.Items.Add(list_item)

                    If batchTypeNames(i).Name = UserProfile.ScanningBatchType Then
                        ' Items.Count - 1 is the index of the item just added.
                        batchTypeList.SelectedIndex = batchTypeList.Items.Count - 1
                    End If
                Next

                ' If the remembered type is not offered, the first type in sorted order is
                ' selected. With no types at all, nothing is selected.
                If batchTypeList.SelectedIndex < 0 AndAlso batchTypeNames.Count > 0 Then
                    batchTypeList.SelectedIndex = 0
                End If
            Else
                createDiv.Visible = False

                ' A BatchTypeId of 0 or less has no type record, and the label shows the default
                ' type name instead.
                Dim batchType As ApplicationServerApi.BatchType = If(batch.BatchTypeId > 0, WebServiceWrapper.GetBatchType(batch.BatchTypeId), Nothing)

                BatchNameTextBox.Text = batch.Name
                BatchPriorityList.SelectedValue = batch.Priority.ToString

                BatchTypeLabel.Text = If(batchType IsNot Nothing, batchType.Name, GlobalResources.DefaultBatchType)
                ' CreationDate is a Windows file time, shown in the culture set in
                ' InitializeCulture.
                BatchCreatedLabel.Text = DateTime.FromFileTime(batch.CreationDate).ToString
                BatchIdLabel.Text = batch.Id.ToString
                BatchDescriptionTextBox.Text = batch.Description

                ' Drops documents deleted on the server since the setting was last written, before
                ' the grid and the send button use the list.
                removeAbsentDocuments(Nothing)
                SendButton.Enabled = imageDefinitions.Count > 0
                ImageTable.DataSource = imageDefinitions
                ImageTable.DataBind()
                setImagesHeader()

                Dim batchTypeParameterNameRequiredMap As New Dictionary(Of String, Boolean)
                Dim availableParameterDefinitions As New List(Of ParameterDefinition)
                Dim registrationParameters As New List(Of RegistrationParameter)

                ' The required map covers every property the batch type defines. The available
                ' list starts as all of these, sorted with the shared comparer, and loses each one
                ' the batch already has. It ends up holding only definitions the operator has not
                ' yet added.
                If batchType IsNot Nothing AndAlso batchType.PropertyDefs IsNot Nothing Then
                    Dim definitions As New List(Of ParameterDefinition)

                    For Each definition As ApplicationServerApi.RegistrationPropertyDef In batchType.PropertyDefs
                        batchTypeParameterNameRequiredMap.Item(definition.Name) = definition.IsRequired
                        definitions.Add(New ParameterDefinition(definition.Name, definition.IsRequired))
                    Next

                    definitions.Sort(AddressOf sortParameterDefinitions)
                    availableParameterDefinitions = New List(Of ParameterDefinition)(definitions)
                End If

                If batch.Properties IsNot Nothing Then
                    For Each regParam As ApplicationServerApi.RegistrationProperty In batch.Properties
                        Dim required As Boolean

                        ' Properties the batch type does not define are free-form and never
                        ' required.
                        If batchTypeParameterNameRequiredMap.TryGetValue(regParam.Name, required) Then
                            deleteDefinition(regParam.Name, availableParameterDefinitions)
                        Else
                            required = False
                        End If

                        registrationParameters.Add(New RegistrationParameter(regParam.Name, regParam.Value, required))
                    Next

                    ' Sorting with the same comparer as the definitions keeps both lists in one
                    ' order.
                    registrationParameters.Sort(AddressOf sortRegistrationParameters)
                End If

                RegParametersTable.DataSource = registrationParameters
                RegParametersTable.DataBind()
                setRegParamHeader(registrationParameters.Count)

                AvailibleDefinitionsList.DataSource = availableParameterDefinitions
                AvailibleDefinitionsList.DataBind()
                AvailibleDefinitionsList.Visible = False
                AvailibleDefinitionAddButton.Visible = False

                ' Later postback handlers need both values and cannot rebuild them without
                ' fetching the batch type again. The map is not changed after this point; the add
                ' and delete handlers rewrite the definitions list.
                ViewState("requiredmap") = batchTypeParameterNameRequiredMap
                ViewState("definitions") = availableParameterDefinitions
            End If
        End If

        ErrorLoadingImageLabel.Visible = False
        EmptyRequiredParameterLabel.Visible = False

        ' With customization on, a ScanningWithoutPlugin.js file in the application's base
        ' directory is added as a script at the end of the body on every request.
        If String.Equals(ConfigurationManager.AppSettings("EnableCustomization"), Boolean.TrueString, StringComparison.OrdinalIgnoreCase) Then
            Dim customPluginDir As New System.IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)

            If customPluginDir.GetFiles("ScanningWithoutPlugin.js").Length > 0 Then
                Dim js As New HtmlGenericControl("script")
                js.Attributes.Add("type", "text/javascript")
                js.Attributes.Add("src", "ScanningWithoutPlugin.js")

                mainBody.Controls.Add(js)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Releases what Page_Load acquired: the batch, unless Send or Delete already closed it, and
    ''' then the session.
    ''' </summary>
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs)
        If isBatchOpened Then
            WebServiceWrapper.CloseBatch(curBatchId)
            isBatchOpened = False
        End If

        curBatchId = 0
        WebServiceWrapper.CloseSession()
    End Sub
#End Region

#Region "events of controls"
    ''' <summary>
    ''' Keeps imageDefinitions, and the given id list when one is passed, to documents the server
    ''' still lists for the current batch. Passing Nothing prunes only imageDefinitions. An empty
    ''' list, no batch or no images returns before any server call. Example: with server documents
    ''' 101 and 103 and a list of 101 and 102, the list keeps only 101.
    ''' </summary>
    Private Sub removeAbsentDocuments(ByVal curDocIds As List(Of Integer))
        If curBatchId = 0 OrElse imageDefinitions.Count = 0 OrElse (curDocIds IsNot Nothing AndAlso curDocIds.Count = 0) Then
            Return
        End If

        Dim batchDocIds As New List(Of Integer)
        Dim batchDocs As ApplicationServerApi.Document() = WebServiceWrapper.GetBatchDocuments(curBatchId)

        If batchDocs IsNot Nothing Then
            For Each doc As ApplicationServerApi.Document In batchDocs
                batchDocIds.Add(doc.Id)
            Next
        End If

        ' Walks backwards so that RemoveAt does not shift entries not yet checked.
        For i As Integer = imageDefinitions.Count - 1 To 0 Step -1
            If Not batchDocIds.Contains(imageDefinitions(i).DocID) Then
                imageDefinitions.RemoveAt(i)
            End If
        Next

        If curDocIds IsNot Nothing Then
            For i As Integer = curDocIds.Count - 1 To 0 Step -1
                If Not batchDocIds.Contains(curDocIds.Item(i)) Then
                    curDocIds.RemoveAt(i)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Orders batch types with id 0 ahead of all others and sorts the rest by name with
    ''' culture-sensitive String.Compare. Equal ids compare as equal.
    ''' </summary>
    Private Function sortBatchTypes(ByVal x As ApplicationServerApi.BatchType, ByVal y As ApplicationServerApi.BatchType) As Integer
        If x.Id = y.Id Then
            Return 0
        End If

        If x.Id = 0 Then
            Return -1
        End If

        If y.Id = 0 Then
            Return 1
        End If

        Return String.Compare(x.Name, y.Name)
    End Function

    Private Function sortParameterDefinitions(ByVal x As ParameterDefinition, ByVal y As ParameterDefinition) As Integer
        Return comparer.Compare(x.Name, y.Name)
    End Function

    Private Function sortRegistrationParameters(ByVal x As RegistrationParameter, ByVal y As RegistrationParameter) As Integer
        Return comparer.Compare(x.Name, y.Name)
    End Function

    Protected Sub toBatchList_Click(ByVal sender As Object, ByVal e As EventArgs)
        Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.GetTaskPagePath))
    End Sub

    ''' <summary>
    ''' Switches the profile back to the plugin-based scanning page.
    ''' </summary>
    Protected Sub switchPluginButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        UserProfile.CurrentUserPlugins = "Default"
        Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.ScanningPath))
    End Sub

    Protected Sub batchTypeList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Remembers the chosen type by name; Page_Load matches that name to preselect it on later
        ' first loads.
        UserProfile.ScanningBatchType = batchTypeList.SelectedItem.Text
    End Sub

    ''' <summary>
    ''' Creates a batch of the selected type and records it as current. Element 0 becomes the new
    ''' id, and a new entry holding just that id is appended, ready for document pieces. Example: an
    ''' empty setting becomes "40*40". The redirect reloads the page as a first load, so Page_Load
    ''' fills the batch panel and ViewState.
    ''' </summary>
    Protected Sub CreateButtonClicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim newBatchId As Integer = WebServiceWrapper.CreateBatch(Integer.Parse(batchTypeList.SelectedItem.Value))
        Dim creatingBatchIds As New List(Of String)(creatingBatches.Split("*"c))
        creatingBatchIds(0) = newBatchId.ToString
        creatingBatchIds.Add(newBatchId.ToString)
        creatingBatches = String.Join("*", creatingBatchIds.ToArray)
        WebServiceWrapper.SetSettingValue(UserProfile.CurrentProjectId, "WebFOCreatingBatchDescs", creatingBatches)
        Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.ScanningWithoutPluginPath))
    End Sub

    ''' <summary>
    ''' Saves the edits first, so they reach the server even if the checks below stop the send. The
    ''' send is refused while a required parameter in the grid is blank after trimming, or while a
    ''' required definition is still unused; the first such name is reported. Otherwise the batch is
    ''' closed, handed to ProcessBatch and AddBatchStage, cleared from the setting, and the user
    ''' goes to the task list.
    ''' </summary>
    Protected Sub SendButtonClicked(ByVal sender As Object, ByVal e As EventArgs)
        If curBatchId <> 0 Then
            saveUserChanges()

            Dim batchTypeParameterNameRequiredMap As Dictionary(Of String, Boolean) = getParameterMapFromViewState()

            For Each regParamsPanelRow As GridViewRow In RegParametersTable.Rows
                Dim paramName As String = String.Empty
                Dim nameLabel As Label = TryCast(regParamsPanelRow.FindControl("RegParamNameLabel"), Label)

                If nameLabel IsNot Nothing Then
                    paramName = nameLabel.Text
                End If

                Dim required As Boolean = False
                Dim paramValue As String = String.Empty
                Dim valueTextBox As TextBox = TryCast(regParamsPanelRow.FindControl("regParameterValue"), TextBox)

                If valueTextBox IsNot Nothing Then
                    If valueTextBox.Text.Trim.Length = 0 Then
                        If batchTypeParameterNameRequiredMap.TryGetValue(paramName, required) Then
                            If required Then
                                EmptyRequiredParameterLabel.Visible = True
                                EmptyRequiredParameterLabel.Text = String.Format(GlobalResources.EmptyRequiredParameter, paramName)
                                valueTextBox.Focus()
                                ' Rebinds the grid from its current rows, so typed values stay and
                                ' RegParameterRowCreated applies the required flags again.
                                RegParametersTable.DataSource = getRegistrationParameters(batchTypeParameterNameRequiredMap)
                                RegParametersTable.DataBind()
                                Return
                            End If
                        End If
                    End If
                End If
            Next

            Dim availableParameterDefinitions As List(Of ParameterDefinition) = getAvailableDefinitionsFromViewState()

            ' Required definitions the operator never added also block sending. The first one is
            ' selected in the drop-down and the add button gets focus.
            For Each definition As ParameterDefinition In availableParameterDefinitions
                If definition.IsRequired Then
                    AvailibleDefinitionsList.SelectedValue = definition.Name
                    AvailibleDefinitionAddButton.Focus()
                    EmptyRequiredParameterLabel.Visible = True
                    EmptyRequiredParameterLabel.Text = String.Format(GlobalResources.EmptyRequiredParameter, definition.Name)
                    Return
                End If
            Next

            ' The batch is closed before processing, and isBatchOpened is cleared so that
            ' Page_Unload does not close it a second time.
            If isBatchOpened Then
                WebServiceWrapper.CloseBatch(curBatchId)
                isBatchOpened = False
            End If

            WebServiceWrapper.ProcessBatch(curBatchId)
            WebServiceWrapper.AddBatchStage(curBatchId, 0)

            ' After sending, the batch is no longer in progress, so its entry is removed and
            ' element 0 set to 0 before leaving the page.
            resetCurBatch()
            Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.GetTaskPagePath))
        Else
            Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.ScanningWithoutPluginPath))
        End If
    End Sub

    ''' <summary>
    ''' Saves name, description, priority and parameters without sending, then rebinds the parameter
    ''' grid from its own rows.
    ''' </summary>
    Protected Sub ApplyButtonClicked(ByVal sender As Object, ByVal e As EventArgs)
        If curBatchId <> 0 Then
            saveUserChanges()

            Dim batchTypeParameterNameRequiredMap As Dictionary(Of String, Boolean) = getParameterMapFromViewState()
            RegParametersTable.DataSource = getRegistrationParameters(batchTypeParameterNameRequiredMap)
            RegParametersTable.DataBind()
        Else
            Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.ScanningWithoutPluginPath))
        End If
    End Sub

    ''' <summary>
    ''' Closes the open batch before deleting it on the server, then clears it from the setting. The
    ''' redirect shows the create panel again.
    ''' </summary>
    Protected Sub DeleteButtonClicked(ByVal sender As Object, ByVal e As EventArgs)
        If curBatchId <> 0 Then
            If isBatchOpened Then
                WebServiceWrapper.CloseBatch(curBatchId)
                isBatchOpened = False
            End If

            WebServiceWrapper.DeleteBatch(curBatchId)
            resetCurBatch()
        End If

        Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.ScanningWithoutPluginPath))
    End Sub

    ''' <summary>
    ''' Forgets the current batch: removes the first entry starting with element 0, sets element 0
    ''' to "0", writes the setting back and clears curBatchId. Example: "57*57|101?a.tif*60" becomes
    ''' "0*60".
    ''' </summary>
    Private Sub resetCurBatch()
        Dim creatingBatchIds As New List(Of String)(creatingBatches.Split("*"c))

        For i As Integer = 1 To creatingBatchIds.Count - 1
            If creatingBatchIds(i).StartsWith(creatingBatchIds(0)) Then
                creatingBatchIds.RemoveAt(i)
                Exit For
            End If
        Next

        creatingBatchIds(0) = "0"
        creatingBatches = String.Join("*", creatingBatchIds.ToArray)
        WebServiceWrapper.SetSettingValue(UserProfile.CurrentProjectId, "WebFOCreatingBatchDescs", creatingBatches)
        curBatchId = 0
    End Sub

    ''' <summary>
    ''' Reads the batch fresh from the server and overwrites only name, description, priority and
    ''' the whole property set with what the form holds. Properties removed from the grid are
    ''' therefore dropped on the server. Integer.Parse relies on the priority list holding numeric
    ''' values.
    ''' </summary>
    Private Sub saveUserChanges()
        Dim scanedBatch As ApplicationServerApi.Batch = WebServiceWrapper.GetBatch(curBatchId)

        scanedBatch.Name = BatchNameTextBox.Text
        scanedBatch.Description = BatchDescriptionTextBox.Text
        scanedBatch.Priority = Integer.Parse(BatchPriorityList.SelectedValue)

        Dim properties As ApplicationServerApi.RegistrationProperty() = getRegistrationProperties()

        scanedBatch.Properties = properties
        scanedBatch.PropertiesCount = properties.Length
        WebServiceWrapper.UpdateBatch(scanedBatch)
    End Sub

    ''' <summary>
    ''' Returns the map stored by Page_Load. It is Nothing if the first load never filled the batch
    ''' panel.
    ''' </summary>
    Private Function getParameterMapFromViewState() As Dictionary(Of String, Boolean)
        Return DirectCast(ViewState.Item("requiredmap"), Dictionary(Of String, Boolean))
    End Function

    Private Function getAvailableDefinitionsFromViewState() As List(Of ParameterDefinition)
        Return DirectCast(ViewState.Item("definitions"), List(Of ParameterDefinition))
    End Function

    ''' <summary>
    ''' Data rows bound to a required parameter get the required style, and their delete check box
    ''' is hidden so the row cannot be marked for deletion. In the header row, a sort arrow is added
    ''' to the column whose sort expression matches the grid's current one, ignoring case.
    ''' </summary>
    Protected Sub RegParameterRowCreated(ByVal sender As Object, ByVal e As GridViewRowEventArgs)
        If e.Row.RowType = DataControlRowType.DataRow Then
            Dim registrationParameter As RegistrationParameter = TryCast(e.Row.DataItem, RegistrationParameter)

            If registrationParameter IsNot Nothing AndAlso registrationParameter.IsRequired Then
                Dim regParamNameLabel As Label = TryCast(e.Row.FindControl("RegParamNameLabel"), Label)

                If regParamNameLabel IsNot Nothing Then
                    regParamNameLabel.CssClass = "table_ContentClass table_RequiredRegParamClass"
                End If

                Dim isParameterCheckedBox As CheckBox = TryCast(e.Row.FindControl("isParameterCheckedBox"), CheckBox)

                If isParameterCheckedBox IsNot Nothing Then
                    isParameterCheckedBox.Visible = False
                End If
            End If
        End If

        If e.Row.RowType <> DataControlRowType.Header Then
            Return
        End If

        Dim table As GridView = DirectCast(sender, GridView)

        If String.IsNullOrEmpty(table.SortExpression) Then
            Return
        End If

        For i As Integer = 0 To table.Columns.Count - 1
            Dim field As DataControlField = table.Columns.Item(i)

            If String.Equals(field.SortExpression, table.SortExpression, StringComparison.OrdinalIgnoreCase) Then
                addSortTriangleToColumn(i, e.Row, (table.SortDirection = SortDirection.Ascending))
                Return
            End If
        Next
    End Sub

    Protected Sub NewRegParameterAddButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The free-typed name is trimmed here and again in canAddParameter.
        addNewParameter(RegParameterNameTextBox.Text.Trim)
    End Sub

    Protected Sub AvailibleDefinitionAddButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Adds the name picked from the batch type's unused definitions.
        addNewParameter(AvailibleDefinitionsList.SelectedItem.Text.Trim)
    End Sub

    ''' <summary>
    ''' Removes each checked row from a list rebuilt from the grid. A removed name that the batch
    ''' type defines goes back into the available definitions in sorted position, so it can be added
    ''' again and still counts as required at send time. Changes reach the server only through Apply
    ''' or Send.
    ''' </summary>
    Protected Sub RegParameterDeleteButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim batchTypeParameterNameRequiredMap As Dictionary(Of String, Boolean) = getParameterMapFromViewState()
        Dim availableParameterDefinitions As List(Of ParameterDefinition) = getAvailableDefinitionsFromViewState()
        Dim registrationParameters As List(Of RegistrationParameter) = getRegistrationParameters(batchTypeParameterNameRequiredMap)

        For Each regParamsPanelRow As GridViewRow In RegParametersTable.Rows
            Dim isParameterCheckedBox As CheckBox = TryCast(regParamsPanelRow.FindControl("isParameterCheckedBox"), CheckBox)

            If isParameterCheckedBox IsNot Nothing AndAlso isParameterCheckedBox.Checked Then
                Dim paramName As String = String.Empty
                Dim regParamNameLabel As Label = TryCast(regParamsPanelRow.FindControl("RegParamNameLabel"), Label)

                If regParamNameLabel IsNot Nothing Then
                    paramName = regParamNameLabel.Text
                End If

                For Each regParameter As RegistrationParameter In registrationParameters
                    If regParameter.Name = paramName Then
                        Dim required As Boolean

                        If batchTypeParameterNameRequiredMap.TryGetValue(regParameter.Name, required) Then
                            addDefinition(New ParameterDefinition(regParameter.Name, required), availableParameterDefinitions)
                        End If

                        ' Removing inside the For Each is followed at once by Exit For, so the
                        ' enumerator never advances after the list changes.
                        registrationParameters.Remove(regParameter)
                        Exit For
                    End If
                Next
            End If
        Next

        RegParametersTable.DataSource = registrationParameters
        RegParametersTable.DataBind()
        setRegParamHeader(registrationParameters.Count)

        AvailibleDefinitionsList.DataSource = availableParameterDefinitions
        AvailibleDefinitionsList.DataBind()
        AvailibleDefinitionsList.Visible = False
        AvailibleDefinitionAddButton.Visible = False
        ViewState("definitions") = availableParameterDefinitions
    End Sub

    ''' <summary>
    ''' Builds the parameter list from the grid rows rather than from stored data, so values typed
    ''' since the last bind are kept. Names missing from the map are not required, and a row without
    ''' a name label gives an empty name.
    ''' </summary>
    Private Function getRegistrationParameters(ByVal batchTypeParameterNameRequiredMap As Dictionary(Of String, Boolean)) As List(Of RegistrationParameter)
        Dim registrationParameters As New List(Of RegistrationParameter)

        For Each regParamsPanelRow As GridViewRow In RegParametersTable.Rows
            Dim paramName As String = String.Empty
            Dim nameLabel As Label = TryCast(regParamsPanelRow.FindControl("RegParamNameLabel"), Label)

            If nameLabel IsNot Nothing Then
                paramName = nameLabel.Text
            End If

            Dim paramValue As String = String.Empty
            Dim valueTextBox As TextBox = TryCast(regParamsPanelRow.FindControl("regParameterValue"), TextBox)

            If valueTextBox IsNot Nothing Then
                paramValue = valueTextBox.Text
            End If

            Dim required As Boolean

            If Not batchTypeParameterNameRequiredMap.TryGetValue(paramName, required) Then
                required = False
            End If

            registrationParameters.Add(New RegistrationParameter(paramName, paramValue, required))
        Next

        Return registrationParameters
    End Function

    ''' <summary>
    ''' Appends an up or down arrow image, with localized alt text, to the header cell at the given
    ''' column index.
    ''' </summary>
    Private Sub addSortTriangleToColumn(ByVal column As Integer, ByVal headerRow As GridViewRow, ByVal isAscending As Boolean)
        Dim image As New Image()
        image.ImageUrl = If(isAscending, NonLocalizedResources.SortArrowUpImagePath, NonLocalizedResources.SortArrowDownImagePath)
        image.AlternateText = If(isAscending, GlobalResources.AscendingOrder, GlobalResources.DescendingOrder)
        headerRow.Cells.Item(column).Controls.Add(image)
    End Sub

    ''' <summary>
    ''' With an empty name the grid is only rebound. Otherwise a name the batch type defines is
    ''' taken out of the available list, and the parameter is added with an empty value unless
    ''' canAddParameter rejects it. Only a successful add stores the shortened list in ViewState and
    ''' clears the text box. The grid is then sorted and rebound either way.
    ''' </summary>
    Private Sub addNewParameter(ByVal name As String)
        Dim batchTypeParameterNameRequiredMap As Dictionary(Of String, Boolean) = getParameterMapFromViewState()
        Dim registrationParameters As List(Of RegistrationParameter) = getRegistrationParameters(batchTypeParameterNameRequiredMap)

        If String.IsNullOrEmpty(name) Then
            RegParametersTable.DataSource = registrationParameters
            RegParametersTable.DataBind()
            Return
        End If

        Dim availableParameterDefinitions As List(Of ParameterDefinition) = getAvailableDefinitionsFromViewState()
        Dim isRequired As Boolean

        If batchTypeParameterNameRequiredMap.TryGetValue(name, isRequired) Then
            deleteDefinition(name, availableParameterDefinitions)
        Else
            isRequired = False
        End If

        If canAddParameter(name, registrationParameters) Then
            registrationParameters.Add(New RegistrationParameter(name, String.Empty, isRequired))
            ViewState("definitions") = availableParameterDefinitions
            RegParameterNameTextBox.Text = String.Empty
        End If

        registrationParameters.Sort(AddressOf sortRegistrationParameters)

        RegParametersTable.DataSource = registrationParameters
        RegParametersTable.DataBind()
        setRegParamHeader(registrationParameters.Count)

        AvailibleDefinitionsList.DataSource = availableParameterDefinitions
        AvailibleDefinitionsList.DataBind()
        AvailibleDefinitionsList.Visible = False
        AvailibleDefinitionAddButton.Visible = False
    End Sub

    ''' <summary>
    ''' Inserts into a list kept sorted by the shared comparer: before the first entry that sorts
    ''' after the new name, or at the end if none does. A name that compares equal to an existing
    ''' entry is not added again.
    ''' </summary>
    Private Sub addDefinition(ByVal newDefinition As ParameterDefinition, ByVal availableDefinitions As List(Of ParameterDefinition))
        For i As Integer = 0 To availableDefinitions.Count - 1
            Dim res As Integer = comparer.Compare(newDefinition.Name, availableDefinitions.Item(i).Name)

            If res = 0 Then
                Return
            ElseIf res < 0 Then
                availableDefinitions.Insert(i, newDefinition)
                Return
            End If
        Next

        availableDefinitions.Add(newDefinition)
    End Sub

    ''' <summary>
    ''' A name is rejected when it is blank after trimming, or when it equals an existing parameter
    ''' name, compared case-sensitively.
    ''' </summary>
    Private Function canAddParameter(ByVal name As String, ByVal registrationParameters As List(Of RegistrationParameter)) As Boolean
        name = name.Trim

        If name = String.Empty Then
            Return False
        End If

        For Each parameter As RegistrationParameter In registrationParameters
            If name = parameter.Name Then
                Return False
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Removes the first definition with exactly this name. A name not in the list changes nothing.
    ''' </summary>
    Private Sub deleteDefinition(ByVal name As String, ByVal availableDefinitions As List(Of ParameterDefinition))
        For i As Integer = 0 To availableDefinitions.Count - 1
            If name = availableDefinitions.Item(i).Name Then
                availableDefinitions.RemoveAt(i)
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' Converts the grid's parameters to server properties in grid order. With no rows the array
    ''' bound Count - 1 is -1, which yields an empty array. Null values are sent as empty strings.
    ''' </summary>
    Private Function getRegistrationProperties() As ApplicationServerApi.RegistrationProperty()
        Dim batchTypeParameterNameRequiredMap As Dictionary(Of String, Boolean) = getParameterMapFromViewState()
        Dim registrationParameters As List(Of RegistrationParameter) = getRegistrationParameters(batchTypeParameterNameRequiredMap)
        Dim properties As ApplicationServerApi.RegistrationProperty() = New ApplicationServerApi.RegistrationProperty(registrationParameters.Count - 1) {}
        Dim index As Integer = 0

        For Each parameter As RegistrationParameter In registrationParameters
            Dim newProperty As New ApplicationServerApi.RegistrationProperty
            newProperty.Name = parameter.Name
            newProperty.Value = If(parameter.Value, String.Empty)
            properties(index) = newProperty
            index += 1
        Next

        Return properties
    End Function

    ''' <summary>
    ''' Adds the sort arrow to the image grid header in the same way as for the parameter grid.
    ''' </summary>
    Protected Sub ImageRowCreated(ByVal sender As Object, ByVal e As GridViewRowEventArgs)
        If e.Row.RowType <> DataControlRowType.Header Then
            Return
        End If

        Dim table As GridView = DirectCast(sender, GridView)

        If String.IsNullOrEmpty(table.SortExpression) Then
            Return
        End If

        For i As Integer = 0 To table.Columns.Count - 1
            Dim field As DataControlField = table.Columns.Item(i)

            If String.Equals(field.SortExpression, table.SortExpression, StringComparison.OrdinalIgnoreCase) Then
                addSortTriangleToColumn(i, e.Row, (table.SortDirection = SortDirection.Ascending))
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' Handles every file in the request, not just the upload control's first, and stops at the
    ''' first file that fails. Files stored before the failure stay in the batch and in the list.
    ''' The extension after the last dot, in lower case, must be one of the listed image or PDF
    ''' types. Each file may be at most 20 * 1024 * 1024 = 20971520 bytes. The setting and grids are
    ''' updated even when an error is shown.
    ''' </summary>
    Protected Sub ImageUploadButtonClicked(ByVal sender As Object, ByVal e As EventArgs)
        If curBatchId = 0 Then
            Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.ScanningWithoutPluginPath))
            Return
        End If

        ' When no file was chosen, the handler returns without touching the batch or the grids.
        If String.IsNullOrEmpty(ImageUploader.FileName) Then
            Return
        End If

        removeAbsentDocuments(Nothing)
        Dim sErr As String = ""

        For i As Integer = 0 To Request.Files.Count - 1
            Dim postedFile As HttpPostedFile = Request.Files.Item(i)
            Dim name As String = postedFile.FileName
            Dim idx As Integer = name.LastIndexOf(".")
            Dim ext As String = If(idx < 0, "", name.Substring(idx + 1).ToLower())

            If idx < 0 OrElse (ext <> "bmp" AndAlso ext <> "dib" AndAlso ext <> "rle" AndAlso _
                                ext <> "djvu" AndAlso ext <> "djv" AndAlso _
                                ext <> "gif" AndAlso _
                                ext <> "jb2" AndAlso ext <> "jbig2" AndAlso _
                                ext <> "jpg" AndAlso ext <> "jpeg" AndAlso ext <> "jp2" AndAlso ext <> "j2k" AndAlso ext <> "jpf" AndAlso ext <> "jpx" AndAlso ext <> "jpc" AndAlso _
                                ext <> "pcx" AndAlso _
                                ext <> "dcx" AndAlso _
                                ext <> "png" AndAlso _
                                ext <> "tif" AndAlso ext <> "tiff" AndAlso _
                                ext <> "pdf" AndAlso _
                                ext <> "wdp" AndAlso ext <> "wmp" AndAlso ext <> "hdp" AndAlso ext <> "xpc" AndAlso _
                                ext <> "ico" AndAlso ext <> "icon" AndAlso _
                                ext <> "psd") Then

                ' Error messages show only the part of the name after the last backslash, since
                ' the posted name may carry a client path.
                sErr = name.Substring(name.LastIndexOf("\") + 1) & ": " & getLocalString("InvalidImageExtension")
                Exit For
            End If

            Dim imageLength As Integer = CType(postedFile.InputStream.Length, Integer)
            Const c_oneMegabyte As Integer = 1024 * 1024

            If imageLength > 20 * c_oneMegabyte Then
                sErr = name.Substring(name.LastIndexOf("\") + 1) & ": " & getLocalString("InvalidImageSize")
                Exit For
            End If

            Dim imageData As Byte() = New Byte(imageLength - 1) {}
            Dim bytesToRead As Integer = imageLength
            Dim bytesRead As Integer = 0

            ' Stream.Read may return fewer bytes than asked, so reading repeats until the buffer
            ' is full or the stream ends.
            Do While bytesToRead > 0
                Dim readLen As Integer = postedFile.InputStream.Read(imageData, bytesRead, bytesToRead)

                If readLen = 0 Then
                    Exit Do
                End If

                bytesRead += readLen
                bytesToRead -= readLen
            Loop

            Dim docId As Integer = 0

            ' A file that yields no bytes is reported and stops the loop.
            If bytesRead = 0 Then
                sErr = name.Substring(name.LastIndexOf("\") + 1) & ": " & getLocalString("UploadingImageAbsent")
                Exit For
            ElseIf WebServiceWrapper.AddImage(curBatchId, name, imageData, docId, sErr) Then
                imageDefinitions.Add(New ImageDefinition(name, docId))
            Else
                sErr = name.Substring(name.LastIndexOf("\") + 1) & ": " & sErr
                Exit For
            End If
        Next
        updadeImageDefsAfterUserAction()

        If Not String.IsNullOrEmpty(sErr) Then
            ErrorLoadingImageLabel.Visible = True
            ErrorLoadingImageLabel.Text = sErr
        End If
    End Sub

    ''' <summary>
    ''' Deletes the documents of the checked image rows. Grid row i is taken to be
    ''' imageDefinitions(i), so the list must be in the order the grid was last bound with. Ids of
    ''' documents already gone are pruned before DeleteDocument is called. imageDefinitions is
    ''' pruned again afterwards, so the deleted documents drop out before the setting is rewritten.
    ''' </summary>
    Protected Sub ImageDeleteButtonClicked(ByVal sender As Object, ByVal e As EventArgs)
        If curBatchId = 0 Then
            Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.ScanningWithoutPluginPath))
            Return
        End If

        Dim deletedImages As New List(Of Integer)
        removeAbsentDocuments(Nothing)

        For i As Integer = 0 To ImageTable.Rows.Count - 1
            Dim imgRow As GridViewRow = ImageTable.Rows.Item(i)
            Dim isImageCheckedBox As CheckBox = TryCast(imgRow.FindControl("isImageCheckedBox"), CheckBox)

            If isImageCheckedBox IsNot Nothing AndAlso isImageCheckedBox.Checked Then
                deletedImages.Add(imageDefinitions(i).DocID)
            End If
        Next

        removeAbsentDocuments(deletedImages)

        For Each imgId As Integer In deletedImages
            WebServiceWrapper.DeleteDocument(curBatchId, imgId)
        Next

        removeAbsentDocuments(Nothing)

        updadeImageDefsAfterUserAction()
    End Sub

    ''' <summary>
    ''' Writes the current document list back into the batch's entry of the setting string. It then
    ''' refreshes the send button, the image grid and its header, and rebinds the parameter grid
    ''' from its rows. Example: documents 101 "a.tif" and 102 "b*c.png" in batch 57 give the entry
    ''' "57|101?a.tif|102?b_c.png".
    ''' </summary>
    Private Sub updadeImageDefsAfterUserAction()
        Dim creatingBatchIds As New List(Of String)(creatingBatches.Split("*"c))

        For i As Integer = 1 To creatingBatchIds.Count - 1
            If creatingBatchIds(i).StartsWith(creatingBatchIds(0)) Then
                Dim docIds As New List(Of String)

                docIds.Add(creatingBatchIds(0))

                For Each imgDef As ImageDefinition In imageDefinitions
                    ' '*', '|' and '?' in file names become '_' because they separate entries,
                    ' documents, and id from name; without this Page_Load could not split the
                    ' string back.
                    docIds.Add(imgDef.DocID.ToString & "?" & imgDef.FileName.Replace("*"c, "_"c).Replace("|"c, "_"c).Replace("?"c, "_"c))
                Next

                creatingBatchIds(i) = String.Join("|", docIds.ToArray)

                Exit For
            End If
        Next

        creatingBatches = String.Join("*", creatingBatchIds.ToArray)
        WebServiceWrapper.SetSettingValue(UserProfile.CurrentProjectId, "WebFOCreatingBatchDescs", creatingBatches)

        SendButton.Enabled = imageDefinitions.Count > 0
        ImageTable.DataSource = imageDefinitions
        ImageTable.DataBind()
        setImagesHeader()

        Dim batchTypeParameterNameRequiredMap As Dictionary(Of String, Boolean) = getParameterMapFromViewState()
        RegParametersTable.DataSource = getRegistrationParameters(batchTypeParameterNameRequiredMap)
        RegParametersTable.DataBind()
    End Sub

    Private Function getLocalString(ByVal key As String) As String
        ' Reads a string from this page's local resource file.
        Return GetLocalResourceObject(key).ToString
    End Function

    Private Sub setImagesHeader()
        ' The header text is a local format string filled with the number of images.
        ImageTabHeader.Text = String.Format(getLocalString("ImageTabFormat"), imageDefinitions.Count)
    End Sub

    Private Sub setRegParamHeader(ByVal regParamCount As Integer)
        ' The header text is a local format string filled with the given parameter count, which
        ' callers pass after rebuilding the list.
        RegParamTabHeader.Text = String.Format(getLocalString("RegistrationParametersTabFormat"), regParamCount)
    End Sub
#End Region
End Class
