' Stand-in for the ribbon control library (Divelements.SandRibbon): the form, ribbon, tab and
' their manager, over plain Windows Forms controls, with only the members CallsReport uses.
Public Class RibbonForm
    Inherits Form

    Public Property ApplicationText As String
        Get
            Return Text
        End Get
        Set(ByVal value As String)
            Text = value
        End Set
    End Property
End Class

Public Class RibbonManager
    Inherits Component

    Public Property OwnerForm As Form
    Public Property Renderer As Rendering.RibbonRenderer

    Public Sub New(ByVal container As IContainer)
        container.Add(Me)
    End Sub
End Class

''' <summary>
''' Docked at the top of its form; shows the tab added to its Controls.
''' </summary>
Public Class Ribbon
    Inherits Panel

    Public Property ApplicationImage As Image
    Public Property ApplicationMenu As ApplicationMenu
    Public Property ApplicationToolTip As SuperToolTip
    Public Property Manager As RibbonManager
    Public Property ToolBar As QuickAccessToolBar

    Public Sub New()
        Dock = DockStyle.Top
    End Sub
End Class

''' <summary>
''' Lays its chunks out from left to right.
''' </summary>
Public Class RibbonTab
    Inherits FlowLayoutPanel

    Public ReadOnly Property Chunks As WidgetCollection
    Public Property Manager As RibbonManager

    Public Sub New()
        Dock = DockStyle.Fill
        WrapContents = False
        Chunks = New WidgetCollection(Me)
    End Sub
End Class

Public Class ApplicationMenu
    Public Property ExitButtonImage As Image
    Public Property OptionsButtonImage As Image
    Public ReadOnly Property Items As New WidgetCollection(Nothing)
End Class

Public Class QuickAccessToolBar
    Public ReadOnly Property Items As New WidgetCollection(Nothing)
End Class

Public Class SuperToolTip
    ' Nothing in CallsReport reads a tooltip back, so its values are not kept.
    Public Sub New(ByVal title As String, ByVal text As String, ByVal image As Image, ByVal showTitle As Boolean)
    End Sub
End Class

Namespace Rendering
    Public Enum Office2007ColorScheme
        Blue
    End Enum

    Public Class RibbonRenderer
        Public Property ColorScheme As Office2007ColorScheme
    End Class
End Namespace
