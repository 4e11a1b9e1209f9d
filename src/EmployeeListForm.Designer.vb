Partial Public Class EmployeeListForm
    Inherits System.Windows.Forms.Form
    Friend WithEvents EmployeeList As System.Windows.Forms.ListBox
    Friend WithEvents AddEmp As System.Windows.Forms.Button
    Friend WithEvents EditEmp As System.Windows.Forms.Button
    Friend WithEvents DelEmp As System.Windows.Forms.Button
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents rtb1 As System.Windows.Forms.RichTextBox
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents DetailsContextMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents EmployeeCountLabel As System.Windows.Forms.Label

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.EmployeeList = New System.Windows.Forms.ListBox
        Me.AddEmp = New System.Windows.Forms.Button
        Me.EditEmp = New System.Windows.Forms.Button
        Me.DelEmp = New System.Windows.Forms.Button
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.rtb1 = New System.Windows.Forms.RichTextBox
        Me.DetailsContextMenu = New System.Windows.Forms.ContextMenu
        Me.btnPrint = New System.Windows.Forms.Button
        Me.EmployeeCountLabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'EmployeeList
        '
        Me.EmployeeList.Location = New System.Drawing.Point(8, 32)
        Me.EmployeeList.Name = "ListBox1"
        Me.EmployeeList.Size = New System.Drawing.Size(152, 264)
        Me.EmployeeList.TabIndex = 0
        '
        'AddEmp
        '
        Me.AddEmp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.AddEmp.Location = New System.Drawing.Point(208, 8)
        Me.AddEmp.Name = "AddEmp"
        Me.AddEmp.Size = New System.Drawing.Size(88, 24)
        Me.AddEmp.TabIndex = 1
        Me.AddEmp.Text = "Add..."
        '
        'EditEmp
        '
        Me.EditEmp.Enabled = False
        Me.EditEmp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.EditEmp.Location = New System.Drawing.Point(208, 40)
        Me.EditEmp.Name = "EditEmp"
        Me.EditEmp.Size = New System.Drawing.Size(88, 24)
        Me.EditEmp.TabIndex = 2
        Me.EditEmp.Text = "Edit..."
        '
        'DelEmp
        '
        Me.DelEmp.Enabled = False
        Me.DelEmp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.DelEmp.Location = New System.Drawing.Point(208, 72)
        Me.DelEmp.Name = "DelEmp"
        Me.DelEmp.Size = New System.Drawing.Size(88, 24)
        Me.DelEmp.TabIndex = 3
        Me.DelEmp.Text = "Delete"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Location = New System.Drawing.Point(8, 8)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(152, 21)
        Me.ComboBox1.TabIndex = 5
        '
        'btnOK
        '
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Location = New System.Drawing.Point(208, 273)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(88, 23)
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "OK"
        '
        'rtb1
        '
        Me.rtb1.BackColor = System.Drawing.SystemColors.Control
        Me.rtb1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtb1.ContextMenu = Me.DetailsContextMenu
        Me.rtb1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtb1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.rtb1.Location = New System.Drawing.Point(168, 136)
        Me.rtb1.Name = "rtb1"
        Me.rtb1.ReadOnly = True
        Me.rtb1.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.rtb1.Size = New System.Drawing.Size(176, 112)
        Me.rtb1.TabIndex = 7
        Me.rtb1.Text = ""
        '
        'btnPrint
        '
        Me.btnPrint.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnPrint.Location = New System.Drawing.Point(208, 104)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(88, 24)
        Me.btnPrint.TabIndex = 4
        Me.btnPrint.Text = "Print..."
        '
        'EmployeeCountLabel
        '
        Me.EmployeeCountLabel.Location = New System.Drawing.Point(208, 256)
        Me.EmployeeCountLabel.Name = "lbnumemps"
        Me.EmployeeCountLabel.Size = New System.Drawing.Size(100, 16)
        Me.EmployeeCountLabel.TabIndex = 8
        Me.EmployeeCountLabel.Text = "Employees:"
        '
        'EmployeeListForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(352, 312)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.EmployeeCountLabel, Me.btnPrint, Me.rtb1, Me.btnOK, Me.ComboBox1, Me.DelEmp, Me.EditEmp, Me.AddEmp, Me.EmployeeList})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.Name = "femplist"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Personnel"
        Me.ResumeLayout(False)

    End Sub

End Class
