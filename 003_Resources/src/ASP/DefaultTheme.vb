' Defines the site's default page theme. It supplies the stylesheets every themed page links and
' two named GridView skins. The constructor fills the stylesheet array and registers each skin in
' a dictionary, keyed by control type plus skin ID. When a GridView asks for a matching SkinID,
' ASP.NET calls the registered builder function with that control. The builder sets grid options
' and then passes each sub-style object to a small helper that fills it.
Imports Resources
Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Specialized
Imports System.Web.UI

Namespace Global.ASP
Public Class DefaultTheme
    Inherits System.Web.UI.PageTheme

    ''' <summary>
    ''' Sized for the two skins registered in the constructor; HybridDictionary keeps small counts
    ''' in a list and switches to a hashtable only if it grows.
    ''' </summary>
    Private __controlSkins As New System.Collections.Specialized.HybridDictionary(2)
    ''' <summary>
    ''' App-relative ("~/") paths that the theme exposes through LinkedStyleSheets; they are listed
    ''' in this order, and with equal CSS specificity later sheets win.
    ''' </summary>
    Private __linkedStyleSheets() As String
    Private Shared __initialized as Boolean
    
    Public Sub New()
        __linkedStyleSheets = new String() {
            "~/App_Themes/DefaultTheme/BatchesStyles.css", _
            "~/App_Themes/DefaultTheme/BatchListStyles.css", _
            "~/App_Themes/DefaultTheme/DocumentsStyles.css", _
            "~/App_Themes/DefaultTheme/GlobalStyles.css", _
            "~/App_Themes/DefaultTheme/HeaderStyles.css", _
            "~/App_Themes/DefaultTheme/ItemTableStyles.css", _
            "~/App_Themes/DefaultTheme/jquery-ui-1.8.21.custom.css", _
            "~/App_Themes/DefaultTheme/LoginStyles.css", _
            "~/App_Themes/DefaultTheme/PageNotFoundStyles.css", _
            "~/App_Themes/DefaultTheme/ProjectPageStyles.css", _
            "~/App_Themes/DefaultTheme/PropertiesDialog.css", _
            "~/App_Themes/DefaultTheme/QueueListStyles.css", _
            "~/App_Themes/DefaultTheme/SelectProjectAndRoleStyles.css", _
            "~/App_Themes/DefaultTheme/SelectProjectPageStyles.css", _
            "~/App_Themes/DefaultTheme/ServerErrorStyles.css", _
            "~/App_Themes/DefaultTheme/SwitchUserPageStyles.css", _
            "~/App_Themes/DefaultTheme/TaskPageStyles.css", _
            "~/App_Themes/DefaultTheme/TasksStyles.css"}

     ' Key and builder must agree on GridView; a page GridView with SkinID "ItemTableSkin" gets
     ' its properties from __BuildControl__control2.
     __controlSkins(__BuildControl__control2_skinKey) = New System.Web.UI.ControlSkin(GetType(System.Web.UI.WebControls.GridView), AddressOf __BuildControl__control2)

     ' Second skin for the same control type; the skin ID inside the key keeps it from colliding
     ' with the first.
     __controlSkins(__BuildControl__control7_skinKey) = New System.Web.UI.ControlSkin(GetType(System.Web.UI.WebControls.GridView), AddressOf __BuildControl__control7)


        if Not __initialized then
        __initialized = true
    end if
    End Sub
    
    ''' <summary>
    ''' Base directory the theme reports for resolving its own relative resources.
    ''' </summary>
    Protected Overrides ReadOnly Property AppRelativeTemplateSourceDirectory as String
        Get 
            Return "/VerificationStation.csproj/App_Themes/DefaultTheme/"
        End Get
    End Property
    
    ''' <summary>
    ''' The framework reads this dictionary to look up a skin by the key CreateSkinKey builds.
    ''' </summary>
    Protected Overrides ReadOnly Property ControlSkins as System.Collections.IDictionary
        Get 
            Return __controlSkins
        End Get
    End Property
    
    Protected Overrides ReadOnly Property LinkedStyleSheets() as String()
        Get
            Return __linkedStyleSheets
        End Get
    End Property
    
    ''' <summary>
    ''' Shared, so it is initialized before any instance constructor uses it as a dictionary key.
    ''' </summary>
    Private Shared __BuildControl__control2_skinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(System.Web.UI.WebControls.GridView), "ItemTableSkin")
    
    Private Shared Sub __BuildControl__control3(ByVal __ctrl As System.Web.UI.WebControls.TableItemStyle)
        __ctrl.BackColor = System.Drawing.Color.White
    End Sub


    Private Shared Sub __BuildControl__control4(ByVal __ctrl As System.Web.UI.WebControls.TableItemStyle)
        ' The alternating-row and header helpers set the same explicit RGB colour (248, 250, 252),
        ' which sets them apart from the white data rows.
        __ctrl.BackColor = System.Drawing.Color.FromArgb(CType(248,Byte), CType(250,Byte), CType(252,Byte))
    End Sub


    Private Shared Sub __BuildControl__control5(ByVal __ctrl As System.Web.UI.WebControls.TableItemStyle)
        __ctrl.BackColor = System.Drawing.Color.FromArgb(CType(248,Byte), CType(250,Byte), CType(252,Byte))
    End Sub


    ''' <summary>
    ''' Numeric page links plus first/last links, placed under the grid.
    ''' </summary>
    Private Shared Sub __BuildControl__control6(ByVal __ctrl As System.Web.UI.WebControls.PagerSettings)
        __ctrl.Mode = System.Web.UI.WebControls.PagerButtons.NumericFirstLast
        __ctrl.Position = System.Web.UI.WebControls.PagerPosition.Bottom
    End Sub


    ''' <summary>
    ''' Skin for listing grids; it mutates the control it is given and returns that same instance.
    ''' </summary>
    Private Function __BuildControl__control2(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
    
    
        Dim __ctrl as System.Web.UI.WebControls.GridView

    
        ' The cast fails with an exception if the skin key and control type ever disagree.
        __ctrl = CType(ctrl, System.Web.UI.WebControls.GridView)
        
        __ctrl.AutoGenerateColumns = false
        __ctrl.AllowPaging = true
        ' With paging on, a data source of 45 rows shows as pages of 20, 20 and 5.
        __ctrl.PageSize = 20
        __ctrl.AllowSorting = true
        __ctrl.CellPadding = 5
        __ctrl.GridLines = System.Web.UI.WebControls.GridLines.None
        __BuildControl__control3(__ctrl.RowStyle)
        __BuildControl__control4(__ctrl.AlternatingRowStyle)
        __BuildControl__control5(__ctrl.HeaderStyle)
        __BuildControl__control6(__ctrl.PagerSettings)

        return __ctrl
    End Function

    ''' <summary>
    ''' Key for the properties-grid skin; it is paired in the constructor with
    ''' __BuildControl__control7.
    ''' </summary>
    Private Shared __BuildControl__control7_skinKey As Object = System.Web.UI.PageTheme.CreateSkinKey(GetType(System.Web.UI.WebControls.GridView), "PropertiesTableSkin")
    
    Private Shared Sub __BuildControl__control8(ByVal __ctrl As System.Web.UI.WebControls.TableItemStyle)
        __ctrl.BackColor = System.Drawing.Color.White
    End Sub


    Private Shared Sub __BuildControl__control9(ByVal __ctrl As System.Web.UI.WebControls.TableItemStyle)
        __ctrl.BackColor = System.Drawing.Color.FromArgb(CType(248,Byte), CType(250,Byte), CType(252,Byte))
    End Sub


    Private Shared Sub __BuildControl__control10(ByVal __ctrl As System.Web.UI.WebControls.TableItemStyle)
        __ctrl.BackColor = System.Drawing.Color.FromArgb(CType(248,Byte), CType(250,Byte), CType(252,Byte))
    End Sub


    Private Shared Sub __BuildControl__control11(ByVal __ctrl As System.Web.UI.WebControls.PagerSettings)
        __ctrl.Mode = System.Web.UI.WebControls.PagerButtons.NumericFirstLast
        __ctrl.Position = System.Web.UI.WebControls.PagerPosition.Bottom
    End Sub


    ''' <summary>
    ''' Skin for property grids; same colours and padding as the listing skin, but with no paging or
    ''' sorting.
    ''' </summary>
    Private Function __BuildControl__control7(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
    
    
        Dim __ctrl as System.Web.UI.WebControls.GridView

    
        __ctrl = CType(ctrl, System.Web.UI.WebControls.GridView)
        
        __ctrl.AutoGenerateColumns = false
        ' All rows render on one page, so PageSize is left unset.
        __ctrl.AllowPaging = false
        __ctrl.AllowSorting = false
        __ctrl.CellPadding = 5
        __ctrl.GridLines = System.Web.UI.WebControls.GridLines.None
        __BuildControl__control8(__ctrl.RowStyle)
        __BuildControl__control9(__ctrl.AlternatingRowStyle)
        __BuildControl__control10(__ctrl.HeaderStyle)
        ' Pager settings are still filled in, but they only show if a page turns paging on for
        ' this grid.
        __BuildControl__control11(__ctrl.PagerSettings)

        return __ctrl
    End Function


End Class
End Namespace
