Imports System.Reflection

''' <summary>
''' Steps that several tests take through the program's own dialogs.
''' </summary>
Public Module Script

    ''' <summary>Types into a text box: its text, then the key-up its handlers listen for.</summary>
    Public Sub TypeInto(ByVal box As Control, ByVal text As String)
        box.Text = text
        GetType(Control).GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, New Object() {New KeyEventArgs(Keys.A)})
    End Sub

    ''' <summary>Operations > Departments...: adds each department with its budget, then OK.</summary>
    Public Sub AddDepartments(ByVal run As ProgramRun, ByVal names() As String, ByVal budgets() As String)
        run.OnForm(Of MainForm)(Sub(m) m.DepartmentsItem.PerformClick())
        run.OnForm(Of DepartmentForm)(Sub(d)
                                          For i As Integer = 0 To names.Length - 1
                                              TypeInto(d.NewDeptTextBox, names(i))
                                              d.BudgetTextBox.Text = budgets(i)
                                              d.AddButton.PerformClick()
                                          Next
                                          d.OkButton.PerformClick()
                                      End Sub)
    End Sub

    ''' <summary>
    ''' Operations > Personnel..., Add...: each employee as "Last,First,Department,Pay", a pay
    ''' ending in S as a weekly salary; then Close and OK.
    ''' </summary>
    Public Sub AddEmployees(ByVal run As ProgramRun, ByVal ParamArray employees() As String)
        run.OnForm(Of MainForm)(Sub(m) m.MenuItem17.PerformClick())
        run.OnForm(Of EmployeeListForm)(Sub(l) l.AddEmp.PerformClick())
        run.OnForm(Of EmployeeDetailsForm)(Sub(d)
                                               For Each employee As String In employees
                                                   Dim fields() As String = employee.Split(","c)
                                                   d.LNametxt.Text = fields(0)
                                                   d.FirstNameTextBox.Text = fields(1)
                                                   d.ComboBox1.Text = fields(2)
                                                   d.rbSalary.Checked = fields(3).EndsWith("S")
                                                   d.HourlyRadio.Checked = Not d.rbSalary.Checked
                                                   d.txtPay.Text = fields(3).TrimEnd("S"c)
                                                   d.LeftButton.PerformClick()
                                               Next
                                               d.btnMiddle.PerformClick()
                                           End Sub)
        run.OnForm(Of EmployeeListForm)(Sub(l) l.btnOK.PerformClick())
    End Sub

End Module
