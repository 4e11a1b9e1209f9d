Partial Class DepartmentForm
    Inherits System.Windows.Forms.Form
    Friend WithEvents NewDeptTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DeptListView As System.Windows.Forms.ListView
    Friend WithEvents DeptToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents BudgetTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BudgetLabel As System.Windows.Forms.Label
    Friend WithEvents NewDeptLabel As System.Windows.Forms.Label
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents DeptCancelButton As System.Windows.Forms.Button
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents ApplyButton As System.Windows.Forms.Button
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Private components As System.ComponentModel.IContainer
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.NewDeptTextBox = New System.Windows.Forms.TextBox()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.DeptCancelButton = New System.Windows.Forms.Button()
        Me.ApplyButton = New System.Windows.Forms.Button()
        Me.AddButton = New System.Windows.Forms.Button()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.NewDeptLabel = New System.Windows.Forms.Label()
        Me.BudgetLabel = New System.Windows.Forms.Label()
        Me.BudgetTextBox = New System.Windows.Forms.TextBox()
        Me.DeptToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.DeptListView = New System.Windows.Forms.ListView()
        Me.SuspendLayout()
        '
        'tbNewDept
        '
        Me.NewDeptTextBox.Location = New System.Drawing.Point(53, 24)
        Me.NewDeptTextBox.MaxLength = 15
        Me.NewDeptTextBox.Name = "tbNewDept"
        Me.NewDeptTextBox.Size = New System.Drawing.Size(88, 20)
        Me.NewDeptTextBox.TabIndex = 0
        Me.NewDeptTextBox.Text = ""
        '
        'bnOkay
        '
        Me.OkButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.OkButton.Location = New System.Drawing.Point(8, 272)
        Me.OkButton.Name = "bnOkay"
        Me.OkButton.Size = New System.Drawing.Size(56, 23)
        Me.OkButton.TabIndex = 5
        Me.OkButton.Text = "OK"
        '
        'bnCancel
        '
        Me.DeptCancelButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.DeptCancelButton.Location = New System.Drawing.Point(72, 272)
        Me.DeptCancelButton.Name = "bnCancel"
        Me.DeptCancelButton.Size = New System.Drawing.Size(56, 23)
        Me.DeptCancelButton.TabIndex = 6
        Me.DeptCancelButton.Text = "Cancel"
        '
        'bnApply
        '
        Me.ApplyButton.Enabled = False
        Me.ApplyButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ApplyButton.Location = New System.Drawing.Point(136, 272)
        Me.ApplyButton.Name = "bnApply"
        Me.ApplyButton.Size = New System.Drawing.Size(56, 23)
        Me.ApplyButton.TabIndex = 7
        Me.ApplyButton.Text = "Apply"
        '
        'bnAdd
        '
        Me.AddButton.Enabled = False
        Me.AddButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.AddButton.Location = New System.Drawing.Point(8, 88)
        Me.AddButton.Name = "bnAdd"
        Me.AddButton.Size = New System.Drawing.Size(72, 23)
        Me.AddButton.TabIndex = 2
        Me.AddButton.Text = "Add"
        '
        'bnDelete
        '
        Me.DeleteButton.Enabled = False
        Me.DeleteButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.DeleteButton.Location = New System.Drawing.Point(120, 88)
        Me.DeleteButton.Name = "bnDelete"
        Me.DeleteButton.Size = New System.Drawing.Size(72, 23)
        Me.DeleteButton.TabIndex = 4
        Me.DeleteButton.Text = "Delete"
        '
        'llNewDept
        '
        Me.NewDeptLabel.Location = New System.Drawing.Point(53, 8)
        Me.NewDeptLabel.Name = "llNewDept"
        Me.NewDeptLabel.Size = New System.Drawing.Size(96, 16)
        Me.NewDeptLabel.TabIndex = 8
        Me.NewDeptLabel.Text = "New Department"
        '
        'llBudget
        '
        Me.BudgetLabel.Location = New System.Drawing.Point(53, 48)
        Me.BudgetLabel.Name = "llBudget"
        Me.BudgetLabel.Size = New System.Drawing.Size(80, 16)
        Me.BudgetLabel.TabIndex = 9
        Me.BudgetLabel.Text = "Weekly Budget"
        '
        'tbBudget
        '
        Me.BudgetTextBox.Location = New System.Drawing.Point(53, 64)
        Me.BudgetTextBox.MaxLength = 15
        Me.BudgetTextBox.Name = "tbBudget"
        Me.BudgetTextBox.Size = New System.Drawing.Size(88, 20)
        Me.BudgetTextBox.TabIndex = 1
        Me.BudgetTextBox.Text = ""
        '
        'lv1
        '
        Me.DeptListView.Location = New System.Drawing.Point(8, 120)
        Me.DeptListView.MultiSelect = False
        Me.DeptListView.Name = "lv1"
        Me.DeptListView.Size = New System.Drawing.Size(184, 144)
        Me.DeptListView.TabIndex = 10
        Me.DeptListView.TabStop = False
        Me.DeptListView.View = System.Windows.Forms.View.Details
        '
        'fDept
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(202, 304)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.DeptListView, Me.BudgetLabel, Me.BudgetTextBox, Me.NewDeptLabel, Me.DeleteButton, Me.AddButton, Me.ApplyButton, Me.DeptCancelButton, Me.OkButton, Me.NewDeptTextBox})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fDept"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Departments"
        Me.ResumeLayout(False)

    End Sub
End Class
