''' <summary>
''' Checks that choices made in the options and auto-lunch dialogs persist. Each test sets values in
''' one run, exits, and then reopens the same dialog in a second run to read the values back. It
''' also checks that the stored auto-lunch settings change the shifts typed after them.
''' </summary>
Public Class SettingsTests
    Inherits ProgramTest

    <Fact>
    Public Sub OptionsAreWrittenAtExitAndReadAtTheNextStart()
        Dim run As New ProgramRun()
        Dim shown() As Object = Nothing
        run.PassTrialMessage()
        AddEmployees(run, "Adams,Ann,,12.50")
        ' DayListBox index 0 is expected to show as Sunday, and PurgeComboBox index 2 as 6 months,
        ' after the restart.
        run.OnForm(Of MainForm)(Sub(m) m.MenuItem5.PerformClick())
        run.OnForm(Of OptionsForm)(Sub(o)
                                       o.DayListBox.SelectedIndex = 0
                                       o.PortraitRadio.Checked = True
                                       o.PurgeComboBox.SelectedIndex = 2
                                       o.OkButton.PerformClick()
                                   End Sub)
        run.ExitProgram()
        run.Run()

        Dim again As New ProgramRun()
        again.PassTrialMessage()
        again.OnForm(Of MainForm)(Sub(m) m.MenuItem5.PerformClick())
        again.OnForm(Of OptionsForm)(Sub(o)
                                         ' The fourth slot is left empty here and filled by the
                                         ' next handler from the day schedule's calendar.
                                         shown = {o.DayListBox.Text, o.PortraitRadio.Checked, o.PurgeComboBox.Text, Nothing}
                                         o.Cncl.PerformClick()
                                     End Sub)
        ' The day schedule's calendar starts its weeks on the same day.
        again.OnForm(Of MainForm)(Sub(m) m.MenuItem25.PerformClick())
        again.OnForm(Of PrintDayForm)(Sub(p)
                                          shown(3) = p.mc1.FirstDayOfWeek
                                          p.CloseButton.PerformClick()
                                      End Sub)
        again.ExitProgram()
        again.Run()
        Assert.Equal({"Sunday", True, "6 months", Day.Sunday}, shown)
    End Sub

    <Fact>
    Public Sub AutoLunchAppliesToNewShiftsAndSurvivesARestart()
        Dim run As New ProgramRun()
        Dim cells As New List(Of String)
        Dim shown() As Object = Nothing
        run.PassTrialMessage()
        AddEmployees(run, "Adams,Ann,,12.50")
        OpenSchedule(run, "All", 1)
        run.OnForm(Of MainForm)(Sub(m)
                                    EnterShift(CType(m.ActiveMdiChild, SchedulerForm), 2, 2, "9+8")
                                    ' This Monday shift is typed before auto lunch is set and
                                    ' keeps the default 1-hour lunch, 1:00-2:00.
                                    m.AutoLunchItem.PerformClick()
                                End Sub)
        ' With auto lunch on, mid-shift placement, nuddiff at 7 and a 45-minute lunch, a 9+8 shift
        ' ends at 5:45 P, 8 hours plus 45 minutes. Its lunch of 1:00-1:45 sits around the
        ' midpoint, about 1:22. A 9+6 shift gets no lunch.
        run.OnForm(Of LunchLengthForm)(Sub(l)
                                           l.cbxAddLunch.Checked = True
                                           l.rabmidshift.Checked = True
                                           l.nuddiff.Value = 7
                                           l.LunchLengthUpDown.Value = 45
                                           l.btnOkay.PerformClick()
                                       End Sub)
        run.OnForm(Of SchedulerForm)(Sub(s)
                                         EnterShift(s, 2, 3, "9+8")
                                         EnterShift(s, 2, 4, "9+6")
                                         cells.AddRange({Cell(s, 2, 2), Cell(s, 2, 3), Cell(s, 2, 4)})
                                         s.Close()
                                     End Sub)
        run.OnMessage("Do you want to save changes to the Schedule?", DialogResult.No)
        run.ExitProgram()
        run.Run()

        Dim again As New ProgramRun()
        again.PassTrialMessage()
        OpenSchedule(again, "All", 1)
        again.OnForm(Of MainForm)(Sub(m)
                                      ' In the second run a new 9+8 shift again gets the 45-minute
                                      ' lunch, using the settings read at startup.
                                      EnterShift(CType(m.ActiveMdiChild, SchedulerForm), 2, 2, "9+8")
                                      cells.Add(Cell(CType(m.ActiveMdiChild, SchedulerForm), 2, 2))
                                      m.AutoLunchItem.PerformClick()
                                  End Sub)
        again.OnForm(Of LunchLengthForm)(Sub(l)
                                             ' The up-down values are Decimal, so they are
                                             ' compared as 7D and 45D.
                                             shown = {l.cbxAddLunch.Checked, l.rabmidshift.Checked, l.nuddiff.Value, l.LunchLengthUpDown.Value}
                                             l.btnCancel.PerformClick()
                                         End Sub)
        again.OnForm(Of SchedulerForm)(Sub(s) s.Close())
        again.OnMessage("Do you want to save changes to the Schedule?", DialogResult.No)
        again.ExitProgram()
        again.Run()
        Assert.Equal({"9:00 A-6:00 P  (L1:00-2:00)", "9:00 A-5:45 P  (L1:00-1:45)", "9:00 A-3:00 P", "9:00 A-5:45 P  (L1:00-1:45)"}, cells)
        Assert.Equal({True, True, 7D, 45D}, shown)
    End Sub

End Class
