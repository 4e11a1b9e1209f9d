Option Strict On
''' <summary>
''' Lists employees and works in two modes. When opened from the "Departments" window it only
''' reassigns employees whose department was removed. Otherwise it is the normal add, edit, delete
''' and print view.
''' </summary>
Public Class EmployeeListForm

    Private p As MsgBoxResult
    Private o As Short
    Private u As Short
    Private selempdel As Short
    'temp var to tell if this is being used to reassign
    'the departments of a of employees that 
    'were in a department deleted by the user
    Dim reassignMode As Boolean = False
    Dim btempdel As Boolean = False

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub EditEmp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditEmp.Click
        Dim f As New EmployeeDetailsForm
        ScheduleState.DetailsMode = "Edit"
        ScheduleState.EmployeeListWindow = Windows.Forms.Form.ActiveForm
        ' In the "All" view list position n is record n + 1, because EmployeeRecords starts at 1.
        ' Filtered views look the record up through ListedRecords instead.
        If ComboBox1.SelectedIndex = 0 Then
            ScheduleState.SelectedRecord = CShort(EmployeeList.SelectedIndex + 1)
        Else
            ScheduleState.SelectedRecord = ScheduleState.ListedRecords(EmployeeList.SelectedIndex)
        End If
        EmployeeList.Select()
        f.Text = "Employee-" & ScheduleState.EmployeeRecords(ScheduleState.SelectedRecord).ListedName
        f.ShowDialog(Me)
    End Sub

    Private Sub femplist_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The mode comes from the owner's caption, so this form must be shown with an owner.
        If Owner.Text = "Departments" Then
            reassignMode = True
        End If
        ScheduleState.EmployeeListWindow = Me
        If reassignMode = True Then
            ' change styling
            FormBorderStyle = Windows.Forms.FormBorderStyle.None
            AddEmp.Visible = False
            EditEmp.Visible = False
            DelEmp.Visible = False
            btnPrint.Visible = False
            EmployeeList.SelectionMode = SelectionMode.MultiSimple
            ComboBox1.SelectedItem = 1
            rtb1.Text = "These employees worked in " & ScheduleState.DeletedDepartment & ". Their department need to be reassigned"
        Else
            ' Adding stops at 60 employees.
            If ScheduleState.EmployeeCount >= 60 Then
                AddEmp.Enabled = False
            End If
            ' "All" must be added first so it sits at index 0, which every handler treats as the
            ' unfiltered view. Reassign mode has no "All", so its index 0 is a real department.
            ComboBox1.Items.Add("All")
        End If

        If ScheduleState.DepartmentNames.Length = 1 Then
            ComboBox1.Enabled = False
        Else
            ' The loop starts at 1, so DepartmentNames(0) never becomes a filter entry.
            For u = 1 To CShort(ScheduleState.DepartmentNames.GetUpperBound(0))
                ComboBox1.Items.Add(ScheduleState.DepartmentNames(u))
            Next
        End If
        ' Setting the index raises SelectedIndexChanged, which fills the list.
        ComboBox1.SelectedIndex = 0
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If reassignMode = True Then
            Dim listboxselectedrowscollection As ListBox.SelectedIndexCollection = EmployeeList.SelectedIndices
            ' assign each one of the employees to a different department 
            For o = 0 To CShort(listboxselectedrowscollection.Count - 1)
                ' ListedRecords maps each selected list position to its record index.
                Dim empindex As Short = ScheduleState.ListedRecords(listboxselectedrowscollection.Item(o))
                ScheduleState.EmployeeRecords(empindex).Department = ComboBox1.Text
                replacedb(empindex)
            Next
            ' Reassigned employees no longer match DeletedDepartment, so the rebuilt list shrinks.
            ' The form closes once nobody is left to reassign.
            EmployeeList.Items.Clear()
            populateselectedempnoalltype()
            If EmployeeList.Items.Count = 0 Then
                Me.Close()
            End If
        Else
            ScheduleStartup.SaveEmployees()
            Me.Close()
        End If
    End Sub

    Private Sub AddEmp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddEmp.Click
        Dim f As New EmployeeDetailsForm
        ScheduleState.EmployeeListWindow = Windows.Forms.Form.ActiveForm
        EmployeeList.Select()
        ScheduleState.DetailsMode = "Add"
        f.ShowDialog(Me)
        EmployeeCountLabel.Text = "Employees: " & EmployeeList.Items.Count.ToString
        If ScheduleState.EmployeeCount >= 60 Then
            AddEmp.Enabled = False
        End If
    End Sub

    Private Sub DelEmp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DelEmp.Click
        Dim lname As String
        Dim empno As Integer
        ' The name is read now because the delete shifts the arrays and changes what selempdel
        ' points to.
        lname = ScheduleState.EmployeeRecords(selempdel).ListedName
        p = MsgBox("Are you sure you want to delete " & lname & " from the active payroll?", MsgBoxStyle.YesNoCancel)
        If p = MsgBoxResult.Yes Then
            ' if employee is registered and timelogs are present then 
            empno = CType(ScheduleState.EmployeeRecords(selempdel).EmployeeId, Integer)
            If Not ScheduleState.ScheduleWindow Is Nothing Then
                ' RowEmployeeIds(o) holds the employee number shown on grid row o, and the search
                ' starts at row 2. When three grid rows remain the parent form is closed instead
                ' of a row being removed.
                For o = 2 To CShort(ScheduleState.RowEmployeeIds.GetUpperBound(0))
                    If ScheduleState.RowEmployeeIds(o) = empno And ScheduleState.ScheduleGrid.Rows > 3 Then
                        ' make timelogs invisible while the row goes; OnClosing shows them again
                        ScheduleState.EditBox.Visible = False
                        Dim f As Short
                        Dim l As Short
                        Dim i As Short
                        ' Each grid row owns a block of 10 ShiftTable/CountTable entries. For
                        ' example, o = 3 and Rows = 6 give f = 20 and l = 40, so entries 30 to 49
                        ' move down to 20 to 39.
                        f = CShort(10 * (o - 1))
                        l = CShort((ScheduleState.ScheduleGrid.Rows - 2) * 10)
                        ' since the dept is going to be deleted 
                        ' move everything in the array up one row
                        For u = o To CShort(ScheduleState.ScheduleGrid.Rows - 2)
                            ScheduleState.RowEmployeeIds(u) = ScheduleState.RowEmployeeIds(u + 1)
                            For i = 0 To 10
                                ScheduleState.HourGrid(i, u) = ScheduleState.HourGrid(i, u + 1)
                            Next i
                        Next u
                        If f + 10 <= l Then
                            Do Until f = l
                                ScheduleState.ShiftTable(0, f) = ScheduleState.ShiftTable(0, f + 10)
                                ScheduleState.ShiftTable(1, f) = ScheduleState.ShiftTable(1, f + 10)
                                For i = 1 To 4
                                    ScheduleState.CountTable(f, i) = ScheduleState.CountTable(f + 10, i)
                                Next
                                f = CShort(f + 1)
                            Loop
                        Else
                            ' When the removed row's block is the last one, there is nothing to
                            ' move up, so its counts are zeroed instead.
                            Do While f <= l
                                For i = 1 To 4
                                    ScheduleState.CountTable(f, i) = 0
                                Next
                                f = CShort(f + 1)
                            Loop
                        End If

                        ' reset the array size
                        ScheduleState.ScheduleGrid.RemoveItem(o)
                        ' Shrinking must come after the shift, or ReDim Preserve would drop data
                        ' that still needs to move.
                        ReDim Preserve ScheduleState.RowEmployeeIds(ScheduleState.RowEmployeeIds.GetUpperBound(0) - 1)
                        ReDim Preserve ScheduleState.ShiftTable(2, ScheduleState.ShiftTable.GetUpperBound(1) - 10)
                        ScheduleUtils.ComputeTotals()
                        ' Tells OnClosing to restore EditBox, which was hidden above.
                        btempdel = True
                        Exit For
                    ElseIf ScheduleState.RowEmployeeIds(o) = empno And ScheduleState.ScheduleGrid.Rows = 3 Then
                        ScheduleState.ScheduleWindow.Close()
                        Exit For
                    End If
                Next
            End If

            ' decrement array of registration store based on index
            ScheduleState.EmployeeCount = CShort(ScheduleState.EmployeeCount - 1)

            For o = selempdel To ScheduleState.EmployeeCount
                ScheduleState.EmployeeLines(o) = ScheduleState.EmployeeLines(o + 1)
            Next o
            ReDim Preserve ScheduleState.EmployeeLines(ScheduleState.EmployeeCount)
            ReDim Preserve ScheduleState.EmployeeRecords(ScheduleState.EmployeeCount)
            EmployeeList.Items.Clear()
            rtb1.Text = ""

            ' selempdel no longer matches the list, so Edit and Delete wait for a new selection.
            EditEmp.Enabled = False
            DelEmp.Enabled = False
            ScheduleState.EmployeesChanged = True
            ScheduleStartup.ParseEmployeeRecords()
            populatecombobox()
            EmployeeCountLabel.Text = "Employees: " & EmployeeList.Items.Count.ToString
            ' A delete always brings the count below the add limit.
            If AddEmp.Enabled = False Then AddEmp.Enabled = True
            Call ScheduleUtils.DeleteScheduleEntries(empno, lname)

            ScheduleState.SchedulesChanged = True
        End If
    End Sub

    Private Sub EmployeeList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EmployeeList.SelectedIndexChanged
        If reassignMode = False AndAlso EmployeeList.SelectedIndex <> -1 Then
            If EditEmp.Enabled = False Then
                EditEmp.Enabled = True
                DelEmp.Enabled = True
            End If
            If ComboBox1.SelectedIndex = 0 Then
                selempdel = CShort(EmployeeList.SelectedIndex + 1)
                rtb1.Text = ScheduleState.EmployeeRecords(selempdel).Department & Chr(13)
            Else
                selempdel = ScheduleState.ListedRecords(EmployeeList.SelectedIndex)
                rtb1.Text = ""
            End If
            rtb1.Text = rtb1.Text & ScheduleState.EmployeeRecords(selempdel).FirstName & " " & ScheduleState.EmployeeRecords(selempdel).MiddleInitial & " " & ScheduleState.EmployeeRecords(selempdel).LastName & Chr(13)
            rtb1.Text = rtb1.Text & ScheduleState.EmployeeRecords(selempdel).ContactDetails
        End If
    End Sub
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If reassignMode = True Then
            ' populate the listbox with the right items
            EmployeeList.Items.Clear()
            populateselectedempnoalltype()
        Else
            ' DepartmentFilter(0) keeps the current filter text.
            ScheduleState.DepartmentFilter(0) = ComboBox1.Text
            ' to prevent the user from selecting an employee and switching to a department
            'the employee is not in
            rtb1.Text = ""
            EditEmp.Enabled = False
            DelEmp.Enabled = False
            ' Sized for the largest possible match count. populatecombobox trims it afterwards.
            ReDim ScheduleState.ListedRecords(ScheduleState.EmployeeCount)
            EmployeeList.Items.Clear()
            populatecombobox()
        End If
        EmployeeCountLabel.Text = "Employees: " & EmployeeList.Items.Count.ToString
    End Sub
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        If Not ScheduleState.ScheduleWindow Is Nothing And btempdel = True Then
            ScheduleState.ScheduleGrid.Row = 2
            ScheduleState.ScheduleGrid.Col = 2
            ScheduleState.EditBox.Text = ScheduleState.ScheduleGrid.get_TextMatrix(2, 2)
            If ScheduleState.EditBox.Visible = False Then
                ScheduleState.EditBox.Visible = True
            End If
        End If
        Call ScheduleStartup.SaveEmployees()
    End Sub

    Private Sub rtb1_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles DetailsContextMenu.Popup
        DetailsContextMenu.MenuItems.Clear()
        DetailsContextMenu.MenuItems.Add("Copy", AddressOf Copy)

        ' The menu is rebuilt on every popup, and Copy is disabled when nothing is selected.
        If rtb1.SelectedText = "" Then
            DetailsContextMenu.MenuItems.Item(0).Enabled = False
        End If
    End Sub
    Private Sub Copy(ByVal sender As Object, ByVal e As System.EventArgs)
        Clipboard.SetDataObject(rtb1.SelectedText)
    End Sub

    Private Sub populateselectedempnoalltype()
        ScheduleState.LastListed = -1
        ' Sized for the largest possible match count, as in the normal view.
        ReDim ScheduleState.ListedRecords(ScheduleState.EmployeeCount)
        For u = 1 To ScheduleState.EmployeeCount
            ' if the department listed matches the item selected in the combobox
            ' then populate the listbox with the name of the employees that are in that department
            If ScheduleState.EmployeeRecords(u).Department = ScheduleState.DeletedDepartment Then
                ScheduleState.LastListed = CShort(ScheduleState.LastListed + 1)

                EmployeeList.Items.Add(ScheduleState.EmployeeRecords(u).ListedName)
                ScheduleState.ListedRecords(ScheduleState.LastListed) = u
            End If
        Next
    End Sub
    Private Sub replacedb(ByVal d As Short)
        ' replaces the bd entry after the employee is 
        ' switched into another department
        ScheduleState.RecordFields = Split(ScheduleState.EmployeeLines(d), ",")
        ' Field 4 holds the department. Only the first 18 fields are rejoined, so the entry needs
        ' at least 18 comma-separated fields.
        ScheduleState.RecordFields(4) = ComboBox1.Text
        ScheduleState.EmployeeLines(d) = String.Join(",", ScheduleState.RecordFields, 0, 18)

    End Sub
    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Dim e1 As New EmployeeFieldsForm
        e1.ShowDialog(Me)
    End Sub
    Private Sub populatecombobox()
        ' if current item in combobox is "All" 
        'then select all employees registered else
        'select only those employeess registered in that department
        If ComboBox1.SelectedIndex = 0 Then
            For u = 1 To ScheduleState.EmployeeCount
                EmployeeList.Items.Add(ScheduleState.EmployeeRecords(u).ListedName)
            Next u
        Else
            ScheduleState.LastListed = -1
            For u = 1 To ScheduleState.EmployeeCount
                If ScheduleState.EmployeeRecords(u).Department = ComboBox1.Text Then
                    ScheduleState.LastListed = CShort(ScheduleState.LastListed + 1)
                    EmployeeList.Items.Add(ScheduleState.EmployeeRecords(u).ListedName)
                    ScheduleState.ListedRecords(ScheduleState.LastListed) = u
                End If
            Next u
            ' With no matches LastListed stays -1, and this leaves ListedRecords empty.
            ReDim Preserve ScheduleState.ListedRecords(ScheduleState.LastListed)
        End If
    End Sub
End Class
