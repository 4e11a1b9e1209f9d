Imports System.IO
''' <summary>
''' Lists the past days that RollOverSchedules moved to OldSchedules.dat and, for the chosen day,
''' each employee's times as PrintDayForm formats its lines. The file is a stream of Int32: a day's
''' OLE date number (above 20000), then per employee its key (101 to 19999), start and length, and
''' lunch start and lunch length when there is a lunch, all in quarter hours.
''' </summary>
Public Class OldSchedulesDialog

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ' Date number to the ArrayList of that day's lines.
    Dim oldDays As New SortedList

    Private Sub OldSchedulesDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim values As New ArrayList
        Dim fs As New FileStream("OldSchedules.dat", FileMode.Open, FileAccess.Read)
        Dim br As New BinaryReader(fs)
        Dim idx, dayNumber, empKey As Integer
        Dim slots(3) As Integer
        Dim line As String

        Do Until fs.Position = fs.Length
            values.Add(br.ReadInt32())
        Loop
        br.Close()
        fs.Close()

        Do While idx < values.Count
            If values(idx) > 20000 Then
                dayNumber = values(idx)
                If Not oldDays.ContainsKey(dayNumber) Then oldDays.Add(dayNumber, New ArrayList)
                idx += 1
            ElseIf values(idx) > 100 Then
                empKey = values(idx)
                idx += 1
                ' Start and length, then lunch start and length while slot values follow.
                Array.Clear(slots, 0, 4)
                For sl As Short = 0 To 3
                    If idx = values.Count OrElse values(idx) > 100 Then Exit For
                    slots(sl) = values(idx)
                    idx += 1
                Next
                For emp As Short = 1 To ScheduleState.EmployeeCount
                    If CInt(ScheduleState.EmployeeRecords(emp).EmployeeId) = empKey And dayNumber <> 0 Then
                        line = ScheduleState.EmployeeRecords(emp).LastName & "," & Mid(ScheduleState.EmployeeRecords(emp).FirstName, 1, 1)
                        line &= "+" & Format(TimeSerial(0, slots(0) * 15, 0), "h:mmt") & "-" & Format(TimeSerial(0, (slots(0) + slots(1) + slots(3)) * 15, 0), "h:mmt")
                        If slots(3) <> 0 Then
                            line &= "+(L" & Format(TimeSerial(0, slots(2) * 15, 0), "h:mm") & "-" & Format(TimeSerial(0, (slots(2) + slots(3)) * 15, 0), "h:mm") & ")"
                        End If
                        CType(oldDays(dayNumber), ArrayList).Add(line)
                    End If
                Next
            Else
                idx += 1
            End If
        Loop

        For Each dayNumber In oldDays.Keys
            DayListBox.Items.Add(Format(Date.FromOADate(dayNumber), "D"))
        Next
    End Sub

    Private Sub DayListBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DayListBox.SelectedIndexChanged
        Dim lines As ArrayList = CType(oldDays.GetByIndex(DayListBox.SelectedIndex), ArrayList)
        lines.Sort()
        EmployeeListBox.Items.Clear()
        For Each line As String In lines
            EmployeeListBox.Items.Add(line.Replace("+", vbTab))
        Next
    End Sub

    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

    Private Sub OldSchedulesDialog_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ScheduleState.MenuItems(0).MenuItems(1).Enabled = True
    End Sub
End Class
