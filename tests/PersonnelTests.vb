''' <summary>
''' Two scripted scenarios on the employee screens. The first adds departments and three employees,
''' edits Adams's availability and Cole's pay, has an employee without a first name refused, deletes
''' Brown and filters by department. It then restarts twice in the same folder: once to check that
''' the edits survived in the saved files, and once after corrupting Employees.dat to check that the
''' backup restores it. The second prints a personnel report with chosen fields and checks the
''' printed text.
''' </summary>
Public Class PersonnelTests
    Inherits ProgramTest

    ''' <summary>Clicks hour h on the availability clock: the inner ring is AM, the outer PM.</summary>
    Private Shared Sub PickTime(ByVal a As AvailabilityForm, ByVal hour As Double, ByVal pm As Boolean, ByVal button As MouseButtons)
        PointAtClock(a, a.ClockPicture, hour, If(pm, 55, 40))
        ' OnMouseDown is protected, so it is invoked by reflection to raise MouseDown on the clock
        ' with the chosen button; the event's own X and Y are zero.
        GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(a.ClockPicture, New Object() {New MouseEventArgs(button, 1, 0, 0, 0)})
    End Sub

    <Fact>
    Public Sub EmployeesAreAddedEditedDeletedFilteredAndSurviveARestart()
        Dim run As New ProgramRun()
        Dim allNames, barNames As String()
        Dim saturday As New List(Of String)
        run.PassTrialMessage()
        AddDepartments(run, {"Bar", "Kitchen"}, {"500", "800"})
        AddEmployees(run, "Adams,Ann,Bar,12.50", "Brown,Bob,Kitchen,450.00S", "Cole,Cid,Bar,10.00")
        run.OnForm(Of MainForm)(Sub(m) m.MenuItem17.PerformClick())
        ' Monday off for Adams and Saturday from 9 AM with no end, then a pay rise for Cole.
        run.OnForm(Of EmployeeListForm)(Sub(l)
                                            ' Index 0 is Adams and index 2 is Cole, as the later
                                            ' checks on their records show.
                                            l.EmployeeList.SelectedIndex = 0
                                            l.EditEmp.PerformClick()
                                        End Sub)
        run.OnForm(Of EmployeeDetailsForm)(Sub(d) d.bAvail.PerformClick())
        run.OnForm(Of AvailabilityForm)(Sub(a)
                                            a.MondayRadio.Checked = True
                                            a.DayOffButton.PerformClick()
                                            a.SaturdayRadio.Checked = True
                                            PickTime(a, 5, True, MouseButtons.Right)
                                            a.DayOffButton.PerformClick()
                                            PickTime(a, 9, False, MouseButtons.Left)
                                            ' The Saturday label is read after the 9 AM pick and
                                            ' must match what the restarted program shows.
                                            saturday.Add(a.SaturdayLabel.Text)
                                            a.OkButton.PerformClick()
                                        End Sub)
        ' LeftButton keeps the edits: Cole's pay, set the same way, is 11.00 after the restart.
        run.OnForm(Of EmployeeDetailsForm)(Sub(d) d.LeftButton.PerformClick())
        run.OnForm(Of EmployeeListForm)(Sub(l)
                                            l.EmployeeList.SelectedIndex = 2
                                            l.EditEmp.PerformClick()
                                        End Sub)
        run.OnForm(Of EmployeeDetailsForm)(Sub(d)
                                               d.txtPay.Text = "11.00"
                                               d.LeftButton.PerformClick()
                                           End Sub)
        ' An empty first name is refused, then Brown is deleted.
        run.OnForm(Of EmployeeListForm)(Sub(l) l.AddEmp.PerformClick())
        run.OnForm(Of EmployeeDetailsForm)(Sub(d)
                                               d.LNametxt.Text = "Dunn"
                                               d.LeftButton.PerformClick()
                                           End Sub)
        ' Only the last name is filled in, which brings this message. OnMessage matches by
        ' containment, so the box text may go on past it.
        run.OnMessage("First and Last Name are required.")
        ' btnMiddle leaves the details window without adding Dunn, who is absent from every list
        ' read later.
        run.OnForm(Of EmployeeDetailsForm)(Sub(d) d.btnMiddle.PerformClick())
        run.OnForm(Of EmployeeListForm)(Sub(l)
                                            l.EmployeeList.SelectedIndex = 1
                                            l.DelEmp.PerformClick()
                                        End Sub)
        ' Yes confirms, and the deletion is written to RbyteDelLog.txt, which is checked after the
        ' run.
        run.OnMessage("Are you sure you want to delete Brown", DialogResult.Yes)
        run.OnForm(Of EmployeeListForm)(Sub(l)
                                            ' Choosing Bar filters the list; the items end with a
                                            ' space, as the asserted names show.
                                            l.ComboBox1.SelectedIndex = l.ComboBox1.Items.IndexOf("Bar")
                                            barNames = l.EmployeeList.Items.Cast(Of String)().ToArray()
                                            l.btnOK.PerformClick()
                                        End Sub)
        run.ExitProgram()
        run.Run()
        Assert.Equal(New String() {"Adams,Ann ", "Cole,Cid "}, barNames)
        Assert.Contains("Brown, Bob  deleted on", File.ReadAllText(Path.Combine(run.Folder, "RbyteDelLog.txt")))

        ' Run resets the program's modules whenever it is not the first in the process, so this
        ' run reloads everything from the files in the same folder.
        Dim again As New ProgramRun()
        again.PassTrialMessage()
        again.OnForm(Of MainForm)(Sub(m) m.MenuItem17.PerformClick())
        again.OnForm(Of EmployeeListForm)(Sub(l)
                                              allNames = l.EmployeeList.Items.Cast(Of String)().ToArray()
                                              l.EmployeeList.SelectedIndex = 0
                                              l.EditEmp.PerformClick()
                                          End Sub)
        again.OnForm(Of EmployeeDetailsForm)(Sub(d) d.bAvail.PerformClick())
        again.OnForm(Of AvailabilityForm)(Sub(a)
                                              saturday.Add(a.SaturdayLabel.Text)
                                              a.CancelFormButton.PerformClick()
                                          End Sub)
        again.OnForm(Of EmployeeDetailsForm)(Sub(d) d.RightButton.PerformClick())
        again.OnForm(Of EmployeeListForm)(Sub(l) l.btnOK.PerformClick())
        again.ExitProgram()
        again.Run()
        Assert.Equal(New String() {"Adams,Ann ", "Cole,Cid "}, allNames)
        ' Records are read from 1: after Brown's deletion, 1 is Adams and 2 is Cole, as the
        ' restore check below also shows.
        Assert.Equal("11.00", ScheduleState.EmployeeRecords(2).Pay)
        Assert.Equal("0096000000960096009600963600", ScheduleState.EmployeeRecords(1).Availability)
        Assert.Equal({"9:00 AM to Midnight", "9:00 AM to Midnight"}, saturday.ToArray())
        ' The saved file does not hold the name as plain text.
        Assert.DoesNotContain("Adams", File.ReadAllText(Path.Combine(run.Folder, "Employees.dat")))

        ' An Employees.dat that does not decrypt is replaced by the backup written beside it.
        File.WriteAllText(Path.Combine(run.Folder, "Employees.dat"), "broken")
        ' Only start-up and exit are scripted, since the files are loaded at start-up and no
        ' window needs opening to check the records.
        Dim restored As New ProgramRun()
        restored.PassTrialMessage()
        restored.ExitProgram()
        restored.Run()
        Assert.Equal({"Adams", "Cole"}, {ScheduleState.EmployeeRecords(1).LastName, ScheduleState.EmployeeRecords(2).LastName})
    End Sub

    <Fact>
    Public Sub PersonnelReportPrintsTheChosenEmployeesAndFields()
        Dim run As New ProgramRun()
        Dim earlier As HashSet(Of String) = Printed.Before()
        run.PassTrialMessage()
        AddDepartments(run, {"Bar", "Kitchen"}, {"500", "800"})
        AddEmployees(run, "Adams,Ann,Bar,12.50", "Brown,Bob,Kitchen,10.00", "Cole,Cid,Bar,11.00")
        run.OnForm(Of MainForm)(Sub(m) m.MenuItem17.PerformClick())
        run.OnForm(Of EmployeeListForm)(Sub(l) l.btnPrint.PerformClick())
        run.OnForm(Of EmployeeFieldsForm)(Sub(f)
                                              ' The checked fields decide the report's columns,
                                              ' asserted below as Name, Department and PayRate.
                                              f.clb1.SetItemChecked(1, False)
                                              f.clb2.SetItemChecked(0, True)
                                              f.clb2.SetItemChecked(9, True)
                                              f.btnPrint.PerformClick()
                                          End Sub)
        run.OnForm(Of PrintPreviewDialog)(Sub(p)
                                              ' Mono's preview leaves its own controller on the
                                              ' document, so the standard one is set before
                                              ' printing, as PrintFromPreview also does.
                                              p.Document.PrintController = New Drawing.Printing.StandardPrintController()
                                              p.Document.Print()
                                              p.Close()
                                          End Sub)
        run.OnForm(Of EmployeeFieldsForm)(Sub(f) f.btnClose.PerformClick())
        run.OnForm(Of EmployeeListForm)(Sub(l) l.btnOK.PerformClick())
        run.ExitProgram()
        run.Run()
        ' Since waits for one new job, and Single fails if another one arrived.
        Dim report As String = Printed.Since(earlier, 1).Single()
        Assert.Matches("Name +Department +PayRate", report)
        Assert.Matches("Adams, ?Ann +Bar +12\.50", report)
        Assert.Matches("Cole, ?Cid +Bar +11\.00", report)
        ' Brown, in Kitchen, is not printed, while both Bar employees are.
        Assert.DoesNotContain("Brown", report)
    End Sub

End Class
