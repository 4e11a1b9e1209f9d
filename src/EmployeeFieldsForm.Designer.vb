<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EmployeeFieldsForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents clb1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents clb2 As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnPrint As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.clb1 = New System.Windows.Forms.CheckedListBox
        Me.clb2 = New System.Windows.Forms.CheckedListBox
        Me.btnPrint = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'clb1
        '
        Me.clb1.CheckOnClick = True
        Me.clb1.Location = New System.Drawing.Point(8, 8)
        Me.clb1.Name = "clb1"
        Me.clb1.Size = New System.Drawing.Size(136, 274)
        Me.clb1.TabIndex = 0
        '
        'clb2
        '
        Me.clb2.CheckOnClick = True
        Me.clb2.Items.AddRange(New Object() {"Department", "Address", "City", "State", "Zip Code", "SSN", "Birthdate", "Hire Date", "ID", "PayRate", "Telephone"})
        Me.clb2.Location = New System.Drawing.Point(152, 8)
        Me.clb2.Name = "clb2"
        Me.clb2.Size = New System.Drawing.Size(112, 169)
        Me.clb2.TabIndex = 1
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(168, 256)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.TabIndex = 2
        Me.btnPrint.Text = "Print"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(168, 224)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "Close"
        '
        'EmployeeFieldsForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(288, 294)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnClose, Me.btnPrint, Me.clb2, Me.clb1})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "fPrintEmp"
        Me.ShowInTaskbar = False
        Me.Text = "Employee Fields"
        Me.ResumeLayout(False)

    End Sub

End Class
