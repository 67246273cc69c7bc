<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits Divelements.SandRibbon.RibbonForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim StripLayout1 As Divelements.SandRibbon.StripLayout
        Dim StripLayout2 As Divelements.SandRibbon.StripLayout
        Dim RibbonRenderer1 As Divelements.SandRibbon.Rendering.RibbonRenderer = New Divelements.SandRibbon.Rendering.RibbonRenderer()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Label1 = New Divelements.SandRibbon.Label()
        Me.ComboBox1 = New Divelements.SandRibbon.ComboBox()
        Me.Button1 = New Divelements.SandRibbon.Button()
        Me.Label2 = New Divelements.SandRibbon.Label()
        Me.ComboBox2 = New Divelements.SandRibbon.ComboBox()
        Me.Button2 = New Divelements.SandRibbon.Button()
        Me.RibbonManager1 = New Divelements.SandRibbon.RibbonManager(Me.components)
        Me.Ribbon1 = New Divelements.SandRibbon.Ribbon()
        Me.ApplicationMenu1 = New Divelements.SandRibbon.ApplicationMenu()
        Me.MainMenuItem1 = New Divelements.SandRibbon.MainMenuItem()
        Me.RibbonTab1 = New Divelements.SandRibbon.RibbonTab()
        Me.RibbonChunk2 = New Divelements.SandRibbon.RibbonChunk()
        Me.WindowsComboBox1 = New Divelements.SandRibbon.WindowsComboBox()
        Me.RibbonChunk1 = New Divelements.SandRibbon.RibbonChunk()
        Me.RibbonChunk5 = New Divelements.SandRibbon.RibbonChunk()
        Me.Button3 = New Divelements.SandRibbon.Button()
        Me.QuickAccessToolBar1 = New Divelements.SandRibbon.QuickAccessToolBar()
        Me.Label3 = New Divelements.SandRibbon.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        StripLayout1 = New Divelements.SandRibbon.StripLayout()
        StripLayout2 = New Divelements.SandRibbon.StripLayout()
        Me.Ribbon1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StripLayout1
        '
        StripLayout1.Items.AddRange(New Divelements.SandRibbon.WidgetBase() {Me.Label1, Me.ComboBox1, Me.Button1})
        '
        'Label1
        '
        Me.Label1.Text = "Start Date"
        '
        'ComboBox1
        '
        Me.ComboBox1.Guid = New System.Guid("2eb663d3-89d9-4a34-90bb-d5021adac499")
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.Calendar_scheduleHS
        '
        'StripLayout2
        '
        StripLayout2.Items.AddRange(New Divelements.SandRibbon.WidgetBase() {Me.Label2, Me.ComboBox2, Me.Button2})
        '
        'Label2
        '
        Me.Label2.Text = "  End Date"
        '
        'ComboBox2
        '
        Me.ComboBox2.Guid = New System.Guid("cfdfe9d0-f49f-45d9-900e-849455b5deb1")
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.Calendar_scheduleHS
        '
        'RibbonManager1
        '
        Me.RibbonManager1.OwnerForm = Me
        RibbonRenderer1.ColorScheme = Divelements.SandRibbon.Rendering.Office2007ColorScheme.Blue
        Me.RibbonManager1.Renderer = RibbonRenderer1
        '
        'Ribbon1
        '
        Me.Ribbon1.ApplicationImage = My.Resources.Resources.callbacks30
        Me.Ribbon1.ApplicationMenu = Me.ApplicationMenu1
        Me.Ribbon1.ApplicationToolTip = New Divelements.SandRibbon.SuperToolTip("File", "Click here to see everything you can do with your document.", Nothing, True)
        Me.Ribbon1.Controls.Add(Me.RibbonTab1)
        Me.Ribbon1.Location = New System.Drawing.Point(3, 3)
        Me.Ribbon1.Manager = Me.RibbonManager1
        Me.Ribbon1.Name = "Ribbon1"
        Me.Ribbon1.Size = New System.Drawing.Size(1018, 145)
        Me.Ribbon1.TabIndex = 0
        Me.Ribbon1.ToolBar = Me.QuickAccessToolBar1
        '
        'ApplicationMenu1
        '
        Me.ApplicationMenu1.ExitButtonImage = CType(resources.GetObject("ApplicationMenu1.ExitButtonImage"), System.Drawing.Image)
        Me.ApplicationMenu1.Items.AddRange(New Divelements.SandRibbon.WidgetBase() {Me.MainMenuItem1})
        Me.ApplicationMenu1.OptionsButtonImage = CType(resources.GetObject("ApplicationMenu1.OptionsButtonImage"), System.Drawing.Image)
        '
        'MainMenuItem1
        '
        Me.MainMenuItem1.Text = "MainMenuItem1"
        '
        'RibbonTab1
        '
        Me.RibbonTab1.Chunks.AddRange(New Divelements.SandRibbon.WidgetBase() {Me.RibbonChunk2, Me.RibbonChunk1, Me.RibbonChunk5})
        Me.RibbonTab1.Location = New System.Drawing.Point(1, 52)
        Me.RibbonTab1.Manager = Me.RibbonManager1
        Me.RibbonTab1.Name = "RibbonTab1"
        Me.RibbonTab1.Size = New System.Drawing.Size(1016, 90)
        Me.RibbonTab1.TabIndex = 0
        Me.RibbonTab1.Text = "Calls Report V2.1"
        '
        'RibbonChunk2
        '
        Me.RibbonChunk2.Items.AddRange(New Divelements.SandRibbon.WidgetBase() {Me.WindowsComboBox1})
        Me.RibbonChunk2.Text = "Team Selection"
        '
        'WindowsComboBox1
        '
        Me.WindowsComboBox1.ControlWidth = 121
        Me.WindowsComboBox1.Margin = New Divelements.SandRibbon.WidgetEdges(10, 0, 5, 0)
        Me.WindowsComboBox1.Text = "Select Team"
        '
        'RibbonChunk1
        '
        Me.RibbonChunk1.Items.AddRange(New Divelements.SandRibbon.WidgetBase() {StripLayout1, StripLayout2})
        Me.RibbonChunk1.LayoutDirection = Divelements.SandRibbon.LayoutDirection.Vertical
        Me.RibbonChunk1.Padding = New Divelements.SandRibbon.WidgetEdges(10, 4, 6, 4)
        Me.RibbonChunk1.Text = "Select Report Period"
        '
        'RibbonChunk5
        '
        Me.RibbonChunk5.Items.AddRange(New Divelements.SandRibbon.WidgetBase() {Me.Button3})
        Me.RibbonChunk5.Text = "Report"
        '
        'Button3
        '
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.Margin = New Divelements.SandRibbon.WidgetEdges(10, 0, 10, 0)
        Me.Button3.Text = "Show Report"
        Me.Button3.TextContentRelation = Divelements.SandRibbon.TextContentRelation.Vertical
        '
        'QuickAccessToolBar1
        '
        Me.QuickAccessToolBar1.Items.AddRange(New Divelements.SandRibbon.WidgetBase() {Me.Label3})
        '
        'Label3
        '
        Me.Label3.Text = "Version 2.1"
        '
        'DataGridView1
        '
        Me.DataGridView1.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(3, 148)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(1018, 312)
        Me.DataGridView1.TabIndex = 1
        '
        'Form1
        '
        Me.ApplicationText = "Calls Report"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 463)
        Me.ControlBox = False
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Ribbon1)
        Me.Name = "Form1"
        Me.Ribbon1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RibbonManager1 As Divelements.SandRibbon.RibbonManager
    Friend WithEvents Ribbon1 As Divelements.SandRibbon.Ribbon
    Friend WithEvents RibbonTab1 As Divelements.SandRibbon.RibbonTab
    Friend WithEvents RibbonChunk1 As Divelements.SandRibbon.RibbonChunk
    Friend WithEvents QuickAccessToolBar1 As Divelements.SandRibbon.QuickAccessToolBar
    Friend WithEvents ApplicationMenu1 As Divelements.SandRibbon.ApplicationMenu
    Friend WithEvents MainMenuItem1 As Divelements.SandRibbon.MainMenuItem
    Friend WithEvents ComboBox1 As Divelements.SandRibbon.ComboBox
    Friend WithEvents Button1 As Divelements.SandRibbon.Button
    Friend WithEvents ComboBox2 As Divelements.SandRibbon.ComboBox
    Friend WithEvents Button2 As Divelements.SandRibbon.Button
    Friend WithEvents Label1 As Divelements.SandRibbon.Label
    Friend WithEvents Label2 As Divelements.SandRibbon.Label
    Friend WithEvents Label3 As Divelements.SandRibbon.Label
    Friend WithEvents RibbonChunk5 As Divelements.SandRibbon.RibbonChunk
    Friend WithEvents Button3 As Divelements.SandRibbon.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents BindingSource1 As System.Windows.Forms.BindingSource
    Friend WithEvents RibbonChunk2 As Divelements.SandRibbon.RibbonChunk
    Friend WithEvents WindowsComboBox1 As Divelements.SandRibbon.WindowsComboBox

End Class
