Option Explicit On 
Option Strict On

Public Class LunchLengthForm
	Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub frmLunch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'setup the increment of the hours
        Me.nuddiff.Increment = CType(25 / 100, Decimal)
        ' Two decimal places are needed so quarter-hour values such as 5.25 display.
        Me.nuddiff.DecimalPlaces = 2

        'if lunch should be added, then check the cbx
        If ScheduleState.AutoLunch = True Then
            Me.cbxAddLunch.CheckState = CheckState.Checked
        Else
            Me.cbxAddLunch.CheckState = CheckState.Unchecked
        End If

        'depending on the lunch before, after, midshift settings...
        'setup the selection
        If 0 = ScheduleState.LunchOffset Then '7-4-03 this is a short in the shallow copy
            Me.rabmidshift.Checked = True
        ElseIf 0 > ScheduleState.LunchOffset Then
            Me.BeforeRadio.Checked = True
            ' The offset's size must lie within 15 to 90, or setting Value throws
            ' ArgumentOutOfRangeException.
            Me.nudmba.Value = CType(Math.Abs(ScheduleState.LunchOffset), Decimal)
        Else
            Me.rabafter.Checked = True
            Me.nudmba.Value = CType(ScheduleState.LunchOffset, Decimal)
        End If

        'set up the length difference difference (lunch after shift length) two characters long only
        Me.nuddiff.Value = CType(ScheduleState.LunchAfterHours, Decimal)

        'setup the length of lunch in mulitples of 15 min within a 30-60 min interval
        Me.LunchLengthUpDown.Value = CType(ScheduleState.LunchMinutes, Decimal)
    End Sub

	Private Sub BeforeRadio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeforeRadio.CheckedChanged
        'activate before midshift control
        Me.nudmba.Visible = True
        ' One offset box serves both radios, so it is moved beside whichever one is chosen.
        nudmba.Location = New System.Drawing.Point(5, 60)
        MinutesLabel.Visible = True
        MinutesLabel.Location = New System.Drawing.Point(55, 60)
	End Sub

	Private Sub rabafter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rabafter.CheckedChanged
        'activate after midshift control
        Me.nudmba.Visible = True
        Me.nudmba.Location = New System.Drawing.Point(5, 84)
        Me.MinutesLabel.Visible = True
        Me.MinutesLabel.Location = New System.Drawing.Point(55, 84)
	End Sub

	Private Sub rabmidshift_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rabmidshift.CheckedChanged
        'this deactivates the before after textbox
		Me.nudmba.Visible = False
		Me.MinutesLabel.Visible = False
	End Sub

	Private Sub btnOkay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOkay.Click
        ScheduleState.SettingsChanged = True
        '9/18/05 change to move comparisons of 0 to empsched
        ScheduleState.AutoLunch = Me.cbxAddLunch.CheckState <> CheckState.Unchecked
        If ScheduleState.AutoLunch Then
            ' SettingValues(3) mirrors the auto-lunch flag as 1 or 0.
            ScheduleState.SettingValues(3) = 1
        Else
            ScheduleState.SettingValues(3) = 0
        End If

		'difference of length of shifts
        ScheduleState.LunchAfterHours = Convert.ToSingle(Me.nuddiff.Value)
		'length of lunch
        ScheduleState.LunchMinutes = Convert.ToInt16(Me.LunchLengthUpDown.Value) 'set the length of lunch

		'relation to shift
        If Me.rabmidshift.Checked Or (Not ScheduleState.AutoLunch) Then 'if midshift, this makes sense or if false, set whatever
            ' With auto lunch off, the offset is reset to 0, so the form reopens showing midshift.
            ScheduleState.LunchOffset = 0 'this sets the relation if midshift within empsched001A
		ElseIf Me.rabafter.Checked Then
            ScheduleState.LunchOffset = Convert.ToInt16(Me.nudmba.Value) 'this set the relation if after midshift
		Else
            ' Before midshift is stored as a negative offset, so 30 minutes before gives -30, and
            ' SettingValues(4) then becomes -2.
            ScheduleState.LunchOffset = Convert.ToInt16(Decimal.Subtract(0, Me.nudmba.Value)) 'this sets if before modshift
		End If

        'changes with pWorksheet 7-9-03
        ScheduleState.SettingValues(4) = CType(ScheduleState.LunchOffset / 15.0F, Short)
        ' The threshold is counted in quarter hours above five hours, the smallest nuddiff value:
        ' 7 hours gives 28 - 20 = 8, and 5.25 hours gives 1.
        ScheduleState.SettingValues(5) = CType(CInt(ScheduleState.LunchAfterHours * 4) - 20, Short) 'corrects
        ' Lunch length in 15-minute units: 30 to 60 minutes gives 2 to 4.
        ScheduleState.SettingValues(6) = CType(ScheduleState.LunchMinutes / 15, Short)
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class 'End AutoLunch form
