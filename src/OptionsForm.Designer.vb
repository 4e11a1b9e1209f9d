Partial Class OptionsForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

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
    Friend WithEvents gb1 As System.Windows.Forms.GroupBox
    Friend WithEvents PurgeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents DayListBox As System.Windows.Forms.ListBox
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents Cncl As System.Windows.Forms.Button
    Friend WithEvents rbLandscape As System.Windows.Forms.RadioButton
    Friend WithEvents PortraitRadio As System.Windows.Forms.RadioButton
    Friend WithEvents lblPurge As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.DayListBox = New System.Windows.Forms.ListBox
        Me.OkButton = New System.Windows.Forms.Button
        Me.Cncl = New System.Windows.Forms.Button
        Me.PortraitRadio = New System.Windows.Forms.RadioButton
        Me.rbLandscape = New System.Windows.Forms.RadioButton
        Me.gb1 = New System.Windows.Forms.GroupBox
        Me.lblPurge = New System.Windows.Forms.Label
        Me.PurgeComboBox = New System.Windows.Forms.ComboBox
        Me.gb1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "First Day of Week"
        '
        'DayListBox
        '
        Me.DayListBox.Enabled = False
        Me.DayListBox.Location = New System.Drawing.Point(8, 30)
        Me.DayListBox.Name = "ListBox1"
        Me.DayListBox.Size = New System.Drawing.Size(96, 95)
        Me.DayListBox.TabIndex = 2
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(8, 184)
        Me.OkButton.Name = "Okay"
        Me.OkButton.TabIndex = 3
        Me.OkButton.Text = "OK"
        '
        'Cncl
        '
        Me.Cncl.Location = New System.Drawing.Point(208, 184)
        Me.Cncl.Name = "Cncl"
        Me.Cncl.TabIndex = 4
        Me.Cncl.Text = "Cancel"
        '
        'PortraitRadio
        '
        Me.PortraitRadio.Location = New System.Drawing.Point(8, 16)
        Me.PortraitRadio.Name = "rbPortrait"
        Me.PortraitRadio.TabIndex = 5
        Me.PortraitRadio.Text = "Portrait"
        '
        'rbLandscape
        '
        Me.rbLandscape.Checked = True
        Me.rbLandscape.Location = New System.Drawing.Point(8, 40)
        Me.rbLandscape.Name = "rbLandscape"
        Me.rbLandscape.TabIndex = 6
        Me.rbLandscape.TabStop = True
        Me.rbLandscape.Text = "Landscape"
        '
        'gb1
        '
        Me.gb1.Controls.AddRange(New System.Windows.Forms.Control() {Me.PortraitRadio, Me.rbLandscape})
        Me.gb1.Location = New System.Drawing.Point(112, 56)
        Me.gb1.Name = "gb1"
        Me.gb1.Size = New System.Drawing.Size(168, 72)
        Me.gb1.TabIndex = 7
        Me.gb1.TabStop = False
        Me.gb1.Text = "Default Schedule Orientation"
        '
        'lblPurge
        '
        Me.lblPurge.Location = New System.Drawing.Point(32, 136)
        Me.lblPurge.Name = "lblPurge"
        Me.lblPurge.Size = New System.Drawing.Size(144, 23)
        Me.lblPurge.TabIndex = 8
        Me.lblPurge.Text = "Purge Old Schedules after"
        Me.lblPurge.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PurgeComboBox
        '
        Me.PurgeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PurgeComboBox.Items.AddRange(New Object() {"12 months", "9 months", "6 months", "3 months"})
        Me.PurgeComboBox.Location = New System.Drawing.Point(176, 136)
        Me.PurgeComboBox.Name = "cbxPurge"
        Me.PurgeComboBox.Size = New System.Drawing.Size(104, 21)
        Me.PurgeComboBox.TabIndex = 9
        '
        'OptionsForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(290, 216)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.PurgeComboBox, Me.lblPurge, Me.gb1, Me.Cncl, Me.OkButton, Me.DayListBox, Me.Label1})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Options"
        Me.gb1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
