' Stand-in for the ribbon control library (Divelements.SandRibbon): its widgets, each shown by a
' plain Windows Forms control, with only the members CallsReport uses.
Public Enum LayoutDirection
    Horizontal
    Vertical
End Enum

Public Enum TextContentRelation
    Horizontal
    Vertical
End Enum

Public Structure WidgetEdges
    Public Left, Top, Right, Bottom As Integer

    Public Sub New(ByVal left As Integer, ByVal top As Integer, ByVal right As Integer, ByVal bottom As Integer)
        Me.Left = left
        Me.Top = top
        Me.Right = right
        Me.Bottom = bottom
    End Sub

    Friend Function ToPadding() As Padding
        Return New Padding(Left, Top, Right, Bottom)
    End Function
End Structure

''' <summary>
''' Items of a tab, chunk or strip; each one added shows its control in the owner's panel, when
''' there is one.
''' </summary>
Public Class WidgetCollection
    Inherits System.Collections.ObjectModel.Collection(Of WidgetBase)

    Private ReadOnly panel As Control

    Friend Sub New(ByVal panel As Control)
        Me.panel = panel
    End Sub

    Public Sub AddRange(ByVal widgets As WidgetBase())
        For Each widget As WidgetBase In widgets
            Add(widget)
        Next
    End Sub

    Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As WidgetBase)
        MyBase.InsertItem(index, item)
        If panel IsNot Nothing Then panel.Controls.Add(item.Host)
    End Sub
End Class

Public Class WidgetBase
    Friend ReadOnly Host As Control
    Private edges As WidgetEdges

    Protected Sub New(ByVal host As Control)
        Me.Host = host
        host.AutoSize = True
    End Sub

    Public Property Text As String
        Get
            Return Host.Text
        End Get
        Set(ByVal value As String)
            Host.Text = value
        End Set
    End Property

    Public Property Margin As WidgetEdges
        Get
            Return edges
        End Get
        Set(ByVal value As WidgetEdges)
            edges = value
            Host.Margin = value.ToPadding()
        End Set
    End Property
End Class

Public Class Label
    Inherits WidgetBase

    Public Sub New()
        MyBase.New(New System.Windows.Forms.Label With {.Anchor = AnchorStyles.Left})
    End Sub
End Class

Public Class MainMenuItem
    Inherits WidgetBase

    Public Sub New()
        MyBase.New(New System.Windows.Forms.Label)
    End Sub
End Class

''' <summary>
''' A click, or PerformActivate, raises Activate.
''' </summary>
Public Class Button
    Inherits WidgetBase

    Public Event Activate As EventHandler
    Public Property Checked As Boolean

    Public Sub New()
        MyBase.New(New System.Windows.Forms.Button)
        AddHandler Host.Click, Sub(sender, e) PerformActivate()
    End Sub

    Public Property Image As Image
        Get
            Return CType(Host, System.Windows.Forms.Button).Image
        End Get
        Set(ByVal value As Image)
            CType(Host, System.Windows.Forms.Button).Image = value
        End Set
    End Property

    Public Property TextContentRelation As TextContentRelation
        Get
            Return If(CType(Host, System.Windows.Forms.Button).TextImageRelation = TextImageRelation.ImageAboveText, TextContentRelation.Vertical, TextContentRelation.Horizontal)
        End Get
        Set(ByVal value As TextContentRelation)
            CType(Host, System.Windows.Forms.Button).TextImageRelation = If(value = TextContentRelation.Vertical, TextImageRelation.ImageAboveText, TextImageRelation.ImageBeforeText)
        End Set
    End Property

    Public Sub PerformActivate()
        RaiseEvent Activate(Me, EventArgs.Empty)
    End Sub
End Class

''' <summary>
''' A text box whose Value is the text shown; it can be typed in only when Editable.
''' </summary>
Public Class ComboBox
    Inherits WidgetBase

    Public Property Guid As Guid

    Public Sub New()
        MyBase.New(New TextBox With {.Width = 100, .ReadOnly = True})
    End Sub

    Public Property Editable As Boolean
        Get
            Return Not CType(Host, TextBox).ReadOnly
        End Get
        Set(ByVal value As Boolean)
            CType(Host, TextBox).ReadOnly = Not value
        End Set
    End Property

    Public Property Value As String
        Get
            Return Host.Text
        End Get
        Set(ByVal value As String)
            Host.Text = value
        End Set
    End Property
End Class

''' <summary>
''' Hosts a Windows Forms ComboBox and raises SelectedIndexChanged when its selection changes.
''' </summary>
Public Class WindowsComboBox
    Inherits WidgetBase

    Public Event SelectedIndexChanged As EventHandler

    Public Sub New()
        MyBase.New(New System.Windows.Forms.ComboBox)
        AddHandler ComboBox.SelectedIndexChanged, Sub(sender, e) RaiseEvent SelectedIndexChanged(Me, e)
    End Sub

    Public ReadOnly Property ComboBox As System.Windows.Forms.ComboBox
        Get
            Return CType(Host, System.Windows.Forms.ComboBox)
        End Get
    End Property

    Public ReadOnly Property Items As System.Windows.Forms.ComboBox.ObjectCollection
        Get
            Return ComboBox.Items
        End Get
    End Property

    Public Property Enabled As Boolean
        Get
            Return Host.Enabled
        End Get
        Set(ByVal value As Boolean)
            Host.Enabled = value
        End Set
    End Property

    Public Property ControlWidth As Integer
        Get
            Return Host.Width
        End Get
        Set(ByVal value As Integer)
            Host.AutoSize = False
            Host.Width = value
        End Set
    End Property
End Class

''' <summary>
''' A row of widgets.
''' </summary>
Public Class StripLayout
    Inherits WidgetBase

    Public ReadOnly Property Items As WidgetCollection

    Public Sub New()
        MyBase.New(New FlowLayoutPanel With {.WrapContents = False, .AutoSizeMode = AutoSizeMode.GrowAndShrink})
        Items = New WidgetCollection(Host)
    End Sub
End Class

''' <summary>
''' A captioned group of widgets, laid out in a row or, when Vertical, a column.
''' </summary>
Public Class RibbonChunk
    Inherits WidgetBase

    Private ReadOnly panel As New FlowLayoutPanel With {.Location = New Point(3, 16), .AutoSize = True, .WrapContents = False, .AutoSizeMode = AutoSizeMode.GrowAndShrink}
    Private edges As WidgetEdges

    Public ReadOnly Property Items As WidgetCollection

    Public Sub New()
        MyBase.New(New GroupBox With {.AutoSizeMode = AutoSizeMode.GrowAndShrink})
        Host.Controls.Add(panel)
        Items = New WidgetCollection(panel)
    End Sub

    Public Property LayoutDirection As LayoutDirection
        Get
            Return If(panel.FlowDirection = FlowDirection.TopDown, LayoutDirection.Vertical, LayoutDirection.Horizontal)
        End Get
        Set(ByVal value As LayoutDirection)
            panel.FlowDirection = If(value = LayoutDirection.Vertical, FlowDirection.TopDown, FlowDirection.LeftToRight)
        End Set
    End Property

    Public Property Padding As WidgetEdges
        Get
            Return edges
        End Get
        Set(ByVal value As WidgetEdges)
            edges = value
            panel.Padding = value.ToPadding()
        End Set
    End Property
End Class
