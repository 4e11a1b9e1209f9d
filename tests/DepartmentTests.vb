Imports System.Reflection

Public Class DepartmentTests
    Inherits ProgramTest

    ''' <summary>
    ''' Invokes a non-public instance method by name through reflection, so a control can be driven
    ''' as if the user had acted. The named method must take a single EventArgs, since that is the
    ''' one argument passed.
    ''' </summary>
    Private Shared Sub Raise(ByVal control As Control, ByVal handler As String)
        control.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' FindItemWithText returns the first item whose text begins with name. That item is selected
    ''' before the handler runs, so a handler that reads the selection finds it.
    ''' </summary>
    Private Shared Sub Pick(ByVal d As DepartmentForm, ByVal name As String, ByVal handler As String)
        Dim item As ListViewItem = d.DeptListView.FindItemWithText(name)
        item.Selected = True
        Raise(d.DeptListView, handler)
    End Sub

    <Fact>
    Public Sub DepartmentsAreAddedRebudgetedAndDeletedWithTheirEmployeesReassigned()
        Dim run As New ProgramRun()
        run.PassTrialMessage()
        AddDepartments(run, {"Bar", "Kitchen", "Hall"}, {"500", "800", "300"})
        AddEmployees(run, "Adams,Ann,Hall,10.00", "Brown,Bob,Hall,11.00")
        run.OnForm(Of MainForm)(Sub(m) m.DepartmentsItem.PerformClick())
        run.OnForm(Of DepartmentForm)(Sub(d)
                                          TypeInto(d.NewDeptTextBox, "bar")
                                          d.AddButton.PerformClick()
                                      End Sub)
        run.OnMessage("bar already exists")
        run.OnForm(Of DepartmentForm)(Sub(d)
                                          For i As Integer = 4 To 10
                                              TypeInto(d.NewDeptTextBox, "D" & i)
                                              d.AddButton.PerformClick()
                                          Next
                                      End Sub)
        run.OnMessage("The maximum number of Departments is 9")
        run.OnForm(Of DepartmentForm)(Sub(d)
                                          Pick(d, "Kitchen", "OnDoubleClick")
                                          d.BudgetTextBox.Text = "900"
                                          d.AddButton.PerformClick()
                                          Pick(d, "Hall", "OnItemActivate")
                                          d.DeleteButton.PerformClick()
                                      End Sub)
        run.OnMessage("Are you sure you want to delete Hall", DialogResult.Yes)
        ' The list holds Hall's two employees. Picking Bar in the combo box and selecting both
        ' rows moves them to Bar, and the closing asserts check this.
        run.OnForm(Of EmployeeListForm)(Sub(l)
                                            Assert.Equal(2, l.EmployeeList.Items.Count)
                                            l.ComboBox1.SelectedIndex = l.ComboBox1.Items.IndexOf("Bar")
                                            l.EmployeeList.SetSelected(0, True)
                                            l.EmployeeList.SetSelected(1, True)
                                            l.btnOK.PerformClick()
                                        End Sub)
        run.OnForm(Of DepartmentForm)(Sub(d) d.OkButton.PerformClick())
        run.ExitProgram()
        run.Run()
        ' Hall's slot is gone and the other eight names follow the empty slot 0 in the order
        ' shown.
        Assert.Equal(New String() {Nothing, "Kitchen", "Bar", "D4", "D5", "D6", "D7", "D8", "D9"}, ScheduleState.DepartmentNames)
        Assert.Equal(900.0F, ScheduleState.DepartmentBudgets(1))
        ' Both the parsed records and the raw line in EmployeeLines must show Bar, since either
        ' one can be read later.
        Assert.Equal({"Bar", "Bar"}, {ScheduleState.EmployeeRecords(1).Department, ScheduleState.EmployeeRecords(2).Department})
        Assert.Equal("Bar", ScheduleState.EmployeeLines(2).Split(","c)(4))
    End Sub

    <Fact>
    Public Sub TheOpenSchedulesOnlyDepartmentIsRebudgetedThenDeleted()
        Dim run As New ProgramRun()
        run.PassTrialMessage()
        AddDepartments(run, {"Bar"}, {"500"})
        AddEmployees(run, "Adams,Ann,Bar,10.00")
        OpenSchedule(run, "Bar", 1)
        run.OnForm(Of MainForm)(Sub(m) m.DepartmentsItem.PerformClick())
        run.OnForm(Of DepartmentForm)(Sub(d)
                                          Pick(d, "Bar", "OnDoubleClick")
                                          d.BudgetTextBox.Text = "900"
                                          d.AddButton.PerformClick()
                                          Pick(d, "Bar", "OnItemActivate")
                                          d.DeleteButton.PerformClick()
                                      End Sub)
        run.OnMessage("Are you sure you want to delete Bar", DialogResult.Yes)
        run.OnForm(Of DepartmentForm)(Sub(d) d.OkButton.PerformClick())
        ' The schedule window that OpenSchedule opened stays open through the deletion and is
        ' closed here, before the program exits.
        run.OnForm(Of SchedulerForm)(Sub(s) s.Close())
        run.ExitProgram()
        run.Run()
        Assert.Equal(New String() {Nothing}, ScheduleState.DepartmentNames)
        Assert.Equal("", ScheduleState.EmployeeLines(1).Split(","c)(4))
    End Sub

End Class
