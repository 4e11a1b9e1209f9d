''' <summary>
''' Checks that past schedule days are moved to OldSchedules.dat and listed. A first run creates the
''' employees and finds no old schedules. The test then writes Schedules.dat directly, and a
''' restarted run opens the old-schedules dialog to read its day list and the first day's shifts.
''' </summary>
Public Class OldScheduleTests
    Inherits ProgramTest

    <Fact>
    Public Sub PastWeeksMoveToOldSchedulesAndAreShown()
        Dim run As New ProgramRun()
        Dim days() As String = Nothing, lines() As String = Nothing
        run.PassTrialMessage()
        AddEmployees(run, "Adams,Ann,,12.50", "Brown,Bob,,10.00")
        run.OnForm(Of MainForm)(Sub(m) m.MenuItem28.PerformClick())
        run.OnMessage("There are no old Schedules")
        run.ExitProgram()
        run.Run()

        ' Two days three weeks back, as AutoSaveDate writes them: Adams 9:00 for 8 hours, Brown
        ' 10:00 for 6 hours with a half-hour lunch at 12:00, all in quarter hours.
        Dim past As Integer = CInt(Int(Now.AddDays(-21).ToOADate))
        Using w As New BinaryWriter(File.Create("Schedules.dat"))
            ' Times are in quarter hours: a start of 36 is 9:00, and 32 quarter hours later is the
            ' 5:00P asserted for Adams.
            For Each value As Integer In {past, past, 103, 36, 32, 104, 40, 24, 48, 2, past + 1, 103, 36, 32}
                w.Write(value)
            Next
        End Using
        ' A second Run in the same process resets the program's modules, so this is a restart that
        ' reads the new file.
        Dim again As New ProgramRun()
        again.PassTrialMessage()
        again.OnForm(Of MainForm)(Sub(m) m.MenuItem28.PerformClick())
        again.OnForm(Of OldSchedulesDialog)(Sub(d)
                                                days = d.DayListBox.Items.Cast(Of String)().ToArray()
                                                d.DayListBox.SelectedIndex = 0
                                                lines = d.EmployeeListBox.Items.Cast(Of String)().ToArray()
                                                d.CloseButton.PerformClick()
                                            End Sub)
        again.ExitProgram()
        again.Run()
        Assert.Equal({Format(Date.FromOADate(past), "D"), Format(Date.FromOADate(past + 1), "D")}, days)
        Assert.Equal({"Adams,A" & vbTab & "9:00A-5:00P", "Brown,B" & vbTab & "10:00A-4:30P" & vbTab & "(L12:00-12:30)"}, lines)
        Assert.True(File.Exists("OldSchedules.dat"))
    End Sub

End Class
