Partial Class SchedulerForm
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

    Friend WithEvents ClockPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents BudgetValue As System.Windows.Forms.Label
    Friend WithEvents rtb1 As System.Windows.Forms.RichTextBox
    Friend WithEvents BudgetCaption As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ShiftValue As System.Windows.Forms.Label
    Friend WithEvents PayValue As System.Windows.Forms.Label
    Friend WithEvents mfgEmpSched As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents lblPaytext As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(SchedulerForm))
        Me.rtb1 = New System.Windows.Forms.RichTextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ClockPictureBox = New System.Windows.Forms.PictureBox
        Me.mfgEmpSched = New AxMSFlexGridLib.AxMSFlexGrid
        Me.PayValue = New System.Windows.Forms.Label
        Me.lblPaytext = New System.Windows.Forms.Label
        Me.ShiftValue = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.BudgetCaption = New System.Windows.Forms.Label
        Me.BudgetValue = New System.Windows.Forms.Label
        CType(Me.mfgEmpSched, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rtb1
        '
        Me.rtb1.BackColor = System.Drawing.Color.LightGray
        Me.rtb1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtb1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.rtb1.Location = New System.Drawing.Point(232, 176)
        Me.rtb1.MaxLength = 25
        Me.rtb1.Name = "rtb1"
        Me.rtb1.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.rtb1.Size = New System.Drawing.Size(88, 32)
        Me.rtb1.TabIndex = 2
        Me.rtb1.TabStop = False
        Me.rtb1.Text = ""
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Bisque
        Me.Label1.Location = New System.Drawing.Point(408, 152)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 16)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "0"
        Me.Label1.Visible = False
        '
        'ClockPictureBox
        '
        Me.ClockPictureBox.BackColor = System.Drawing.Color.Bisque
        Me.ClockPictureBox.Location = New System.Drawing.Point(376, 120)
        Me.ClockPictureBox.Name = "pbxClock"
        Me.ClockPictureBox.Size = New System.Drawing.Size(120, 120)
        Me.ClockPictureBox.TabIndex = 6
        Me.ClockPictureBox.TabStop = False
        Me.ClockPictureBox.Visible = False
        '
        'mfgEmpSched
        '
        Me.mfgEmpSched.AllowDrop = True
        Me.mfgEmpSched.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mfgEmpSched.Location = New System.Drawing.Point(0, 25)
        Me.mfgEmpSched.Name = "mfgEmpSched"
        Me.mfgEmpSched.OcxState = CType(resources.GetObject("mfgEmpSched.OcxState"), System.Windows.Forms.AxHost.State)
        Me.mfgEmpSched.Size = New System.Drawing.Size(656, 321)
        Me.mfgEmpSched.TabIndex = 1
        Me.mfgEmpSched.TabStop = False
        '
        'PayValue
        '
        Me.PayValue.Location = New System.Drawing.Point(56, 5)
        Me.PayValue.Name = "Label2"
        Me.PayValue.Size = New System.Drawing.Size(72, 16)
        Me.PayValue.TabIndex = 5
        Me.PayValue.Text = "$0.00"
        Me.PayValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPaytext
        '
        Me.lblPaytext.Location = New System.Drawing.Point(8, 5)
        Me.lblPaytext.Name = "lblPaytext"
        Me.lblPaytext.Size = New System.Drawing.Size(48, 16)
        Me.lblPaytext.TabIndex = 4
        Me.lblPaytext.Text = "Payroll:"
        Me.lblPaytext.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ShiftValue
        '
        Me.ShiftValue.Location = New System.Drawing.Point(344, 5)
        Me.ShiftValue.Name = "Label3"
        Me.ShiftValue.Size = New System.Drawing.Size(120, 16)
        Me.ShiftValue.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(280, 5)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 16)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Availability:"
        '
        'BudgetCaption
        '
        Me.BudgetCaption.Location = New System.Drawing.Point(136, 5)
        Me.BudgetCaption.Name = "Label5"
        Me.BudgetCaption.Size = New System.Drawing.Size(48, 16)
        Me.BudgetCaption.TabIndex = 6
        Me.BudgetCaption.Text = "Budget:"
        Me.BudgetCaption.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BudgetValue
        '
        Me.BudgetValue.Location = New System.Drawing.Point(192, 5)
        Me.BudgetValue.Name = "lbBudget"
        Me.BudgetValue.Size = New System.Drawing.Size(72, 16)
        Me.BudgetValue.TabIndex = 7
        Me.BudgetValue.Text = "$0.00"
        Me.BudgetValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SchedulerForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(656, 366)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.ClockPictureBox, Me.rtb1, Me.mfgEmpSched, Me.Label4, Me.ShiftValue, Me.BudgetValue, Me.BudgetCaption, Me.PayValue, Me.lblPaytext})
        Me.DockPadding.Bottom = 20
        Me.DockPadding.Top = 25
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmScheduler"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frmScheduler"
        CType(Me.mfgEmpSched, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
