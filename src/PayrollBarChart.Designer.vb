<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PayrollBarChart
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents ctmPrint As System.Windows.Forms.ContextMenu
    Friend WithEvents vsb1 As System.Windows.Forms.VScrollBar
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'This call is required by the Windows Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(PayrollBarChart))
        Me.ctmPrint = New System.Windows.Forms.ContextMenu
        Me.vsb1 = New System.Windows.Forms.VScrollBar
        Me.SuspendLayout()
        '
        'vsb1
        '
        Me.vsb1.Dock = System.Windows.Forms.DockStyle.Right
        Me.vsb1.Location = New System.Drawing.Point(439, 0)
        Me.vsb1.Name = "vsb1"
        Me.vsb1.Size = New System.Drawing.Size(17, 174)
        Me.vsb1.TabIndex = 0
        Me.vsb1.Visible = False
        '
        'fGraphs3
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(456, 174)
        Me.ContextMenu = Me.ctmPrint
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.vsb1})
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "fGraphs3"
        Me.ShowInTaskbar = False
        Me.Text = "Employee Payroll"
        Me.ResumeLayout(False)

    End Sub

End Class
