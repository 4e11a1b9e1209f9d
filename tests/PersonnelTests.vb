Public Class PersonnelTests
    Inherits ProgramTest

    <Fact>
    Public Sub EmployeesAreAddedEditedDeletedFilteredAndSurviveARestart()
        Dim run As New ProgramRun()
        Dim allNames, barNames As String()
        run.PassTrialMessage()
        AddDepartments(run, {"Bar", "Kitchen"}, {"500", "800"})
        AddEmployees(run, "Adams,Ann,Bar,12.50", "Brown,Bob,Kitchen,450.00S", "Cole,Cid,Bar,10.00")
        run.OnForm(Of MainForm)(Sub(m) m.MenuItem17.PerformClick())
        ' Monday off for Adams, then a pay rise for Cole.
        run.OnForm(Of EmployeeListForm)(Sub(l)
                                            l.EmployeeList.SelectedIndex = 0
                                            l.EditEmp.PerformClick()
                                        End Sub)
        run.OnForm(Of EmployeeDetailsForm)(Sub(d) d.bAvail.PerformClick())
        run.OnForm(Of AvailabilityForm)(Sub(a)
                                            a.MondayRadio.Checked = True
                                            a.DayOffButton.PerformClick()
                                            a.OkButton.PerformClick()
                                        End Sub)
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
        run.OnMessage("First and Last Name are required.")
        run.OnForm(Of EmployeeDetailsForm)(Sub(d) d.btnMiddle.PerformClick())
        run.OnForm(Of EmployeeListForm)(Sub(l)
                                            l.EmployeeList.SelectedIndex = 1
                                            l.DelEmp.PerformClick()
                                        End Sub)
        run.OnMessage("Are you sure you want to delete Brown", DialogResult.Yes)
        run.OnForm(Of EmployeeListForm)(Sub(l)
                                            l.ComboBox1.SelectedIndex = l.ComboBox1.Items.IndexOf("Bar")
                                            barNames = l.EmployeeList.Items.Cast(Of String)().ToArray()
                                            l.btnOK.PerformClick()
                                        End Sub)
        run.ExitProgram()
        run.Run()
        Assert.Equal(New String() {"Adams,Ann ", "Cole,Cid "}, barNames)
        Assert.Contains("Brown, Bob  deleted on", File.ReadAllText(Path.Combine(run.Folder, "RbyteDelLog.txt")))

        Dim again As New ProgramRun()
        again.PassTrialMessage()
        again.OnForm(Of MainForm)(Sub(m) m.MenuItem17.PerformClick())
        again.OnForm(Of EmployeeListForm)(Sub(l)
                                              allNames = l.EmployeeList.Items.Cast(Of String)().ToArray()
                                              l.btnOK.PerformClick()
                                          End Sub)
        again.ExitProgram()
        again.Run()
        Assert.Equal(New String() {"Adams,Ann ", "Cole,Cid "}, allNames)
        Assert.Equal("11.00", ScheduleState.EmployeeRecords(2).Address)
        Assert.Equal("0096000000960096009600960096", ScheduleState.EmployeeRecords(1).City)
        Assert.DoesNotContain("Adams", File.ReadAllText(Path.Combine(run.Folder, "Employees.dat")))
    End Sub

End Class
