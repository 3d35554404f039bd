' Shows the project and operator names for the current user and the start of a reporting period of
' a day, week or month back from now. The first load sets the period to a day. Later choices in
' the drop-down rerun the same update through its selection handler.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports Torlatix.WelleLia.WebStations.DataVerification

Public Class StatisticsPage
	Inherits Page
	Implements System.Web.SessionState.IRequiresSessionState

	Protected projectNameLabel As Label
	Protected operatorNameLabel As Label
	Protected periodDropDown As DropDownList
	Protected periodStartLabel As Label
	Protected tasksLabel As Label
	Protected verifiedTasksLabel As Label
	Protected canceledTasksLabel As Label
	Protected taskSentToExceptionsLabel As Label
	Protected timePerTaskLabel As Label
	Protected verifiedDocumentsLabel As Label
	Protected verifiedPagesLabel As Label
	Protected confirmedCharactersLabel As Label
	Protected postponedCharactersLabel As Label
	Protected totalTimeLabel As Label
	Protected mainForm As HtmlForm

#Region "Properties"

	Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
		Get
			Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
		End Get
	End Property

	Protected ReadOnly Property ApplicationInstance() As ASP.global_asax
		Get
			Return CType(Me.Context.ApplicationInstance, ASP.global_asax)
		End Get
	End Property

#End Region

	Protected Sub Page_Load(sender As Object, e As EventArgs)
		AddHandler Page.Error, AddressOf Tools.Page_Error
		Response.Cache.SetCacheability(HttpCacheability.NoCache)
		Dim projectProprties = UserProfile.ProjectProperties
		' Fails the operation when the user profile has no project properties, before their name
		' is read.
		Assertions.OperationValid(projectProprties IsNot Nothing)
		projectNameLabel.Text = projectProprties.Name
		operatorNameLabel.Text = UserProfile.FullName
		' On postback the selected period comes from the posted form, so the default and the first
		' update apply only to the initial request.
		If Page.IsPostBack = False Then
			periodDropDown.SelectedValue = "day"
			updateStatistics()
		End If
	End Sub

	Protected Sub periodDropDown_SelectedIndexChanged(sender As Object, e As EventArgs)
		updateStatistics()
	End Sub

	Private Sub updateStatistics()
		' The start is the current time minus the chosen period, formatted by the
		' PeriodStartFormat resource. For example, "week" chosen at noon shows noon seven days
		' earlier. Any other value leaves the label unchanged.
		Select Case periodDropDown.SelectedValue
			Case "day"
				periodStartLabel.Text = String.Format(GetLocalResourceObject("PeriodStartFormat").ToString(), DateTime.Now.AddDays(-1))
			Case "week"
				periodStartLabel.Text = String.Format(GetLocalResourceObject("PeriodStartFormat").ToString(), DateTime.Now.AddDays(-7))
			Case "month"
				' AddMonths clamps the day, so a start computed from the 31st falls on the last
				' day of a shorter preceding month.
				periodStartLabel.Text = String.Format(GetLocalResourceObject("PeriodStartFormat").ToString(), DateTime.Now.AddMonths(-1))
		End Select
	End Sub

End Class
