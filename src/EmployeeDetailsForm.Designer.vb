Partial Class EmployeeDetailsForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.FirstNameLabel = New System.Windows.Forms.Label
        Me.MIlbl = New System.Windows.Forms.Label
        Me.Addresslbl = New System.Windows.Forms.Label
        Me.Addresstxt = New System.Windows.Forms.TextBox
        Me.CityLabel = New System.Windows.Forms.Label
        Me.Citytxt = New System.Windows.Forms.TextBox
        Me.Ziplbl = New System.Windows.Forms.Label
        Me.Ziptxt = New System.Windows.Forms.TextBox
        Me.PhoneLabel = New System.Windows.Forms.Label
        Me.Phonetxt = New System.Windows.Forms.TextBox
        Me.ACodetxt = New System.Windows.Forms.TextBox
        Me.SsnTextBox = New System.Windows.Forms.TextBox
        Me.SSNlbl = New System.Windows.Forms.Label
        Me.LeftButton = New System.Windows.Forms.Button
        Me.RightButton = New System.Windows.Forms.Button
        Me.MItxt = New System.Windows.Forms.TextBox
        Me.FirstNameTextBox = New System.Windows.Forms.TextBox
        Me.LNametxt = New System.Windows.Forms.TextBox
        Me.NoteLabel = New System.Windows.Forms.Label
        Me.StateTextBox = New System.Windows.Forms.TextBox
        Me.Statelbl = New System.Windows.Forms.Label
        Me.BDaytxt = New System.Windows.Forms.TextBox
        Me.HireDateTextBox = New System.Windows.Forms.TextBox
        Me.BDaylbl = New System.Windows.Forms.Label
        Me.HireDateLabel = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.EmployeeIdLabel = New System.Windows.Forms.Label
        Me.btnMiddle = New System.Windows.Forms.Button
        Me.bAvail = New System.Windows.Forms.Button
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.PayRatelbl = New System.Windows.Forms.Label
        Me.txtPay = New System.Windows.Forms.TextBox
        Me.HourlyRadio = New System.Windows.Forms.RadioButton
        Me.rbSalary = New System.Windows.Forms.RadioButton
        Me.Deptlbl = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 16)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Last Name"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'FirstNameLabel
        '
        Me.FirstNameLabel.Location = New System.Drawing.Point(128, 16)
        Me.FirstNameLabel.Name = "Label2"
        Me.FirstNameLabel.Size = New System.Drawing.Size(64, 16)
        Me.FirstNameLabel.TabIndex = 24
        Me.FirstNameLabel.Text = "First Name"
        Me.FirstNameLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'MIlbl
        '
        Me.MIlbl.Location = New System.Drawing.Point(248, 16)
        Me.MIlbl.Name = "MIlbl"
        Me.MIlbl.Size = New System.Drawing.Size(24, 16)
        Me.MIlbl.TabIndex = 25
        Me.MIlbl.Text = "M.I."
        Me.MIlbl.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Addresslbl
        '
        Me.Addresslbl.Location = New System.Drawing.Point(8, 72)
        Me.Addresslbl.Name = "Addresslbl"
        Me.Addresslbl.Size = New System.Drawing.Size(64, 16)
        Me.Addresslbl.TabIndex = 27
        Me.Addresslbl.Text = "Address"
        Me.Addresslbl.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Addresstxt
        '
        Me.Addresstxt.Location = New System.Drawing.Point(8, 88)
        Me.Addresstxt.MaxLength = 29
        Me.Addresstxt.Name = "Addresstxt"
        Me.Addresstxt.Size = New System.Drawing.Size(152, 20)
        Me.Addresstxt.TabIndex = 8
        Me.Addresstxt.Text = ""
        '
        'CityLabel
        '
        Me.CityLabel.Location = New System.Drawing.Point(160, 72)
        Me.CityLabel.Name = "Citylbl"
        Me.CityLabel.Size = New System.Drawing.Size(64, 16)
        Me.CityLabel.TabIndex = 28
        Me.CityLabel.Text = "City"
        Me.CityLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Citytxt
        '
        Me.Citytxt.Location = New System.Drawing.Point(160, 88)
        Me.Citytxt.MaxLength = 20
        Me.Citytxt.Name = "Citytxt"
        Me.Citytxt.Size = New System.Drawing.Size(144, 20)
        Me.Citytxt.TabIndex = 9
        Me.Citytxt.Text = ""
        '
        'Ziplbl
        '
        Me.Ziplbl.Location = New System.Drawing.Point(344, 72)
        Me.Ziplbl.Name = "Ziplbl"
        Me.Ziplbl.Size = New System.Drawing.Size(64, 16)
        Me.Ziplbl.TabIndex = 30
        Me.Ziplbl.Text = "Zip Code"
        Me.Ziplbl.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Ziptxt
        '
        Me.Ziptxt.Location = New System.Drawing.Point(336, 88)
        Me.Ziptxt.MaxLength = 5
        Me.Ziptxt.Name = "Ziptxt"
        Me.Ziptxt.Size = New System.Drawing.Size(64, 20)
        Me.Ziptxt.TabIndex = 11
        Me.Ziptxt.Text = ""
        '
        'PhoneLabel
        '
        Me.PhoneLabel.Location = New System.Drawing.Point(8, 184)
        Me.PhoneLabel.Name = "Phonelbl"
        Me.PhoneLabel.Size = New System.Drawing.Size(64, 16)
        Me.PhoneLabel.TabIndex = 35
        Me.PhoneLabel.Text = "Telephone"
        Me.PhoneLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Phonetxt
        '
        Me.Phonetxt.Location = New System.Drawing.Point(40, 200)
        Me.Phonetxt.MaxLength = 8
        Me.Phonetxt.Name = "Phonetxt"
        Me.Phonetxt.Size = New System.Drawing.Size(56, 20)
        Me.Phonetxt.TabIndex = 17
        Me.Phonetxt.Text = ""
        '
        'ACodetxt
        '
        Me.ACodetxt.Location = New System.Drawing.Point(8, 200)
        Me.ACodetxt.MaxLength = 3
        Me.ACodetxt.Name = "ACodetxt"
        Me.ACodetxt.Size = New System.Drawing.Size(32, 20)
        Me.ACodetxt.TabIndex = 16
        Me.ACodetxt.Text = ""
        '
        'SsnTextBox
        '
        Me.SsnTextBox.Location = New System.Drawing.Point(8, 144)
        Me.SsnTextBox.MaxLength = 11
        Me.SsnTextBox.Name = "SSNtxt"
        Me.SsnTextBox.Size = New System.Drawing.Size(96, 20)
        Me.SsnTextBox.TabIndex = 12
        Me.SsnTextBox.Text = ""
        '
        'SSNlbl
        '
        Me.SSNlbl.Location = New System.Drawing.Point(8, 128)
        Me.SSNlbl.Name = "SSNlbl"
        Me.SSNlbl.Size = New System.Drawing.Size(96, 16)
        Me.SSNlbl.TabIndex = 31
        Me.SSNlbl.Text = "Social Security #"
        Me.SSNlbl.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'LeftButton
        '
        Me.LeftButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.LeftButton.Location = New System.Drawing.Point(152, 248)
        Me.LeftButton.Name = "btnLeft"
        Me.LeftButton.TabIndex = 22
        Me.LeftButton.Text = "btnLeft"
        '
        'RightButton
        '
        Me.RightButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.RightButton.Location = New System.Drawing.Point(328, 248)
        Me.RightButton.Name = "btnRight"
        Me.RightButton.TabIndex = 24
        Me.RightButton.Text = "Cancel"
        '
        'MItxt
        '
        Me.MItxt.Location = New System.Drawing.Point(248, 32)
        Me.MItxt.MaxLength = 1
        Me.MItxt.Name = "MItxt"
        Me.MItxt.Size = New System.Drawing.Size(24, 20)
        Me.MItxt.TabIndex = 2
        Me.MItxt.Text = ""
        '
        'FirstNameTextBox
        '
        Me.FirstNameTextBox.Location = New System.Drawing.Point(128, 32)
        Me.FirstNameTextBox.MaxLength = 20
        Me.FirstNameTextBox.Name = "FNametxt"
        Me.FirstNameTextBox.Size = New System.Drawing.Size(120, 20)
        Me.FirstNameTextBox.TabIndex = 1
        Me.FirstNameTextBox.Text = ""
        '
        'LNametxt
        '
        Me.LNametxt.Location = New System.Drawing.Point(8, 32)
        Me.LNametxt.MaxLength = 20
        Me.LNametxt.Name = "LNametxt"
        Me.LNametxt.Size = New System.Drawing.Size(120, 20)
        Me.LNametxt.TabIndex = 0
        Me.LNametxt.Text = ""
        '
        'NoteLabel
        '
        Me.NoteLabel.Location = New System.Drawing.Point(8, 248)
        Me.NoteLabel.Name = "Label3"
        Me.NoteLabel.Size = New System.Drawing.Size(104, 23)
        Me.NoteLabel.TabIndex = 3
        '
        'StateTextBox
        '
        Me.StateTextBox.Location = New System.Drawing.Point(304, 88)
        Me.StateTextBox.MaxLength = 2
        Me.StateTextBox.Name = "Statetxt"
        Me.StateTextBox.Size = New System.Drawing.Size(32, 20)
        Me.StateTextBox.TabIndex = 10
        Me.StateTextBox.Text = ""
        '
        'Statelbl
        '
        Me.Statelbl.Location = New System.Drawing.Point(304, 72)
        Me.Statelbl.Name = "Statelbl"
        Me.Statelbl.Size = New System.Drawing.Size(32, 16)
        Me.Statelbl.TabIndex = 29
        Me.Statelbl.Text = "State"
        Me.Statelbl.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'BDaytxt
        '
        Me.BDaytxt.Location = New System.Drawing.Point(104, 144)
        Me.BDaytxt.MaxLength = 10
        Me.BDaytxt.Name = "BDaytxt"
        Me.BDaytxt.TabIndex = 13
        Me.BDaytxt.Text = ""
        '
        'HireDateTextBox
        '
        Me.HireDateTextBox.Location = New System.Drawing.Point(204, 144)
        Me.HireDateTextBox.MaxLength = 10
        Me.HireDateTextBox.Name = "HDaytxt"
        Me.HireDateTextBox.TabIndex = 14
        Me.HireDateTextBox.Text = ""
        '
        'BDaylbl
        '
        Me.BDaylbl.Location = New System.Drawing.Point(104, 128)
        Me.BDaylbl.Name = "BDaylbl"
        Me.BDaylbl.Size = New System.Drawing.Size(72, 16)
        Me.BDaylbl.TabIndex = 32
        Me.BDaylbl.Text = "Date of Birth"
        Me.BDaylbl.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'HireDateLabel
        '
        Me.HireDateLabel.Location = New System.Drawing.Point(204, 128)
        Me.HireDateLabel.Name = "HDaylbl"
        Me.HireDateLabel.Size = New System.Drawing.Size(72, 16)
        Me.HireDateLabel.TabIndex = 33
        Me.HireDateLabel.Text = "Date of Hire"
        Me.HireDateLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(304, 144)
        Me.TextBox1.MaxLength = 7
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.TabIndex = 15
        Me.TextBox1.Text = ""
        '
        'EmployeeIdLabel
        '
        Me.EmployeeIdLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.EmployeeIdLabel.Location = New System.Drawing.Point(304, 128)
        Me.EmployeeIdLabel.Name = "lblID"
        Me.EmployeeIdLabel.Size = New System.Drawing.Size(72, 16)
        Me.EmployeeIdLabel.TabIndex = 34
        Me.EmployeeIdLabel.Text = "Employee ID"
        Me.EmployeeIdLabel.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'btnMiddle
        '
        Me.btnMiddle.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnMiddle.Location = New System.Drawing.Point(240, 248)
        Me.btnMiddle.Name = "btnMiddle"
        Me.btnMiddle.TabIndex = 23
        Me.btnMiddle.Text = "btnMiddle"
        '
        'bAvail
        '
        Me.bAvail.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.bAvail.Location = New System.Drawing.Point(280, 197)
        Me.bAvail.Name = "bAvail"
        Me.bAvail.TabIndex = 21
        Me.bAvail.Text = "Availability..."
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Location = New System.Drawing.Point(280, 32)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(121, 21)
        Me.ComboBox1.Sorted = True
        Me.ComboBox1.TabIndex = 4
        '
        'PayRatelbl
        '
        Me.PayRatelbl.Location = New System.Drawing.Point(104, 184)
        Me.PayRatelbl.Name = "PayRatelbl"
        Me.PayRatelbl.Size = New System.Drawing.Size(64, 16)
        Me.PayRatelbl.TabIndex = 0
        Me.PayRatelbl.Text = "Pay Rate"
        Me.PayRatelbl.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'txtPay
        '
        Me.txtPay.Location = New System.Drawing.Point(104, 200)
        Me.txtPay.MaxLength = 8
        Me.txtPay.Name = "txtPay"
        Me.txtPay.Size = New System.Drawing.Size(56, 20)
        Me.txtPay.TabIndex = 5
        Me.txtPay.Text = ""
        '
        'HourlyRadio
        '
        Me.HourlyRadio.Checked = True
        Me.HourlyRadio.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.HourlyRadio.Location = New System.Drawing.Point(176, 184)
        Me.HourlyRadio.Name = "rbHourly"
        Me.HourlyRadio.Size = New System.Drawing.Size(56, 24)
        Me.HourlyRadio.TabIndex = 19
        Me.HourlyRadio.TabStop = True
        Me.HourlyRadio.Text = "Hourly"
        '
        'rbSalary
        '
        Me.rbSalary.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbSalary.Location = New System.Drawing.Point(176, 208)
        Me.rbSalary.Name = "rbSalary"
        Me.rbSalary.Size = New System.Drawing.Size(96, 24)
        Me.rbSalary.TabIndex = 20
        Me.rbSalary.Text = "Weekly Salary"
        '
        'Deptlbl
        '
        Me.Deptlbl.Location = New System.Drawing.Point(280, 16)
        Me.Deptlbl.Name = "Deptlbl"
        Me.Deptlbl.Size = New System.Drawing.Size(64, 16)
        Me.Deptlbl.TabIndex = 26
        Me.Deptlbl.Text = "Department"
        Me.Deptlbl.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'frmEmpPers
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(418, 296)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Deptlbl, Me.rbSalary, Me.HourlyRadio, Me.txtPay, Me.PayRatelbl, Me.ComboBox1, Me.bAvail, Me.btnMiddle, Me.EmployeeIdLabel, Me.TextBox1, Me.HireDateLabel, Me.BDaylbl, Me.HireDateTextBox, Me.BDaytxt, Me.Statelbl, Me.StateTextBox, Me.NoteLabel, Me.RightButton, Me.LeftButton, Me.SsnTextBox, Me.SSNlbl, Me.ACodetxt, Me.PhoneLabel, Me.Phonetxt, Me.Ziplbl, Me.Ziptxt, Me.CityLabel, Me.Citytxt, Me.Addresslbl, Me.Addresstxt, Me.MItxt, Me.MIlbl, Me.FirstNameTextBox, Me.FirstNameLabel, Me.Label1, Me.LNametxt})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEmpPers"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "1"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents FirstNameLabel As System.Windows.Forms.Label
    Friend WithEvents MIlbl As System.Windows.Forms.Label
    Friend WithEvents Addresslbl As System.Windows.Forms.Label
    Friend WithEvents Addresstxt As System.Windows.Forms.TextBox
    Friend WithEvents CityLabel As System.Windows.Forms.Label
    Friend WithEvents Citytxt As System.Windows.Forms.TextBox
    Friend WithEvents Ziplbl As System.Windows.Forms.Label
    Friend WithEvents Ziptxt As System.Windows.Forms.TextBox
    Friend WithEvents PhoneLabel As System.Windows.Forms.Label
    Friend WithEvents Phonetxt As System.Windows.Forms.TextBox
    Friend WithEvents ACodetxt As System.Windows.Forms.TextBox
    Friend WithEvents SsnTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SSNlbl As System.Windows.Forms.Label
    Friend WithEvents LeftButton As System.Windows.Forms.Button
    Friend WithEvents RightButton As System.Windows.Forms.Button
    Friend WithEvents MItxt As System.Windows.Forms.TextBox
    Friend WithEvents FirstNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LNametxt As System.Windows.Forms.TextBox
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents StateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Statelbl As System.Windows.Forms.Label
    Friend WithEvents BDaytxt As System.Windows.Forms.TextBox
    Friend WithEvents HireDateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BDaylbl As System.Windows.Forms.Label
    Friend WithEvents HireDateLabel As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents EmployeeIdLabel As System.Windows.Forms.Label
    Friend WithEvents btnMiddle As System.Windows.Forms.Button
    Friend WithEvents bAvail As System.Windows.Forms.Button
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents PayRatelbl As System.Windows.Forms.Label
    Friend WithEvents txtPay As System.Windows.Forms.TextBox
    Friend WithEvents HourlyRadio As System.Windows.Forms.RadioButton
    Friend WithEvents rbSalary As System.Windows.Forms.RadioButton
    Friend WithEvents Deptlbl As System.Windows.Forms.Label


End Class
