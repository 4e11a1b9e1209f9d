Partial Class PrintDayForm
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Friend WithEvents mc1 As System.Windows.Forms.MonthCalendar
    Friend WithEvents bnPrint As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.mc1 = New System.Windows.Forms.MonthCalendar
        Me.bnPrint = New System.Windows.Forms.Button
        Me.CloseButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'mc1
        '
        Me.mc1.CalendarDimensions = New System.Drawing.Size(2, 1)
        Me.mc1.Location = New System.Drawing.Point(8, 8)
        Me.mc1.MaxSelectionCount = 1
        Me.mc1.Name = "mc1"
        Me.mc1.TabIndex = 0
        '
        'bnPrint
        '
        Me.bnPrint.Location = New System.Drawing.Point(8, 176)
        Me.bnPrint.Name = "bnPrint"
        Me.bnPrint.TabIndex = 1
        Me.bnPrint.Text = "Print"
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.Location = New System.Drawing.Point(336, 176)
        Me.CloseButton.Name = "bnClose"
        Me.CloseButton.TabIndex = 2
        Me.CloseButton.Text = "Close"
        '
        'fPDay
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(418, 208)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.CloseButton, Me.bnPrint, Me.mc1})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "fPDay"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Print Day Schedule"
        Me.ResumeLayout(False)

    End Sub

End Class
