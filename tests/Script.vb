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

    ''' <summary>
    ''' Points at hour h of a clock face drawn around (60, 60) of its picture box, at the given
    ''' distance from the centre, and moves the mouse there as the clock's handlers read it.
    ''' </summary>
    Public Sub PointAtClock(ByVal form As Form, ByVal clock As Control, ByVal hour As Double, ByVal radius As Integer)
        Dim angle As Double = (hour + 0.15) * Math.PI / 6
        Dim origin As Point = form.PointToScreen(clock.Location)
        Cursor.Position = New Point(origin.X + 60 + CInt(radius * Math.Sin(angle)), origin.Y + 60 - CInt(radius * Math.Cos(angle)))
        GetType(Control).GetMethod("OnMouseMove", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(clock, New Object() {New MouseEventArgs(MouseButtons.None, 0, 0, 0, 0)})
    End Sub

End Module

''' <summary>
''' What a user does in the schedule window's grid.
''' </summary>
Public Module GridScript

    Private Function Invoke(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        Return target.GetType().GetMethod(name, flags).Invoke(target, args)
    End Function

    ''' <summary>File > New Schedule...: the department and the week (list position), then OK.</summary>
    Public Sub OpenSchedule(ByVal run As ProgramRun, ByVal department As String, ByVal week As Integer)
        run.OnForm(Of MainForm)(Sub(m) m.MenuItem2.PerformClick())
        run.OnForm(Of ScheduleForm)(Sub(s)
                                        s.ComboBox1.SelectedIndex = s.ComboBox1.Items.IndexOf(department)
                                        s.ListBox1.SelectedIndex = week
                                        s.Button1.PerformClick()
                                    End Sub)
    End Sub

    ''' <summary>A left click in the middle of a cell.</summary>
    Public Sub ClickCell(ByVal s As SchedulerForm, ByVal row As Integer, ByVal col As Integer)
        Dim grid As AxMSFlexGridLib.AxMSFlexGrid = s.mfgEmpSched
        Dim x As Integer = CInt(Invoke(grid, "ColumnLeft", col)) + 5
        Dim y As Integer = CInt(Invoke(grid, "RowTop", row)) + 5
        Invoke(grid, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
        Invoke(grid, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
    End Sub

    ''' <summary>Clicks a cell, types the text into the edit box over it, then clicks the next cell.</summary>
    Public Sub EnterShift(ByVal s As SchedulerForm, ByVal row As Integer, ByVal col As Integer, ByVal text As String)
        ClickCell(s, row, col)
        s.rtb1.Focus()
        s.rtb1.Text = text
        ClickCell(s, row, If(col < 8, col + 1, 2))
    End Sub

    ''' <summary>The height in pixels of a grid row as drawn.</summary>
    Public Function RowHeight(ByVal s As SchedulerForm, ByVal row As Integer) As Integer
        Return CInt(Invoke(s.mfgEmpSched, "RowTop", row + 1)) - CInt(Invoke(s.mfgEmpSched, "RowTop", row))
    End Function

    Public Function Cell(ByVal s As SchedulerForm, ByVal row As Integer, ByVal col As Integer) As String
        Return s.mfgEmpSched.get_TextMatrix(row, col)
    End Function

End Module
