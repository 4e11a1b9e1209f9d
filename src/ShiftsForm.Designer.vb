Partial Class ShiftsForm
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

    Friend WithEvents ShiftListBox As System.Windows.Forms.ListBox
    Friend WithEvents StartLabel As System.Windows.Forms.Label
    Friend WithEvents StartComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents LengthLabel As System.Windows.Forms.Label
    Friend WithEvents LengthUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents RemoveButton As System.Windows.Forms.Button
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents CancelFormButton As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ShiftListBox = New System.Windows.Forms.ListBox
        Me.StartLabel = New System.Windows.Forms.Label
        Me.StartComboBox = New System.Windows.Forms.ComboBox
        Me.LengthLabel = New System.Windows.Forms.Label
        Me.LengthUpDown = New System.Windows.Forms.NumericUpDown
        Me.AddButton = New System.Windows.Forms.Button
        Me.RemoveButton = New System.Windows.Forms.Button
        Me.OkButton = New System.Windows.Forms.Button
        Me.CancelFormButton = New System.Windows.Forms.Button
        CType(Me.LengthUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ShiftListBox
        '
        Me.ShiftListBox.Location = New System.Drawing.Point(8, 8)
        Me.ShiftListBox.Name = "ShiftListBox"
        Me.ShiftListBox.Size = New System.Drawing.Size(160, 134)
        Me.ShiftListBox.TabIndex = 0
        '
        'StartLabel
        '
        Me.StartLabel.Location = New System.Drawing.Point(176, 8)
        Me.StartLabel.Name = "StartLabel"
        Me.StartLabel.Size = New System.Drawing.Size(88, 16)
        Me.StartLabel.TabIndex = 1
        Me.StartLabel.Text = "Start"
        '
        'StartComboBox
        '
        Me.StartComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.StartComboBox.Location = New System.Drawing.Point(176, 24)
        Me.StartComboBox.Name = "StartComboBox"
        Me.StartComboBox.Size = New System.Drawing.Size(88, 21)
        Me.StartComboBox.TabIndex = 2
        '
        'LengthLabel
        '
        Me.LengthLabel.Location = New System.Drawing.Point(176, 52)
        Me.LengthLabel.Name = "LengthLabel"
        Me.LengthLabel.Size = New System.Drawing.Size(88, 16)
        Me.LengthLabel.TabIndex = 3
        Me.LengthLabel.Text = "Hours"
        '
        'LengthUpDown
        '
        Me.LengthUpDown.DecimalPlaces = 1
        Me.LengthUpDown.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.LengthUpDown.Location = New System.Drawing.Point(176, 68)
        Me.LengthUpDown.Maximum = New Decimal(New Integer() {23, 0, 0, 0})
        Me.LengthUpDown.Minimum = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.LengthUpDown.Name = "LengthUpDown"
        Me.LengthUpDown.Size = New System.Drawing.Size(88, 20)
        Me.LengthUpDown.TabIndex = 4
        Me.LengthUpDown.Value = New Decimal(New Integer() {8, 0, 0, 0})
        '
        'AddButton
        '
        Me.AddButton.Location = New System.Drawing.Point(176, 96)
        Me.AddButton.Name = "AddButton"
        Me.AddButton.Size = New System.Drawing.Size(88, 23)
        Me.AddButton.TabIndex = 5
        Me.AddButton.Text = "Add"
        '
        'RemoveButton
        '
        Me.RemoveButton.Location = New System.Drawing.Point(176, 122)
        Me.RemoveButton.Name = "RemoveButton"
        Me.RemoveButton.Size = New System.Drawing.Size(88, 23)
        Me.RemoveButton.TabIndex = 6
        Me.RemoveButton.Text = "Remove"
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(96, 152)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.TabIndex = 7
        Me.OkButton.Text = "OK"
        '
        'CancelFormButton
        '
        Me.CancelFormButton.Location = New System.Drawing.Point(176, 152)
        Me.CancelFormButton.Name = "CancelFormButton"
        Me.CancelFormButton.TabIndex = 8
        Me.CancelFormButton.Text = "Cancel"
        '
        'ShiftsForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(272, 184)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ShiftListBox, Me.StartLabel, Me.StartComboBox, Me.LengthLabel, Me.LengthUpDown, Me.AddButton, Me.RemoveButton, Me.OkButton, Me.CancelFormButton})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ShiftsForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Shifts"
        CType(Me.LengthUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
