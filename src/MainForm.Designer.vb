Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents OperationsMenu As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents MenuItem21 As System.Windows.Forms.MenuItem
    Public WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Public WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents tbb1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents PrintButton As System.Windows.Forms.ToolBarButton
    Friend WithEvents CopyItem As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents PrintPreviewButton As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbb4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ttb5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents EditMenu As System.Windows.Forms.MenuItem
    Friend WithEvents GraphsMenu As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem23 As System.Windows.Forms.MenuItem
    Friend WithEvents ttb6 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ttb7 As System.Windows.Forms.ToolBarButton
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents ttb8 As System.Windows.Forms.ToolBarButton
    Friend Shadows WithEvents HelpButton As System.Windows.Forms.ToolBarButton
    Friend WithEvents MenuItem24 As System.Windows.Forms.MenuItem
    Friend WithEvents AutoLunchItem As System.Windows.Forms.MenuItem
    Friend WithEvents ttb10 As System.Windows.Forms.ToolBarButton
    Friend WithEvents MenuItem25 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem26 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem27 As System.Windows.Forms.MenuItem
    Friend WithEvents Help1 As System.Windows.Forms.HelpProvider
    Friend WithEvents MenuItem28 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem29 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem30 As System.Windows.Forms.MenuItem
    Friend WithEvents UseTemplateItem As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents HelpMenu As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents EmployeeGrid As System.Windows.Forms.DataGrid
    Friend WithEvents DepartmentsItem As System.Windows.Forms.MenuItem

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(MainForm))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem28 = New System.Windows.Forms.MenuItem
        Me.MenuItem21 = New System.Windows.Forms.MenuItem
        Me.MenuItem19 = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.MenuItem25 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.EditMenu = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.CopyItem = New System.Windows.Forms.MenuItem
        Me.MenuItem16 = New System.Windows.Forms.MenuItem
        Me.OperationsMenu = New System.Windows.Forms.MenuItem
        Me.MenuItem17 = New System.Windows.Forms.MenuItem
        Me.DepartmentsItem = New System.Windows.Forms.MenuItem
        Me.GraphsMenu = New System.Windows.Forms.MenuItem
        Me.MenuItem23 = New System.Windows.Forms.MenuItem
        Me.MenuItem26 = New System.Windows.Forms.MenuItem
        Me.MenuItem27 = New System.Windows.Forms.MenuItem
        Me.MenuItem29 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem24 = New System.Windows.Forms.MenuItem
        Me.UseTemplateItem = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.AutoLunchItem = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.HelpMenu = New System.Windows.Forms.MenuItem
        Me.MenuItem20 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem30 = New System.Windows.Forms.MenuItem
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.tbb1 = New System.Windows.Forms.ToolBarButton
        Me.PrintButton = New System.Windows.Forms.ToolBarButton
        Me.PrintPreviewButton = New System.Windows.Forms.ToolBarButton
        Me.tbb4 = New System.Windows.Forms.ToolBarButton
        Me.ttb5 = New System.Windows.Forms.ToolBarButton
        Me.ttb6 = New System.Windows.Forms.ToolBarButton
        Me.ttb7 = New System.Windows.Forms.ToolBarButton
        Me.ttb8 = New System.Windows.Forms.ToolBarButton
        Me.ttb10 = New System.Windows.Forms.ToolBarButton
        Me.HelpButton = New System.Windows.Forms.ToolBarButton
        Me.Help1 = New System.Windows.Forms.HelpProvider
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.EditMenu, Me.OperationsMenu, Me.GraphsMenu, Me.MenuItem4, Me.MenuItem3, Me.HelpMenu})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem2, Me.MenuItem28, Me.MenuItem21, Me.MenuItem19, Me.MenuItem10, Me.MenuItem25, Me.MenuItem9})
        Me.MenuItem1.Text = "&File"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 0
        Me.MenuItem2.Text = "New Schedule..."
        '
        'MenuItem28
        '
        Me.MenuItem28.Index = 1
        Me.MenuItem28.Text = "Old Schedule"
        '
        'MenuItem21
        '
        Me.MenuItem21.Enabled = False
        Me.MenuItem21.Index = 2
        Me.MenuItem21.Text = "Save"
        '
        'MenuItem19
        '
        Me.MenuItem19.Enabled = False
        Me.MenuItem19.Index = 3
        Me.MenuItem19.Text = "Save As Template..."
        '
        'MenuItem10
        '
        Me.MenuItem10.Enabled = False
        Me.MenuItem10.Index = 4
        Me.MenuItem10.Shortcut = System.Windows.Forms.Shortcut.CtrlP
        Me.MenuItem10.Text = "&Print Week Schedule..."
        '
        'MenuItem25
        '
        Me.MenuItem25.Index = 5
        Me.MenuItem25.Text = "Print Day Schedule..."
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 6
        Me.MenuItem9.Text = "E&xit"
        '
        'EditMenu
        '
        Me.EditMenu.Enabled = False
        Me.EditMenu.Index = 1
        Me.EditMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem14, Me.CopyItem, Me.MenuItem16})
        Me.EditMenu.Text = "&Edit"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 0
        Me.MenuItem14.Shortcut = System.Windows.Forms.Shortcut.CtrlX
        Me.MenuItem14.Text = "Cu&t"
        '
        'CopyItem
        '
        Me.CopyItem.Index = 1
        Me.CopyItem.Shortcut = System.Windows.Forms.Shortcut.CtrlC
        Me.CopyItem.Text = "&Copy"
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = 2
        Me.MenuItem16.Shortcut = System.Windows.Forms.Shortcut.CtrlV
        Me.MenuItem16.Text = "&Paste"
        '
        'OperationsMenu
        '
        Me.OperationsMenu.Index = 2
        Me.OperationsMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem17, Me.DepartmentsItem})
        Me.OperationsMenu.Text = "Operations"
        '
        'MenuItem17
        '
        Me.MenuItem17.Index = 0
        Me.MenuItem17.Text = "Personnel..."
        '
        'DepartmentsItem
        '
        Me.DepartmentsItem.Index = 1
        Me.DepartmentsItem.Text = "Departments..."
        '
        'GraphsMenu
        '
        Me.GraphsMenu.Index = 3
        Me.GraphsMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem23, Me.MenuItem26, Me.MenuItem27, Me.MenuItem29})
        Me.GraphsMenu.Text = "Graphs"
        '
        'MenuItem23
        '
        Me.MenuItem23.Index = 0
        Me.MenuItem23.Text = "Department Budgets"
        '
        'MenuItem26
        '
        Me.MenuItem26.Enabled = False
        Me.MenuItem26.Index = 1
        Me.MenuItem26.Text = "Coverage"
        '
        'MenuItem27
        '
        Me.MenuItem27.Enabled = False
        Me.MenuItem27.Index = 2
        Me.MenuItem27.Text = "Payroll by Employee"
        '
        'MenuItem29
        '
        Me.MenuItem29.Enabled = False
        Me.MenuItem29.Index = 3
        Me.MenuItem29.Text = "Total Hours per Day"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 4
        Me.MenuItem4.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem24, Me.UseTemplateItem, Me.MenuItem5, Me.AutoLunchItem})
        Me.MenuItem4.Text = "&Tools"
        '
        'MenuItem24
        '
        Me.MenuItem24.Enabled = False
        Me.MenuItem24.Index = 0
        Me.MenuItem24.Text = "Shifts..."
        '
        'UseTemplateItem
        '
        Me.UseTemplateItem.Enabled = False
        Me.UseTemplateItem.Index = 1
        Me.UseTemplateItem.Text = "Use Template..."
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 2
        Me.MenuItem5.Text = "O&ptions..."
        '
        'AutoLunchItem
        '
        Me.AutoLunchItem.Index = 3
        Me.AutoLunchItem.Text = "Auto&Lunch"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 5
        Me.MenuItem3.MdiList = True
        Me.MenuItem3.Text = "&Window"
        Me.MenuItem3.Visible = False
        '
        'HelpMenu
        '
        Me.HelpMenu.Index = 6
        Me.HelpMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem20, Me.MenuItem30, Me.MenuItem7})
        Me.HelpMenu.Text = "Help"
        '
        'MenuItem20
        '
        Me.MenuItem20.Index = 0
        Me.MenuItem20.Text = "Contents and Index"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 2
        Me.MenuItem7.Text = "About"
        '
        'MenuItem30
        '
        Me.MenuItem30.Index = 1
        Me.MenuItem30.Text = "Ordering Information"
        '
        'ToolBar1
        '
        Me.ToolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbb1, Me.PrintButton, Me.PrintPreviewButton, Me.tbb4, Me.ttb5, Me.ttb6, Me.ttb7, Me.ttb8, Me.ttb10, Me.HelpButton})
        Me.ToolBar1.ButtonSize = New System.Drawing.Size(24, 22)
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(496, 25)
        Me.ToolBar1.TabIndex = 1
        Me.ToolBar1.Wrappable = False
        '
        'PrintButton
        '
        Me.PrintButton.Enabled = False
        '
        'PrintPreviewButton
        '
        Me.PrintPreviewButton.Enabled = False
        '
        'tbb4
        '
        Me.tbb4.Enabled = False
        '
        'ttb5
        '
        Me.ttb5.Enabled = False
        '
        'ttb6
        '
        Me.ttb6.Enabled = False
        '
        'ttb7
        '
        Me.ttb7.Enabled = False
        Me.ttb7.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        '
        'ttb8
        '
        Me.ttb8.Enabled = False
        '
        'ttb10
        '
        Me.ttb10.Enabled = False
        Me.ttb10.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton
        '
        'Help1
        '
        Me.Help1.HelpNamespace = "Belsarel.chm"
        '
        'MainForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(496, 275)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ToolBar1})
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Menu = Me.MainMenu1
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Belsarel"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub

End Class
