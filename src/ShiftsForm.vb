''' <summary>
''' Edits the shift presets in ShiftData: column 0 the text listed in the toolbar's Shifts
''' drop-down ("8:30 A + 4.0hrs"), column 1 the cell text pasted into the grid ("8.5+4.0"), both
''' made as ParseShifts makes them. SaveEmployees keeps each as two two-digit quarter-hour fields,
''' so starts run to 11:30 PM, lengths to 23 hours and at most 9 presets are kept.
''' </summary>
Public Class ShiftsForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Dim shiftStarts As New ArrayList
    Dim shiftLengths As New ArrayList
    Dim listChanged As Boolean = False
    Dim sh1t As Short

    Private Sub ShiftsForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sh1 As Short
        ScheduleState.ShiftsChanged = False
        ' Start times in half hours, the steps rtb1_Leave rounds a shift to.
        For sh1 = 0 To 47
            StartComboBox.Items.Add(Format(TimeSerial(0, sh1 * 30, 0), "h:mm tt"))
        Next
        StartComboBox.SelectedIndex = 18
        For sh1 = 1 To ScheduleState.ShiftData.GetUpperBound(1)
            sh1t = ScheduleState.ShiftData(1, sh1).IndexOf("+")
            shiftStarts.Add(CSng(Strings.Left(ScheduleState.ShiftData(1, sh1), sh1t)))
            shiftLengths.Add(CSng(Mid(ScheduleState.ShiftData(1, sh1), sh1t + 2)))
            ShiftListBox.Items.Add(ScheduleState.ShiftData(0, sh1))
        Next
    End Sub

    Private Sub AddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButton.Click
        If shiftStarts.Count = 9 Then
            MsgBox("The maximum number of Shifts is 9")
            Exit Sub
        End If
        shiftStarts.Add(CSng(StartComboBox.SelectedIndex / 2))
        shiftLengths.Add(CSng(LengthUpDown.Value))
        ShiftListBox.Items.Add(ShiftText(shiftStarts.Count - 1))
        listChanged = True
    End Sub

    Private Sub RemoveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveButton.Click
        If ShiftListBox.SelectedIndex <> -1 Then
            shiftStarts.RemoveAt(ShiftListBox.SelectedIndex)
            shiftLengths.RemoveAt(ShiftListBox.SelectedIndex)
            ShiftListBox.Items.RemoveAt(ShiftListBox.SelectedIndex)
            listChanged = True
        End If
    End Sub

    Private Function ShiftText(ByVal index As Integer) As String
        Return Format(TimeSerial(0, CInt(shiftStarts(index) * 60), 0), "h:mm t + ") & Format(shiftLengths(index), "0.0hrs")
    End Function

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        If listChanged Then
            ReDim ScheduleState.ShiftData(2, shiftStarts.Count)
            For sh1t = 1 To shiftStarts.Count
                ScheduleState.ShiftData(0, sh1t) = ShiftText(sh1t - 1)
                ScheduleState.ShiftData(1, sh1t) = Format(shiftStarts(sh1t - 1), "0.0") & "+" & Format(shiftLengths(sh1t - 1), "0.0")
            Next
            ScheduleState.ShiftsChanged = True
        End If
        Me.Close()
    End Sub

    Private Sub CancelFormButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelFormButton.Click
        Me.Close()
    End Sub
End Class
