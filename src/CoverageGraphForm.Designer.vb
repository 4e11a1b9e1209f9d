Partial Class CoverageGraphForm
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CoverageGraphForm))
        Me.bnRefresh = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'bnRefresh
        '
        Me.bnRefresh.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.bnRefresh.Location = New System.Drawing.Point(536, 8)
        Me.bnRefresh.Name = "bnRefresh"
        Me.bnRefresh.Size = New System.Drawing.Size(56, 23)
        Me.bnRefresh.TabIndex = 0
        Me.bnRefresh.Text = "Refresh"
        Me.bnRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'fgraph2
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(600, 124)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.bnRefresh})
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "fgraph2"
        Me.ShowInTaskbar = False
        Me.Text = "fgraph2"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents bnRefresh As System.Windows.Forms.Button

End Class
