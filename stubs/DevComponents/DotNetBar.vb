' STAND-IN for the third-party DevComponents DotNetBar control library, which no package registry
' serves here: plain WinForms controls and components with only the types and members that the
' monitor window (frmMonitor) uses. The ribbon, side navigation and tooltips keep their settings
' but draw as plain panels; items (buttons, tabs) are not drawn.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar

    Public Enum eItemAlignment
        Far
    End Enum

    Public Enum eSideAlignment
        Top
    End Enum

    Public Enum eStyle
        OfficeSkyBlue2016
    End Enum

    ' The visual settings of a panel or tooltip part.
    Public Class StyleSettings
        Public Property [Class] As String = ""
        Public Property BackColorGradientAngle As Integer
        Public Property BorderColor As Color
        Public Property BorderDashStyle As Drawing2D.DashStyle
        Public Property ForeColor As Color
        Public Property Font As Font
        Public Property MarginBottom As Integer
        Public Property MarginLeft As Integer
        Public Property MarginRight As Integer
        Public Property MarginTop As Integer
        Public Property WordWrap As Boolean
    End Class

    Public Class Office2007Form
        Inherits Form
        ''' <summary>
        ''' EnableGlass is only stored in this stub; the real DotNetBar form uses it to draw its
        ''' frame with the Windows glass effect.
        ''' </summary>
        Public Property EnableGlass As Boolean
    End Class

    Public Class BaseItem
        Inherits Component
        Public Property Name As String = ""
        Public Property Text As String = ""
        Public Property Visible As Boolean = True
        Public Property BeginGroup As Boolean
        Public Property ItemAlignment As eItemAlignment
    End Class

    Public Class ButtonItem
        Inherits BaseItem
        Public Property Image As Image
        Public Property SubItemsExpandWidth As Integer
    End Class

    Public Class RibbonTabItem
        Inherits BaseItem
        Public Property Panel As RibbonPanel
    End Class

    Public Class SideNavItem
        Inherits BaseItem
    End Class

    Public Class RibbonControl
        Inherits Panel
        Public ReadOnly Property BackgroundStyle As New StyleSettings
        Public Property CanCustomize As Boolean
        Public Property CaptionVisible As Boolean
        Public Property EnableKeyTips As Boolean
        Public Property ShowKeyTips As Boolean
    End Class

    Public Class RibbonPanel
        Inherits Panel
        Public Property CaptionVisible As Boolean
        Public ReadOnly Property Style As New StyleSettings
        Public ReadOnly Property StyleMouseDown As New StyleSettings
        Public ReadOnly Property StyleMouseOver As New StyleSettings
    End Class

    Public Class RibbonBar
        Inherits Panel
        Public ReadOnly Property Items As New List(Of BaseItem)
        Public Property AutoOverflowEnabled As Boolean
        Public Property ContainerControlProcessDialogKey As Boolean
        Public Property DragDropSupport As Boolean
        Public ReadOnly Property BackgroundStyle As New StyleSettings
        Public ReadOnly Property BackgroundMouseOverStyle As New StyleSettings
        Public ReadOnly Property TitleStyle As New StyleSettings
        Public ReadOnly Property TitleStyleMouseOver As New StyleSettings
    End Class

    Public Class SideNavPanel
        Inherits Panel
    End Class

    Public Class SuperTooltip
        Inherits Component
        Public Property PlaySound As Boolean
        Public Property TooltipDuration As Integer
        Public ReadOnly Property Style As New StyleSettings
        Public ReadOnly Property StyleDesc As New StyleSettings
        Public ReadOnly Property StyleTitle As New StyleSettings
    End Class

    Public Class StyleManager
        Inherits Component
        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub
        Public Property ManagerColorTint As Color
        ''' <summary>
        ''' ManagerStyle is only stored here and changes nothing on screen, whereas the real
        ''' StyleManager restyles the DotNetBar controls of the application when it is set.
        ''' </summary>
        Public Property ManagerStyle As eStyle
        Public Property MetroColorParameters As Metro.ColorTables.MetroColorGeneratorParameters
    End Class

    Public Class LabelX
        Inherits Label
    End Class

    Namespace Controls

        Public Class SideNav
            Inherits Panel
            Public ReadOnly Property Items As New List(Of BaseItem)
            Public Property Alignment As eSideAlignment
            Public Property DisabledBackColor As Color
            Public Property ItemPaddingBottom As Integer
            Public Property ItemPaddingTop As Integer
            Public Property ThemeAware As Boolean
        End Class

        Public Class ReflectionImage
            Inherits PictureBox
        End Class

    End Namespace

    Namespace Metro.ColorTables

        Public Class MetroColorGeneratorParameters
            ' The colours only tint the real library's drawing, which this stand-in does not do.
            Public Sub New(ByVal canvasColor As Color, ByVal baseColor As Color)
            End Sub
        End Class

    End Namespace

End Namespace
