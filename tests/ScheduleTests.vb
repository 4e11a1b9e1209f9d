''' <summary>
''' Drives the program through ProgramRun scripts and checks the schedule window's grid. Each test
''' queues handlers for forms and message boxes in the order they will appear, then calls Run. The
''' assertions come after Run and check values the handlers copied into locals. In mfgEmpSched, rows
''' 0 and 1 hold day names and dates, and employees start at row 2. Columns 0 and 1 hold last and
''' first names, columns 2 to 8 hold Monday to Sunday, and column 9 holds the weekly hours. Several
''' tests start more than one run, so data saved by one run is read back by the next.
''' </summary>
Public Class ScheduleTests
    Inherits ProgramTest

    <Fact>
    Public Sub NewScheduleShowsTheDepartmentsEmployeesForTheWeek()
        Dim run As New ProgramRun()
        Dim s As SchedulerForm = Nothing
        Dim offColor As Color, offText As String = ""
        ' Records whether the edit box rtb1 is visible, once before and once after an employee of
        ' another department is deleted; both readings are expected to be True.
        Dim editBoxShown As New List(Of Boolean)
        run.PassTrialMessage()
        run.OnForm(Of MainForm)(Sub(m) m.MenuItem2.PerformClick())
        ' With no employees yet, New Schedule only shows this message, so no ScheduleForm handler
        ' is queued for it.
        run.OnMessage("You must add employees before you can start scheduling")
        ' The Bar gets a budget of 500 and the Kitchen 800; only the Bar's shows later, as $500.00
        ' in BudgetValue.
        AddDepartments(run, {"Bar", "Kitchen"}, {"500", "800"})
        AddEmployees(run, "Adams,Ann,Bar,12.50", "Brown,Bob,Kitchen,10.00")
        run.OnForm(Of MainForm)(Sub(m) m.MenuItem17.PerformClick())
        run.OnForm(Of EmployeeListForm)(Sub(l) l.AddEmp.PerformClick())
        ' This employee joins the Bar with no pay entered and is given Monday off through the
        ' availability form opened by bAvail; LeftButton then adds the employee and btnMiddle
        ' closes, the same steps AddEmployees takes.
        run.OnForm(Of EmployeeDetailsForm)(Sub(d)
                                               d.LNametxt.Text = "Cole"
                                               d.FirstNameTextBox.Text = "Cid"
                                               d.ComboBox1.Text = "Bar"
                                               d.bAvail.PerformClick()
                                           End Sub)
        run.OnForm(Of AvailabilityForm)(Sub(a)
                                            a.MondayRadio.Checked = True
                                            a.DayOffButton.PerformClick()
                                            a.OkButton.PerformClick()
                                        End Sub)
        run.OnForm(Of EmployeeDetailsForm)(Sub(d)
                                               d.LeftButton.PerformClick()
                                               d.btnMiddle.PerformClick()
                                           End Sub)
        run.OnForm(Of EmployeeListForm)(Sub(l) l.btnOK.PerformClick())
        ' Week list position 1; the dates asserted below start on the next Monday plus 14 days.
        OpenSchedule(run, "Bar", 1)
        run.OnForm(Of SchedulerForm)(Sub(f)
                                         s = f
                                         ' Row 3 is the hand-added employee, after the first Bar
                                         ' employee in row 2; column 2 is Monday, the day off, so
                                         ' the cell is expected to be Salmon and ShiftValue to
                                         ' read Day Off.
                                         ClickCell(f, 3, 2)
                                         offColor = f.mfgEmpSched.CellBackColor
                                         offText = f.ShiftValue.Text
                                         editBoxShown.Add(f.rtb1.Visible)
                                     End Sub)
        ' Brown of the Kitchen, deleted while the Bar's schedule is open, has no row there.
        run.OnForm(Of MainForm)(Sub(m) m.MenuItem17.PerformClick())
        run.OnForm(Of EmployeeListForm)(Sub(l)
                                            ' Position 1 in the list is the Kitchen employee,
                                            ' between the two Bar employees, and the confirmation
                                            ' text checks that.
                                            l.EmployeeList.SelectedIndex = 1
                                            l.DelEmp.PerformClick()
                                        End Sub)
        run.OnMessage("Are you sure you want to delete Brown", DialogResult.Yes)
        run.OnForm(Of EmployeeListForm)(Sub(l) l.btnOK.PerformClick())
        ' The schedule window is still open after the deletion, and its edit box is still shown.
        run.OnForm(Of SchedulerForm)(Sub(f)
                                         editBoxShown.Add(f.rtb1.Visible)
                                         f.Close()
                                     End Sub)
        run.ExitProgram()
        run.Run()
        ' Weekday with Monday first returns 1 to 7, so 8 minus it is the number of days to the
        ' next Monday, or a full week when today is Monday; on a Wednesday, for example, 8 - 3 =
        ' 5. Adding fourteen days gives the Monday expected for week position 1.
        Dim monday As Date = DateAdd("d", 8 - Weekday(Now, FirstDayOfWeek.Monday), Now).Date.AddDays(14)
        ' Two header rows plus the two Bar employees.
        Assert.Equal(4, s.mfgEmpSched.Rows)
        Assert.Equal({"Adams", "Ann", "Cole", "Cid"}, {Cell(s, 2, 0), Cell(s, 2, 1), Cell(s, 3, 0), Cell(s, 3, 1)})
        ' Row 0 holds day names and row 1 dates in M/d/yy form, from Monday in column 2 to Sunday
        ' in column 8.
        Assert.Equal({"Monday", monday.ToString("M/d/yy"), "Sunday", monday.AddDays(6).ToString("M/d/yy")}, {Cell(s, 0, 2), Cell(s, 1, 2), Cell(s, 0, 8), Cell(s, 1, 8)})
        Assert.Equal("$500.00", s.BudgetValue.Text)
        Assert.Equal(Color.Salmon, offColor)
        Assert.Equal("Day Off", offText)
        Assert.Equal({True, True}, editBoxShown.ToArray())
    End Sub

    <Fact>
    Public Sub TypedShiftsShowTimesHoursPayrollOvertimeAndTheirErrors()
        Dim run As New ProgramRun()
        Dim cells As New List(Of String)
        Dim total, payroll As String
        run.PassTrialMessage()
        AddEmployees(run, "Adams,Ann,,12.50")
        ' All lists every employee; week position 1.
        OpenSchedule(run, "All", 1)
        run.OnForm(Of SchedulerForm)(Sub(s)
                                         ' Nine hours on each weekday, Monday to Friday in columns
                                         ' 2 to 6, for 45 hours in total.
                                         For col As Integer = 2 To 6
                                             EnterShift(s, 2, col, "9+9")
                                         Next
                                         cells.Add(Cell(s, 2, 2))
                                         ' These are read before the weekend shifts are typed, so
                                         ' the total and payroll cover only the five 9-hour days.
                                         total = Cell(s, 2, 9)
                                         payroll = s.PayValue.Text
                                         ' The p suffix makes the start 9 P. Eight hours plus the
                                         ' lunch run to 6 A on Sunday, so a Sunday shift starting
                                         ' at 1 A falls inside it and shows <<(overlap).
                                         EnterShift(s, 2, 7, "9p+8")
                                         EnterShift(s, 2, 8, "1a+8")
                                         cells.Add(Cell(s, 2, 7))
                                         cells.Add(Cell(s, 2, 8))
                                         ' A 30-hour shift typed over the overlapping cell shows
                                         ' <error>.
                                         EnterShift(s, 2, 8, "9p+30")
                                         cells.Add(Cell(s, 2, 8))
                                         s.Close()
                                     End Sub)
        run.OnMessage("Do you want to save changes to the Schedule?", DialogResult.No)
        run.ExitProgram()
        run.Run()
        ' 9+9 means a 9 A start and 9 hours of work. The end, 7 P, includes a 1-hour lunch placed
        ' around the shift's midpoint of 2:00.
        Assert.Equal("9:00 A-7:00 P  (L1:30-2:30)", cells(0))
        Assert.Equal("45", total)
        ' 40 hours at 12.50 give $500.00, and the 5 hours over 40 at 1.5 × 12.50 add $93.75, for a
        ' total of $593.75.
        Assert.Equal("$593.75", payroll)
        Assert.Equal({"9:00 P-6:00 A  (L1:00-2:00)", "<<(overlap)", "<error>"}, cells.Skip(1).ToArray())
    End Sub

    <Fact>
    Public Sub CutCopyAndPasteMoveAShiftAndTheTotalsFollowACut()
        Dim run As New ProgramRun()
        Dim cells() As String = Nothing
        Dim total, payroll As String
        run.PassTrialMessage()
        AddEmployees(run, "Adams,Ann,,12.50")
        OpenSchedule(run, "All", 1)
        run.OnForm(Of MainForm)(Sub(m)
                                    Dim s As SchedulerForm = CType(m.ActiveMdiChild, SchedulerForm)
                                    ' A 9+8 shift is entered on Monday, copied with CopyItem, and
                                    ' pasted into Tuesday with MenuItem16.
                                    EnterShift(s, 2, 2, "9+8")
                                    ClickCell(s, 2, 2)
                                    m.CopyItem.PerformClick()
                                    ClickCell(s, 2, 3)
                                    m.MenuItem16.PerformClick()
                                    ' Back on Monday, MenuItem14 cuts the shift and leaves the
                                    ' cell empty; toolbar button 5 then pastes it into Thursday,
                                    ' column 5.
                                    ClickCell(s, 2, 4)
                                    ClickCell(s, 2, 2)
                                    m.MenuItem14.PerformClick()
                                    ClickCell(s, 2, 5)
                                    ProgramRun.PressButton(m, 5)
                                    ' Moves off Thursday, as EnterShift does after typing, before
                                    ' the cells are read.
                                    ClickCell(s, 2, 6)
                                    cells = {Cell(s, 2, 2), Cell(s, 2, 3), Cell(s, 2, 5)}
                                    total = Cell(s, 2, 9)
                                    payroll = s.PayValue.Text
                                    s.Close()
                                End Sub)
        run.OnMessage("Do you want to save changes to the Schedule?", DialogResult.No)
        run.ExitProgram()
        run.Run()
        Assert.Equal({"", "9:00 A-6:00 P  (L1:00-2:00)", "9:00 A-6:00 P  (L1:00-2:00)"}, cells)
        ' Two 8-hour shifts remain after the cut, for 16 hours; 16 × 12.50 = $200.00, with no
        ' overtime.
        Assert.Equal("16", total)
        Assert.Equal("$200.00", payroll)
    End Sub

    <Fact>
    Public Sub CellHeightButtonSwitchesRowsBetween30And15Pixels()
        Dim run As New ProgramRun()
        Dim heights As New List(Of Integer)
        run.PassTrialMessage()
        AddEmployees(run, "Adams,Ann,,12.50", "Brown,Bob,,10.00")
        OpenSchedule(run, "All", 1)
        run.OnForm(Of MainForm)(Sub(m)
                                    Dim s As SchedulerForm = CType(m.ActiveMdiChild, SchedulerForm)
                                    ' Toolbar button 7 switches row 2 from 30 to 15 pixels and
                                    ' back again, and the edit box rtb1 takes the 15-pixel height
                                    ' as well.
                                    heights.Add(RowHeight(s, 2))
                                    ProgramRun.PressButton(m, 7)
                                    heights.Add(RowHeight(s, 2))
                                    heights.Add(s.rtb1.Height)
                                    ProgramRun.PressButton(m, 7)
                                    heights.Add(RowHeight(s, 2))
                                    s.Close()
                                End Sub)
        run.ExitProgram()
        run.Run()
        Assert.Equal({30, 15, 15, 30}, heights.ToArray())
    End Sub

    <Fact>
    Public Sub SavedShiftsComeBackAfterARestartAndAClosedScheduleAsksToSave()
        ' The first run only stores two employees, which the later runs read back.
        Dim first As New ProgramRun()
        first.PassTrialMessage()
        AddEmployees(first, "Adams,Ann,,12.50", "Brown,Bob,,10.00")
        first.ExitProgram()
        first.Run()

        Dim second As New ProgramRun()
        second.PassTrialMessage()
        OpenSchedule(second, "All", 1)
        second.OnForm(Of MainForm)(Sub(m)
                                       Dim s As SchedulerForm = CType(m.ActiveMdiChild, SchedulerForm)
                                       EnterShift(s, 2, 2, "9+8")
                                       ' MenuItem21 saves the schedule while it holds only
                                       ' Monday's shift; the second employee's Tuesday 10+6 is
                                       ' typed after the save.
                                       m.MenuItem21.PerformClick()
                                       EnterShift(s, 3, 3, "10+6")
                                       s.Close()
                                   End Sub)
        ' Cancel at the save prompt keeps the window open, so a second close is queued; answering
        ' No then drops the unsaved Tuesday shift.
        second.OnMessage("Do you want to save changes to the Schedule?", DialogResult.Cancel)
        second.OnForm(Of SchedulerForm)(Sub(s) s.Close())
        second.OnMessage("Do you want to save changes to the Schedule?", DialogResult.No)
        second.ExitProgram()
        second.Run()

        ' A copy after File > Save still takes the current cell.
        Dim third As New ProgramRun()
        Dim cells() As String = Nothing
        third.PassTrialMessage()
        OpenSchedule(third, "All", 1)
        third.OnForm(Of MainForm)(Sub(m)
                                      Dim s As SchedulerForm = CType(m.ActiveMdiChild, SchedulerForm)
                                      ' These are read as the schedule opens: the saved Monday
                                      ' shift, an empty Tuesday for the second employee, and 8
                                      ' hours in the total column.
                                      cells = {Cell(s, 2, 2), Cell(s, 3, 3), Cell(s, 2, 9), ""}
                                      ClickCell(s, 2, 2)
                                      m.CopyItem.PerformClick()
                                      ' Copies once before and once after MenuItem21, then pastes
                                      ' into Wednesday, column 4; Monday's shift is expected
                                      ' there.
                                      m.MenuItem21.PerformClick()
                                      m.CopyItem.PerformClick()
                                      ClickCell(s, 2, 4)
                                      m.MenuItem16.PerformClick()
                                      ClickCell(s, 2, 5)
                                      cells(3) = Cell(s, 2, 4)
                                      s.Close()
                                  End Sub)
        third.OnMessage("Do you want to save changes to the Schedule?", DialogResult.No)
        third.ExitProgram()
        third.Run()
        Assert.Equal({"9:00 A-6:00 P  (L1:00-2:00)", "", "8", "9:00 A-6:00 P  (L1:00-2:00)"}, cells)

        ' A Schedules.dat cut short is read again from Schedules.bak.
        Using damaged As New FileStream(Path.Combine(third.Folder, "Schedules.dat"), FileMode.Append)
            ' Two bytes are appended to the saved file; the fourth run is still expected to show
            ' Monday's shift.
            damaged.Write({1, 2}, 0, 2)
        End Using
        Dim fourth As New ProgramRun()
        fourth.PassTrialMessage()
        OpenSchedule(fourth, "All", 1)
        ' No save prompt is queued, because nothing is changed in this window.
        fourth.OnForm(Of SchedulerForm)(Sub(s)
                                            cells = {Cell(s, 2, 2)}
                                            s.Close()
                                        End Sub)
        fourth.ExitProgram()
        fourth.Run()
        Assert.Equal({"9:00 A-6:00 P  (L1:00-2:00)"}, cells)
    End Sub

    <Fact>
    Public Sub ShiftPresetsAreListedPastedIntoTheCellAndKeptAfterARestart()
        Dim run As New ProgramRun()
        Dim listed() As String = Nothing
        Dim pasted, shown As String
        run.PassTrialMessage()
        AddEmployees(run, "Adams,Ann,,12.50")
        run.OnForm(Of MainForm)(Sub(m) m.MenuItem24.PerformClick())
        run.OnForm(Of ShiftsForm)(Sub(f)
                                      ' Start index 17 is later listed as 8:30 A and index 32 as
                                      ' 4:00 P, which fits half-hour steps from midnight: 17 × 0.5
                                      ' = 8.5 and 32 × 0.5 = 16.
                                      f.StartComboBox.SelectedIndex = 17
                                      f.LengthUpDown.Value = 4
                                      f.AddButton.PerformClick()
                                      f.StartComboBox.SelectedIndex = 32
                                      f.LengthUpDown.Value = 8
                                      f.AddButton.PerformClick()
                                      f.OkButton.PerformClick()
                                  End Sub)
        ' With two presets stored, eight more Add clicks pass the limit of 9, and the message is
        ' expected once; Cancel then discards the added presets, as the restart's list of two
        ' shows.
        run.OnForm(Of MainForm)(Sub(m) m.MenuItem24.PerformClick())
        run.OnForm(Of ShiftsForm)(Sub(f)
                                      For i As Integer = 3 To 10
                                          f.AddButton.PerformClick()
                                      Next
                                  End Sub)
        run.OnMessage("The maximum number of Shifts is 9")
        run.OnForm(Of ShiftsForm)(Sub(f) f.CancelFormButton.PerformClick())
        OpenSchedule(run, "All", 1)
        run.OnForm(Of MainForm)(Sub(m)
                                    Dim s As SchedulerForm = CType(m.ActiveMdiChild, SchedulerForm)
                                    ClickCell(s, 2, 2)
                                    ' Menu item 0 of toolbar button 8's drop-down picks preset 1;
                                    ' pressing the button itself then writes the preset into the
                                    ' edit box as start+length, 8.5+4.0.
                                    m.ToolBar1.Buttons(8).DropDownMenu.MenuItems(0).PerformClick()
                                    ProgramRun.PressButton(m, 8)
                                    pasted = s.rtb1.Text
                                    ' Leaving the cell turns 8.5+4.0 into 8:30 A-12:30 P, with no
                                    ' lunch for this 4-hour shift.
                                    ClickCell(s, 2, 3)
                                    shown = Cell(s, 2, 2)
                                    s.Close()
                                End Sub)
        run.OnMessage("Do you want to save changes to the Schedule?", DialogResult.No)
        run.ExitProgram()
        run.Run()
        Assert.Equal("8.5+4.0", pasted)
        Assert.Equal("8:30 A-12:30 P", shown)

        Dim again As New ProgramRun()
        again.PassTrialMessage()
        again.OnForm(Of MainForm)(Sub(m)
                                      ' Each preset is listed with its number, its start time and
                                      ' its length in hours.
                                      listed = m.ToolBar1.Buttons(8).DropDownMenu.MenuItems.Cast(Of MenuItem)().Select(Function(i) i.Text).ToArray()
                                      m.MenuItem9.PerformClick()
                                  End Sub)
        again.Run()
        Assert.Equal({"1  8:30 A + 4.0hrs", "2  4:00 P + 8.0hrs"}, listed)
    End Sub

    <Fact>
    Public Sub AWeekSavedAsTemplateFillsAnotherWeek()
        Dim run As New ProgramRun()
        Dim cells() As String = Nothing
        Dim pasted As String = ""
        ' The file dialog receives this same path both when the template is saved and when it is
        ' applied.
        Dim template As String = Path.Combine(run.Folder, "Templates", "week.bin")
        run.PassTrialMessage()
        AddEmployees(run, "Adams,Ann,,12.50", "Brown,Bob,,10.00")
        OpenSchedule(run, "All", 1)
        run.OnForm(Of MainForm)(Sub(m)
                                    Dim s As SchedulerForm = CType(m.ActiveMdiChild, SchedulerForm)
                                    EnterShift(s, 2, 2, "9+8")
                                    EnterShift(s, 3, 2, "10+6")
                                    ClickCell(s, 2, 2)
                                    ' MenuItem19 saves the week as a template, and the file dialog
                                    ' that follows is given the path.
                                    m.MenuItem19.PerformClick()
                                End Sub)
        run.OnCommonDialog(template)
        ' Copy and paste after the save still take the current cell.
        run.OnForm(Of MainForm)(Sub(m)
                                    Dim s As SchedulerForm = CType(m.ActiveMdiChild, SchedulerForm)
                                    m.CopyItem.PerformClick()
                                    ClickCell(s, 2, 4)
                                    m.MenuItem16.PerformClick()
                                    ClickCell(s, 2, 5)
                                    pasted = Cell(s, 2, 4)
                                    s.Close()
                                End Sub)
        run.OnMessage("Do you want to save changes to the Schedule?", DialogResult.No)
        ' The template's lunchless shift replaces one with a lunch.
        OpenSchedule(run, "All", 0)
        run.OnForm(Of MainForm)(Sub(m)
                                    EnterShift(CType(m.ActiveMdiChild, SchedulerForm), 3, 2, "9+8")
                                    m.UseTemplateItem.PerformClick()
                                End Sub)
        run.OnCommonDialog(template)
        run.OnForm(Of SchedulerForm)(Sub(s)
                                         cells = {Cell(s, 2, 2), Cell(s, 3, 2), Cell(s, 3, 9)}
                                         s.Close()
                                     End Sub)
        run.OnMessage("Do you want to save changes to the Schedule?", DialogResult.No)
        run.ExitProgram()
        run.Run()
        Assert.Equal("9:00 A-6:00 P  (L1:00-2:00)", pasted)
        ' The second employee's Monday becomes the template's 10+6 shift, and the total is 6
        ' hours, not 6 plus the 8 typed before.
        Assert.Equal({"9:00 A-6:00 P  (L1:00-2:00)", "10:00 A-4:00 P", "6"}, cells)
    End Sub

    ''' <summary>Points at the clock face, hour h on the inner ring, and clicks.</summary>
    Private Shared Sub ClickClock(ByVal s As SchedulerForm, ByVal hour As Double)
        ' For hour 9, PointAtClock's angle is 9.15 × π/6, about 4.79 radians, which puts the
        ' cursor about (20, 57) from the picture box's top-left corner at radius 40.
        PointAtClock(s, s.ClockPictureBox, hour, 40)
        ' OnClick is protected, so it is called through reflection; the clock's handlers read the
        ' cursor position set just before the call.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(s.ClockPictureBox, New Object() {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub TheClockPicksAStartAndTheHours()
        Dim run As New ProgramRun()
        Dim shown As String = ""
        run.PassTrialMessage()
        AddEmployees(run, "Adams,Ann,,12.50")
        OpenSchedule(run, "All", 1)
        run.OnForm(Of MainForm)(Sub(m)
                                    Dim s As SchedulerForm = CType(m.ActiveMdiChild, SchedulerForm)
                                    ' Toolbar button 6 is pressed before the clock is used and
                                    ' again after.
                                    ProgramRun.PressButton(m, 6)
                                    ClickCell(s, 2, 3)
                                    ' The first click picks the start hour, 9, and the second
                                    ' picks the hours, 8; the cell then matches a typed 9+8, lunch
                                    ' included.
                                    ClickClock(s, 9)
                                    ClickClock(s, 8)
                                    shown = Cell(s, 2, 3)
                                    ProgramRun.PressButton(m, 6)
                                    s.Close()
                                End Sub)
        run.OnMessage("Do you want to save changes to the Schedule?", DialogResult.No)
        run.ExitProgram()
        run.Run()
        Assert.Equal("9:00 A-6:00 P  (L1:00-2:00)", shown)
    End Sub

End Class
