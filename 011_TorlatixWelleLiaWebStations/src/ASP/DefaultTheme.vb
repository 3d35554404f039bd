' Defines a page theme that links nine stylesheets and registers one skin for GridView controls
' whose SkinID is "PropertiesTableSkin". The constructor fills the skin dictionary and the
' stylesheet array that the overridden properties hand back to the framework. When a matching grid
' is themed, the stored delegate calls __BuildControl__control2, which sets the grid's options and
' passes its row, alternating-row, header and pager settings to four small helpers.
Option Strict On
Option Explicit On

Imports Torlatix.WelleLia.WebStations
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Drawing
Imports System.Collections.Specialized

Namespace Global.ASP
    
    Public Class DefaultTheme
        Inherits PageTheme
        
        Public Sub New()
            MyBase.New
            ' Sized for one entry, because exactly one skin is registered below.
            Me.__controlSkins = New HybridDictionary(1)
            Me.__linkedStyleSheets = New String() {"~/App_Themes/DefaultTheme/ErrorPageStyles.css", "~/App_Themes/DefaultTheme/ErrorStyles.css", "~/App_Themes/DefaultTheme/GlobalStyles.css", "~/App_Themes/DefaultTheme/LoginStyles.css", "~/App_Themes/DefaultTheme/PageNotFoundStyles.css", "~/App_Themes/DefaultTheme/ProjectPageStyles.css", "~/App_Themes/DefaultTheme/SelectProjectPageStyles.css", "~/App_Themes/DefaultTheme/SwitchUserPageStyles.css", "~/App_Themes/DefaultTheme/TaskPageStyles.css"}
            ' The key pairs the GridView type with the skin ID, so only grids that carry that
            ' SkinID get this skin. The delegate defers the styling until such a grid is actually
            ' themed.
            Me.__controlSkins(DefaultTheme.__BuildControl__control2_skinKey) = New ControlSkin(GetType(GridView), New ControlSkinDelegate(AddressOf Me.__BuildControl__control2))
            If Not DefaultTheme.__initialized Then
                DefaultTheme.__initialized = True
            End If
        End Sub
        Private Shared __initialized As Boolean
        
        Protected Overrides ReadOnly Property AppRelativeTemplateSourceDirectory() As String
            Get
                ' This directory is hard-coded, which ties the theme to an application rooted at
                ' /VerificationServer.
                Return "/VerificationServer/App_Themes/DefaultTheme/"
            End Get
        End Property
        
        Protected Overrides ReadOnly Property ControlSkins() As System.Collections.IDictionary
            Get
                Return Me.__controlSkins
            End Get
        End Property
        Private __controlSkins As HybridDictionary
        ''' <summary>
        ''' Created once for the type and reused by every instance as the dictionary key in the
        ''' constructor.
        ''' </summary>
        Private Shared __BuildControl__control2_skinKey As Object = PageTheme.CreateSkinKey(GetType(GridView), "PropertiesTableSkin")
        
        Protected Overrides ReadOnly Property LinkedStyleSheets() As String()
            Get
                Return Me.__linkedStyleSheets
            End Get
        End Property
        Private __linkedStyleSheets As String()
        
        Private Sub __BuildControl__control3(ByVal __ctrl As System.Web.UI.WebControls.TableItemStyle)
            __ctrl.BackColor = System.Drawing.Color.White
        End Sub
        
        Private Sub __BuildControl__control4(ByVal __ctrl As System.Web.UI.WebControls.TableItemStyle)
            ' The colour is RGB 248,250,252. Alternating rows and the header share it, while plain
            ' rows are white, so neighbouring rows differ. Each component is cast to Byte first,
            ' which keeps it in the range 0–255.
            __ctrl.BackColor = System.Drawing.Color.FromArgb(CType(CType(248,Byte),Integer), CType(CType(250,Byte),Integer), CType(CType(252,Byte),Integer))
        End Sub
        
        Private Sub __BuildControl__control5(ByVal __ctrl As System.Web.UI.WebControls.TableItemStyle)
            __ctrl.BackColor = System.Drawing.Color.FromArgb(CType(CType(248,Byte),Integer), CType(CType(250,Byte),Integer), CType(CType(252,Byte),Integer))
        End Sub
        
        Private Sub __BuildControl__control6(ByVal __ctrl As System.Web.UI.WebControls.PagerSettings)
            ' Numeric page links with first and last buttons, placed below the grid. These
            ' settings only show where paging is turned on.
            __ctrl.Mode = System.Web.UI.WebControls.PagerButtons.NumericFirstLast
            __ctrl.Position = System.Web.UI.WebControls.PagerPosition.Bottom
        End Sub
        
        Private Function __BuildControl__control2(ByVal ctrl As System.Web.UI.Control) As System.Web.UI.Control
            ' The cast throws if ctrl is not a GridView. The skin key limits this delegate to
            ' GridView controls, so the cast holds.
            Dim __ctrl As GridView = CType(ctrl,GridView)
            ' With auto-generation off, the page has to declare its columns itself.
            __ctrl.AutoGenerateColumns = false
            __ctrl.AllowPaging = false
            __ctrl.AllowSorting = false
            __ctrl.CellPadding = 5
            __ctrl.GridLines = System.Web.UI.WebControls.GridLines.None
            ' The helpers change the style objects the grid already owns. The same control
            ' instance is then returned.
            Me.__BuildControl__control3(__ctrl.RowStyle)
            Me.__BuildControl__control4(__ctrl.AlternatingRowStyle)
            Me.__BuildControl__control5(__ctrl.HeaderStyle)
            Me.__BuildControl__control6(__ctrl.PagerSettings)
            Return __ctrl
        End Function
    End Class
End Namespace
