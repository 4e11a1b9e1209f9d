Partial Class LunchLengthForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents BeforeRadio As System.Windows.Forms.RadioButton
	Friend WithEvents rabafter As System.Windows.Forms.RadioButton
	Friend WithEvents rabmidshift As System.Windows.Forms.RadioButton
	Friend WithEvents nudmba As System.Windows.Forms.NumericUpDown
	Friend WithEvents MinutesLabel As System.Windows.Forms.Label
	Friend WithEvents nuddiff As System.Windows.Forms.NumericUpDown
	Friend WithEvents HoursLabel As System.Windows.Forms.Label
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents lblwhen As System.Windows.Forms.Label
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents gb1 As System.Windows.Forms.GroupBox
	Friend WithEvents LunchLengthUpDown As System.Windows.Forms.NumericUpDown
	Friend WithEvents btnOkay As System.Windows.Forms.Button
	Friend WithEvents lblLchlng As System.Windows.Forms.Label
	Friend WithEvents cbxAddLunch As System.Windows.Forms.CheckBox
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cbxAddLunch = New System.Windows.Forms.CheckBox
        Me.lblLchlng = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.LunchLengthUpDown = New System.Windows.Forms.NumericUpDown
        Me.rabmidshift = New System.Windows.Forms.RadioButton
        Me.BeforeRadio = New System.Windows.Forms.RadioButton
        Me.rabafter = New System.Windows.Forms.RadioButton
        Me.gb1 = New System.Windows.Forms.GroupBox
        Me.lblwhen = New System.Windows.Forms.Label
        Me.nuddiff = New System.Windows.Forms.NumericUpDown
        Me.HoursLabel = New System.Windows.Forms.Label
        Me.nudmba = New System.Windows.Forms.NumericUpDown
        Me.MinutesLabel = New System.Windows.Forms.Label
        Me.btnOkay = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        CType(Me.LunchLengthUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nuddiff, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudmba, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbxAddLunch
        '
        Me.cbxAddLunch.Checked = True
        Me.cbxAddLunch.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbxAddLunch.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cbxAddLunch.Location = New System.Drawing.Point(8, 8)
        Me.cbxAddLunch.Name = "cbxAddLunch"
        Me.cbxAddLunch.Size = New System.Drawing.Size(152, 24)
        Me.cbxAddLunch.TabIndex = 0
        Me.cbxAddLunch.Text = "Automatically Add Lunch"
        '
        'lblLchlng
        '
        Me.lblLchlng.Location = New System.Drawing.Point(8, 168)
        Me.lblLchlng.Name = "lblLchlng"
        Me.lblLchlng.Size = New System.Drawing.Size(100, 16)
        Me.lblLchlng.TabIndex = 1
        Me.lblLchlng.Text = "Lunch Length:"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(48, 192)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "minutes"
        '
        'LunchLengthUpDown
        '
        Me.LunchLengthUpDown.Increment = New Decimal(New Integer() {15, 0, 0, 0})
        Me.LunchLengthUpDown.Location = New System.Drawing.Point(8, 192)
        Me.LunchLengthUpDown.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.LunchLengthUpDown.Minimum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.LunchLengthUpDown.Name = "nudLchLng"
        Me.LunchLengthUpDown.ReadOnly = True
        Me.LunchLengthUpDown.Size = New System.Drawing.Size(40, 20)
        Me.LunchLengthUpDown.TabIndex = 6
        Me.LunchLengthUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.LunchLengthUpDown.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        Me.LunchLengthUpDown.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'rabmidshift
        '
        Me.rabmidshift.Checked = True
        Me.rabmidshift.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.rabmidshift.Location = New System.Drawing.Point(104, 32)
        Me.rabmidshift.Name = "rabmidshift"
        Me.rabmidshift.TabIndex = 1
        Me.rabmidshift.TabStop = True
        Me.rabmidshift.Text = "at midshift"
        '
        'BeforeRadio
        '
        Me.BeforeRadio.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BeforeRadio.Location = New System.Drawing.Point(104, 56)
        Me.BeforeRadio.Name = "rabbefore"
        Me.BeforeRadio.TabIndex = 3
        Me.BeforeRadio.Text = "before midshift"
        '
        'rabafter
        '
        Me.rabafter.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.rabafter.Location = New System.Drawing.Point(104, 80)
        Me.rabafter.Name = "rabafter"
        Me.rabafter.TabIndex = 4
        Me.rabafter.Text = "after midshift"
        '
        'gb1
        '
        Me.gb1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.gb1.Location = New System.Drawing.Point(104, 24)
        Me.gb1.Name = "gb1"
        Me.gb1.Size = New System.Drawing.Size(96, 80)
        Me.gb1.TabIndex = 12
        Me.gb1.TabStop = False
        Me.gb1.Visible = False
        '
        'lblwhen
        '
        Me.lblwhen.Location = New System.Drawing.Point(8, 112)
        Me.lblwhen.Name = "lblwhen"
        Me.lblwhen.Size = New System.Drawing.Size(152, 23)
        Me.lblwhen.TabIndex = 8
        Me.lblwhen.Text = "When shift is longer than:"
        '
        'nuddiff
        '
        Me.nuddiff.Increment = New Decimal(New Integer() {25, 0, 0, 131072})
        Me.nuddiff.Location = New System.Drawing.Point(8, 136)
        Me.nuddiff.Maximum = New Decimal(New Integer() {7, 0, 0, 0})
        Me.nuddiff.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nuddiff.Name = "nuddiff"
        Me.nuddiff.ReadOnly = True
        Me.nuddiff.Size = New System.Drawing.Size(48, 20)
        Me.nuddiff.TabIndex = 5
        Me.nuddiff.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nuddiff.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        Me.nuddiff.Value = New Decimal(New Integer() {7, 0, 0, 0})
        '
        'HoursLabel
        '
        Me.HoursLabel.Location = New System.Drawing.Point(56, 136)
        Me.HoursLabel.Name = "Label2"
        Me.HoursLabel.Size = New System.Drawing.Size(40, 16)
        Me.HoursLabel.TabIndex = 10
        Me.HoursLabel.Text = "hours"
        Me.HoursLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudmba
        '
        Me.nudmba.Increment = New Decimal(New Integer() {15, 0, 0, 0})
        Me.nudmba.Location = New System.Drawing.Point(8, 60)
        Me.nudmba.Maximum = New Decimal(New Integer() {90, 0, 0, 0})
        Me.nudmba.Minimum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.nudmba.Name = "nudmba"
        Me.nudmba.ReadOnly = True
        Me.nudmba.Size = New System.Drawing.Size(40, 20)
        Me.nudmba.TabIndex = 2
        Me.nudmba.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudmba.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        Me.nudmba.Value = New Decimal(New Integer() {15, 0, 0, 0})
        Me.nudmba.Visible = False
        '
        'MinutesLabel
        '
        Me.MinutesLabel.Location = New System.Drawing.Point(56, 60)
        Me.MinutesLabel.Name = "Label3"
        Me.MinutesLabel.Size = New System.Drawing.Size(48, 16)
        Me.MinutesLabel.TabIndex = 12
        Me.MinutesLabel.Text = "minutes"
        Me.MinutesLabel.Visible = False
        '
        'btnOkay
        '
        Me.btnOkay.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnOkay.Location = New System.Drawing.Point(128, 144)
        Me.btnOkay.Name = "btnOkay"
        Me.btnOkay.TabIndex = 13
        Me.btnOkay.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCancel.Location = New System.Drawing.Point(128, 184)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 14
        Me.btnCancel.Text = "Cancel"
        '
        'LunchLengthForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(210, 216)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnCancel, Me.btnOkay, Me.MinutesLabel, Me.nudmba, Me.HoursLabel, Me.nuddiff, Me.lblwhen, Me.rabafter, Me.BeforeRadio, Me.rabmidshift, Me.LunchLengthUpDown, Me.Label1, Me.lblLchlng, Me.cbxAddLunch, Me.gb1})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmLunch"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "AutoLunch"
        CType(Me.LunchLengthUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nuddiff, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudmba, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
