Partial Class OldSchedulesDialog
    Inherits System.Windows.Forms.Form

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

    Friend WithEvents DayListBox As System.Windows.Forms.ListBox
    Friend WithEvents EmployeeListBox As System.Windows.Forms.ListBox
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.DayListBox = New System.Windows.Forms.ListBox
        Me.EmployeeListBox = New System.Windows.Forms.ListBox
        Me.CloseButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'DayListBox
        '
        Me.DayListBox.Location = New System.Drawing.Point(8, 8)
        Me.DayListBox.Name = "DayListBox"
        Me.DayListBox.Size = New System.Drawing.Size(200, 238)
        Me.DayListBox.TabIndex = 0
        '
        'EmployeeListBox
        '
        Me.EmployeeListBox.Location = New System.Drawing.Point(216, 8)
        Me.EmployeeListBox.Name = "EmployeeListBox"
        Me.EmployeeListBox.Size = New System.Drawing.Size(320, 238)
        Me.EmployeeListBox.TabIndex = 1
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(461, 256)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.TabIndex = 2
        Me.CloseButton.Text = "Close"
        '
        'OldSchedulesDialog
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(544, 288)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.DayListBox, Me.EmployeeListBox, Me.CloseButton})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "OldSchedulesDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Old Schedules"
        Me.ResumeLayout(False)

    End Sub

End Class
