' Holds the data objects exchanged with the auth web service, plus the event arguments for its
' asynchronous user-requests call. Each class is a set of properties backed by private fields.
' XmlSerializer reads and writes them under the urn:WelleLiaAuthService namespace. PersonalPage
' reads UserInfo, RolePermissionInfo and PermissionRequestInfo from WebServiceWrapper results.
Namespace AuthServiceApi

   ''' <summary>
   ''' SOAP data contract for the auth service. Property names and the urn:WelleLiaAuthService
   ''' namespace must match the service schema, or fields deserialize as Nothing.
   ''' </summary>
   <System.Serializable(), _
    System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392"), _
    System.ComponentModel.DesignerCategoryAttribute("code"), _
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:WelleLiaAuthService"), _
    System.Diagnostics.DebuggerStepThroughAttribute()> _
   Public Class UserInfo

      Private nameField As String

      Private fullNameField As String

      Private emailField As String

      ''' <summary>
      ''' Login name; PersonalPage shows it whenever FullName is empty, so every user has some
      ''' display name.
      ''' </summary>
      Public Property Name() As String
         Get
            Return Me.nameField
         End Get
         Set(ByVal value As String)
            Me.nameField = value
         End Set
      End Property

      Public Property FullName() As String
         Get
            Return Me.fullNameField
         End Get
         Set(ByVal value As String)
            Me.fullNameField = value
         End Set
      End Property

      Public Property Email() As String
         Get
            Return Me.emailField
         End Get
         Set(ByVal value As String)
            Me.emailField = value
         End Set
      End Property
   End Class

   <System.Serializable(), _
    System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392"), _
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:WelleLiaAuthService"), _
    System.Diagnostics.DebuggerStepThroughAttribute(), _
    System.ComponentModel.DesignerCategoryAttribute("code")> _
   Public Class RolePermissionInfo

      Private batchTypeNameField As String

      Private projectNameField As String

      ''' <summary>
      ''' Numeric role code. PersonalPage maps it to station flags: 1 to scanning, 3 through 6 to
      ''' verification, 10 to administrator rights. Codes 11 and 12 grant nothing, and any unlisted
      ''' code grants both verification stations.
      ''' </summary>
      Private roleTypeField As Integer

      Public Property BatchTypeName() As String
         Get
            Return Me.batchTypeNameField
         End Get
         Set(ByVal value As String)
            Me.batchTypeNameField = value
         End Set
      End Property

      Public Property ProjectName() As String
         Get
            Return Me.projectNameField
         End Get
         Set(ByVal value As String)
            Me.projectNameField = value
         End Set
      End Property

      Public Property RoleType() As Integer
         Get
            Return Me.roleTypeField
         End Get
         Set(ByVal value As Integer)
            Me.roleTypeField = value
         End Set
      End Property
   End Class

   <System.Serializable(), _
    System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392"), _
    System.ComponentModel.DesignerCategoryAttribute("code"), _
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:WelleLiaAuthService"), _
    System.Diagnostics.DebuggerStepThroughAttribute()> _
   Public Class PermissionRequestInfo

      ''' <summary>
      ''' PersonalPage reads this as a Windows file time (100-nanosecond intervals since 1601 UTC)
      ''' through DateTime.FromFileTime.
      ''' </summary>
      Private creationDateField As Long

      Private processedDateField As Long

      ''' <summary>
      ''' PersonalPage lists only requests where this is False; True ones only make the link to
      ''' processed requests visible.
      ''' </summary>
      Private isProcessedField As Boolean

      Private textField As String

      Public Property CreationDate() As Long
         Get
            Return Me.creationDateField
         End Get
         Set(ByVal value As Long)
            Me.creationDateField = value
         End Set
      End Property

      Public Property ProcessedDate() As Long
         Get
            Return Me.processedDateField
         End Get
         Set(ByVal value As Long)
            Me.processedDateField = value
         End Set
      End Property

      Public Property IsProcessed() As Boolean
         Get
            Return Me.isProcessedField
         End Get
         Set(ByVal value As Boolean)
            Me.isProcessedField = value
         End Set
      End Property

      Public Property Text() As String
         Get
            Return Me.textField
         End Get
         Set(ByVal value As String)
            Me.textField = value
         End Set
      End Property
   End Class

   <System.ComponentModel.DesignerCategoryAttribute("code"), _
    System.Diagnostics.DebuggerStepThroughAttribute(), _
    System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")> _
   Public Class GetUserRequestsCompletedEventArgs
      Inherits System.ComponentModel.AsyncCompletedEventArgs

      ''' <summary>
      ''' Holds the call's return values in order; slot 0 is the returned request array.
      ''' </summary>
      Private results() As Object

      ''' <summary>
      ''' Friend, so only code in this assembly builds these arguments; the base class keeps the
      ''' error, the cancel flag and the caller's state object.
      ''' </summary>
      Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
         MyBase.New(exception, cancelled, userState)
         Me.results = results
      End Sub

      Public ReadOnly Property Result() As PermissionRequestInfo()
         Get
            ' Throws when the call failed or was cancelled, so Result never hands back data from
            ' an unsuccessful call.
            Me.RaiseExceptionIfNecessary()
            ' A Nothing in slot 0 comes back as Nothing; any other type in that slot fails the
            ' cast at run time.
            Return CType(Me.results(0), PermissionRequestInfo())
         End Get
      End Property
   End Class
End Namespace
