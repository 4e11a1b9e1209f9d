Partial Class AvailabilityForm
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

    Friend WithEvents ThursdayRadio As System.Windows.Forms.RadioButton
    Friend WithEvents WednesdayRadio As System.Windows.Forms.RadioButton
    Friend WithEvents TuesdayRadio As System.Windows.Forms.RadioButton
    Friend WithEvents MondayRadio As System.Windows.Forms.RadioButton
    Friend WithEvents SundayRadio As System.Windows.Forms.RadioButton
    Friend WithEvents SaturdayRadio As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ClockPicture As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DayOffButton As System.Windows.Forms.Button
    Friend WithEvents FullAvailButton As System.Windows.Forms.Button
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents CancelFormButton As System.Windows.Forms.Button
    Friend WithEvents SaturdayLabel As System.Windows.Forms.Label
    Friend WithEvents FridayLabel As System.Windows.Forms.Label
    Friend WithEvents ThursdayLabel As System.Windows.Forms.Label
    Friend WithEvents WednesdayLabel As System.Windows.Forms.Label
    Friend WithEvents TuesdayLabel As System.Windows.Forms.Label
    Friend WithEvents MondayLabel As System.Windows.Forms.Label
    Friend WithEvents SundayLabel As System.Windows.Forms.Label
    Friend WithEvents FridayRadio As System.Windows.Forms.RadioButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ClockPicture = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SundayRadio = New System.Windows.Forms.RadioButton()
        Me.MondayRadio = New System.Windows.Forms.RadioButton()
        Me.TuesdayRadio = New System.Windows.Forms.RadioButton()
        Me.WednesdayRadio = New System.Windows.Forms.RadioButton()
        Me.ThursdayRadio = New System.Windows.Forms.RadioButton()
        Me.FridayRadio = New System.Windows.Forms.RadioButton()
        Me.SaturdayRadio = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.SundayLabel = New System.Windows.Forms.Label()
        Me.MondayLabel = New System.Windows.Forms.Label()
        Me.TuesdayLabel = New System.Windows.Forms.Label()
        Me.WednesdayLabel = New System.Windows.Forms.Label()
        Me.ThursdayLabel = New System.Windows.Forms.Label()
        Me.FridayLabel = New System.Windows.Forms.Label()
        Me.SaturdayLabel = New System.Windows.Forms.Label()
        Me.DayOffButton = New System.Windows.Forms.Button()
        Me.FullAvailButton = New System.Windows.Forms.Button()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.CancelFormButton = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ClockPicture
        '
        Me.ClockPicture.BackColor = System.Drawing.SystemColors.Window
        Me.ClockPicture.Location = New System.Drawing.Point(216, 40)
        Me.ClockPicture.Name = "pbxClock"
        Me.ClockPicture.Size = New System.Drawing.Size(136, 120)
        Me.ClockPicture.TabIndex = 0
        Me.ClockPicture.TabStop = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Window
        Me.Label1.Location = New System.Drawing.Point(248, 88)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 23)
        Me.Label1.TabIndex = 1
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SundayRadio
        '
        Me.SundayRadio.Checked = True
        Me.SundayRadio.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.SundayRadio.Location = New System.Drawing.Point(8, 40)
        Me.SundayRadio.Name = "rbSunday"
        Me.SundayRadio.Size = New System.Drawing.Size(72, 24)
        Me.SundayRadio.TabIndex = 0
        Me.SundayRadio.TabStop = True
        Me.SundayRadio.Text = "Sunday"
        '
        'MondayRadio
        '
        Me.MondayRadio.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.MondayRadio.Location = New System.Drawing.Point(8, 64)
        Me.MondayRadio.Name = "rbMonday"
        Me.MondayRadio.Size = New System.Drawing.Size(72, 24)
        Me.MondayRadio.TabIndex = 1
        Me.MondayRadio.Text = "Monday"
        '
        'TuesdayRadio
        '
        Me.TuesdayRadio.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.TuesdayRadio.Location = New System.Drawing.Point(8, 88)
        Me.TuesdayRadio.Name = "rbTuesday"
        Me.TuesdayRadio.Size = New System.Drawing.Size(72, 24)
        Me.TuesdayRadio.TabIndex = 2
        Me.TuesdayRadio.Text = "Tuesday"
        '
        'WednesdayRadio
        '
        Me.WednesdayRadio.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.WednesdayRadio.Location = New System.Drawing.Point(8, 112)
        Me.WednesdayRadio.Name = "rbWensday"
        Me.WednesdayRadio.Size = New System.Drawing.Size(72, 24)
        Me.WednesdayRadio.TabIndex = 3
        Me.WednesdayRadio.Text = "Wensday"
        '
        'ThursdayRadio
        '
        Me.ThursdayRadio.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ThursdayRadio.Location = New System.Drawing.Point(8, 136)
        Me.ThursdayRadio.Name = "rbThursday"
        Me.ThursdayRadio.Size = New System.Drawing.Size(72, 24)
        Me.ThursdayRadio.TabIndex = 4
        Me.ThursdayRadio.Text = "Thursday"
        '
        'FridayRadio
        '
        Me.FridayRadio.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.FridayRadio.Location = New System.Drawing.Point(8, 160)
        Me.FridayRadio.Name = "rbFriday"
        Me.FridayRadio.Size = New System.Drawing.Size(72, 24)
        Me.FridayRadio.TabIndex = 5
        Me.FridayRadio.Text = "Friday"
        '
        'SaturdayRadio
        '
        Me.SaturdayRadio.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.SaturdayRadio.Location = New System.Drawing.Point(8, 184)
        Me.SaturdayRadio.Name = "rbSaturday"
        Me.SaturdayRadio.Size = New System.Drawing.Size(72, 24)
        Me.SaturdayRadio.TabIndex = 6
        Me.SaturdayRadio.Text = "Saturday"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.SundayLabel, Me.MondayLabel, Me.TuesdayLabel, Me.WednesdayLabel, Me.ThursdayLabel, Me.FridayLabel, Me.SaturdayLabel})
        Me.GroupBox1.Location = New System.Drawing.Point(0, 24)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(208, 192)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " Available Times"
        '
        'SundayLabel
        '
        Me.SundayLabel.Location = New System.Drawing.Point(80, 16)
        Me.SundayLabel.Name = "lbSunday"
        Me.SundayLabel.Size = New System.Drawing.Size(120, 23)
        Me.SundayLabel.TabIndex = 19
        Me.SundayLabel.Text = "Midnight to Midnight"
        Me.SundayLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MondayLabel
        '
        Me.MondayLabel.Location = New System.Drawing.Point(80, 40)
        Me.MondayLabel.Name = "lbMonday"
        Me.MondayLabel.Size = New System.Drawing.Size(120, 23)
        Me.MondayLabel.TabIndex = 18
        Me.MondayLabel.Text = "Midnight to Midnight"
        Me.MondayLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TuesdayLabel
        '
        Me.TuesdayLabel.Location = New System.Drawing.Point(80, 64)
        Me.TuesdayLabel.Name = "lbTuesday"
        Me.TuesdayLabel.Size = New System.Drawing.Size(120, 23)
        Me.TuesdayLabel.TabIndex = 17
        Me.TuesdayLabel.Text = "Midnight to Midnight"
        Me.TuesdayLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'WednesdayLabel
        '
        Me.WednesdayLabel.Location = New System.Drawing.Point(80, 88)
        Me.WednesdayLabel.Name = "lbWensday"
        Me.WednesdayLabel.Size = New System.Drawing.Size(120, 23)
        Me.WednesdayLabel.TabIndex = 16
        Me.WednesdayLabel.Text = "Midnight to Midnight"
        Me.WednesdayLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ThursdayLabel
        '
        Me.ThursdayLabel.Location = New System.Drawing.Point(80, 112)
        Me.ThursdayLabel.Name = "lbThursday"
        Me.ThursdayLabel.Size = New System.Drawing.Size(120, 23)
        Me.ThursdayLabel.TabIndex = 15
        Me.ThursdayLabel.Text = "Midnight to Midnight"
        Me.ThursdayLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FridayLabel
        '
        Me.FridayLabel.Location = New System.Drawing.Point(80, 136)
        Me.FridayLabel.Name = "lbFriday"
        Me.FridayLabel.Size = New System.Drawing.Size(120, 23)
        Me.FridayLabel.TabIndex = 14
        Me.FridayLabel.Text = "Midnight to Midnight"
        Me.FridayLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SaturdayLabel
        '
        Me.SaturdayLabel.Location = New System.Drawing.Point(80, 160)
        Me.SaturdayLabel.Name = "lbSaturday"
        Me.SaturdayLabel.Size = New System.Drawing.Size(120, 23)
        Me.SaturdayLabel.TabIndex = 13
        Me.SaturdayLabel.Text = "Midnight to Midnight"
        Me.SaturdayLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DayOffButton
        '
        Me.DayOffButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.DayOffButton.Location = New System.Drawing.Point(240, 168)
        Me.DayOffButton.Name = "bDayOff"
        Me.DayOffButton.Size = New System.Drawing.Size(88, 23)
        Me.DayOffButton.TabIndex = 7
        Me.DayOffButton.Text = "Day Off"
        '
        'FullAvailButton
        '
        Me.FullAvailButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.FullAvailButton.Location = New System.Drawing.Point(240, 192)
        Me.FullAvailButton.Name = "bFullAvail"
        Me.FullAvailButton.Size = New System.Drawing.Size(88, 23)
        Me.FullAvailButton.TabIndex = 8
        Me.FullAvailButton.Text = "Full Availability"
        '
        'OkButton
        '
        Me.OkButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.OkButton.Location = New System.Drawing.Point(64, 224)
        Me.OkButton.Name = "btOK"
        Me.OkButton.TabIndex = 9
        Me.OkButton.Text = "OK"
        '
        'CancelFormButton
        '
        Me.CancelFormButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CancelFormButton.Location = New System.Drawing.Point(216, 224)
        Me.CancelFormButton.Name = "btCancel"
        Me.CancelFormButton.TabIndex = 11
        Me.CancelFormButton.Text = "Cancel"
        '
        'AvailabilityForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(360, 254)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.CancelFormButton, Me.OkButton, Me.FullAvailButton, Me.DayOffButton, Me.SaturdayRadio, Me.FridayRadio, Me.ThursdayRadio, Me.WednesdayRadio, Me.TuesdayRadio, Me.MondayRadio, Me.SundayRadio, Me.Label1, Me.ClockPicture, Me.GroupBox1})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.Name = "frmAvailable"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Availability"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
