''' <summary>
''' Prints the week and day schedules through each of the program's routes and checks the text that
''' reaches the printer. PrintFromPreview stands in for the preview's Print button and can capture
''' the lines a SchedulePrintDocument is about to draw. Both tests enter shifts into a freshly
''' opened schedule and drive the ordering, print and preview windows in the order the program opens
''' them. Afterwards they read the PDFs collected by Printed.
''' </summary>
Public Class PrintTests
    Inherits ProgramTest

    ''' <summary>
    ''' The preview's Print button, then the preview is closed. Mono's button does not print and its
    ''' preview leaves its own controller on the document, so this does what the button does on
    ''' Windows: print the document through the standard controller.
    ''' </summary>
    Private Shared Sub PrintFromPreview(ByVal run As ProgramRun, Optional ByVal lines As List(Of String) = Nothing)
        run.OnForm(Of PrintPreviewDialog)(Sub(p)
                                              ' The lines are copied before printing. The cast
                                              ' only suits schedule prints, so callers pass a list
                                              ' only for those.
                                              If lines IsNot Nothing Then lines.AddRange(CType(p.Document, SchedulePrintDocument).Lines)
                                              p.Document.PrintController = New Drawing.Printing.StandardPrintController()
                                              p.Document.Print()
                                              p.Close()
                                          End Sub)
    End Sub

    <Fact>
    Public Sub WeekSchedulePrintsFromTheMenuTheToolbarAndThePreview()
        Dim run As New ProgramRun()
        Dim earlier As HashSet(Of String) = Printed.Before()
        run.PassTrialMessage()
        AddEmployees(run, "Adams,Ann,,12.50", "Brown,Bob,,10.00")
        OpenSchedule(run, "All", 1)
        run.OnForm(Of MainForm)(Sub(m)
                                    Dim s As SchedulerForm = CType(m.ActiveMdiChild, SchedulerForm)
                                    EnterShift(s, 2, 2, "9+8")
                                    ' Adams is in column 2 at 9 for 8 hours and Brown in column 3
                                    ' at 10 for 6; the pages show these as 9:00 A-6:00 and 10:00
                                    ' A-4:00.
                                    EnterShift(s, 3, 3, "10+6")
                                    m.MenuItem10.PerformClick()
                                End Sub)
        ' The ordering dialog opens first on each of the three print routes and is closed each
        ' time.
        run.OnForm(Of OrderingDialog)(Sub(o) o.Close())
        run.OnCommonDialog()
        PrintFromPreview(run)
        ' Toolbar buttons 1 and 2 are pressed through PressButton; only the second is followed by
        ' a preview.
        run.OnForm(Of MainForm)(Sub(m) ProgramRun.PressButton(m, 1))
        run.OnForm(Of OrderingDialog)(Sub(o) o.Close())
        run.OnForm(Of MainForm)(Sub(m) ProgramRun.PressButton(m, 2))
        run.OnForm(Of OrderingDialog)(Sub(o) o.Close())
        PrintFromPreview(run)
        run.OnForm(Of SchedulerForm)(Sub(s) s.Close())
        run.OnMessage("Do you want to save changes to the Schedule?", DialogResult.No)
        run.ExitProgram()
        run.Run()
        ' Under Mono a preview opened after the print dialog may send its own job as well.
        Dim pages() As String = Printed.Since(earlier, 3).Where(Function(p) p.Contains("Adams, Ann")).ToArray()
        Assert.InRange(pages.Length, 3, 4)
        For Each page As String In pages
            Assert.Contains("9:00 A-6:00", page)
            Assert.Contains("10:00 A-4:00", page)
            Assert.Contains("Monday", page)
        Next
    End Sub

    <Fact>
    Public Sub DaySchedulePrintsTheEmployeesOfTheChosenDay()
        Dim run As New ProgramRun()
        Dim earlier As HashSet(Of String) = Printed.Before()
        Dim monday As Date
        Dim lines As New List(Of String)
        run.PassTrialMessage()
        AddEmployees(run, "Adams,Ann,,12.50", "Brown,Bob,,10.00")
        OpenSchedule(run, "All", 1)
        run.OnForm(Of MainForm)(Sub(m)
                                    Dim s As SchedulerForm = CType(m.ActiveMdiChild, SchedulerForm)
                                    ' Row 1 of column 2 holds the Monday's date.
                                    monday = CDate(Cell(s, 1, 2))
                                    EnterShift(s, 2, 2, "9+8")
                                    EnterShift(s, 3, 2, "10+6")
                                    m.MenuItem25.PerformClick()
                                End Sub)
        run.OnForm(Of PrintDayForm)(Sub(p)
                                        ' Tuesday has no shifts, so after the save question the
                                        ' program reports no scheduled employees and the form
                                        ' stays open for another date.
                                        p.mc1.SetDate(monday.AddDays(1))
                                        p.bnPrint.PerformClick()
                                    End Sub)
        run.OnMessage("Do you want to save changes to the weekly schedule", DialogResult.No)
        run.OnMessage("contains no scheduled employees")
        run.OnForm(Of PrintDayForm)(Sub(p)
                                        p.mc1.SetDate(monday)
                                        p.bnPrint.PerformClick()
                                    End Sub)
        ' This time Yes saves the schedule before the day is printed.
        run.OnMessage("Do you want to save changes to the weekly schedule", DialogResult.Yes)
        PrintFromPreview(run, lines)
        run.OnForm(Of PrintDayForm)(Sub(p) p.CloseButton.PerformClick())
        run.OnForm(Of SchedulerForm)(Sub(s) s.Close())
        run.ExitProgram()
        run.Run()
        ' Each line is an employee's fields joined by +. Adams's 9+8 shows as 9:00A-6:00P with
        ' lunch from 1:00 to 2:00, and Brown's 10+6 has no lunch.
        Assert.Equal({Nothing, "Adams,A+9:00A-6:00P+(L1:00-2:00)", "Brown,B+10:00A-4:00P"}, lines.ToArray())
        ' libgdiplus leaves out the names, which the code draws into a box one line high.
        Dim page As String = Printed.Since(earlier, 1).Single()
        Assert.Contains(Format(monday, "D"), page)
        Assert.Matches("9:00A-6:00P\s+\(L1:00-2:00\)\s+10:00A-4:00P", page)
    End Sub

End Class
