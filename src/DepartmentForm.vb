''' <summary>
''' Edits the departments and their budgets kept in ScheduleState by working on local copies that
''' are indexed from one and mirror the rows of DeptListView. Slot 0 is never used, and there are at
''' most nine departments. On load the shared arrays are copied in. Add appends a department,
''' double-clicking a row turns the Add button into a rebudget action that ResetEditMode undoes, and
''' Delete removes the row last activated. RefreshDepartments writes the local arrays back to
''' ScheduleState sorted by budget from highest to lowest and rebuilds the list in that order;
''' Apply, OK and each confirmed delete call it. A delete also reassigns or clears the department on
''' employee records when one or no department remains.
''' </summary>
Public Class DepartmentForm
    ''' <summary>
    ''' Shared by several methods, so a call to RefreshDepartments overwrites it; each caller starts
    ''' a new loop afterwards.
    ''' </summary>
    Dim loopIndex As Short ' counter
    Dim deptCount As Short
    ''' <summary>
    ''' Zero-based list row set on ItemActivate; its department sits at array index selectedIndex +
    ''' 1.
    ''' </summary>
    Dim selectedIndex As Short
    ''' <summary>
    ''' Zero-based list row being rebudgeted; the matching array entry is editIndex + 1.
    ''' </summary>
    Dim editIndex As Short
    Dim deptName As String
    Dim budgetText As String
    Dim tabChar As String = vbTab
    ''' <summary>
    ''' Upper bound 9 gives slots 0..9, and only 1..9 are used, which sets the nine-department limit
    ''' checked in AddButton_Click.
    ''' </summary>
    Dim deptNames(9) As String
    Dim deptBudgets(9) As Single
    Dim itemCount As Short
    Dim answer As MsgBoxResult
    ''' <summary>
    ''' Set during a rebudget and read and cleared by RefreshDepartments, so the budget label only
    ''' changes when Apply, OK or a delete runs.
    ''' </summary>
    Dim budgetChanged As Boolean
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
    End Sub
    Private Sub DepartmentForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The shared arrays keep the same one-based layout, so their upper bound is the department
        ' count. A Length of 1 means only the unused slot 0 exists, which gives a count of 0.
        deptCount = CShort(ScheduleState.DepartmentNames.GetUpperBound(0))
        ' Create ListView1 containg list of available departments
        DeptListView.Activation = System.Windows.Forms.ItemActivation.OneClick
        DeptListView.Columns.Add("Department", 80, HorizontalAlignment.Left)
        DeptListView.Columns.Add("Budget", 70, HorizontalAlignment.Right)
        If ScheduleState.DepartmentNames.Length <> 1 Then
            Array.Copy(ScheduleState.DepartmentNames, 1, deptNames, 1, deptCount)
            Array.Copy(ScheduleState.DepartmentBudgets, 1, deptBudgets, 1, deptCount)
            For loopIndex = 1 To deptCount
                budgetText = Format$(deptBudgets(loopIndex), "$#,##0.00")
                DeptListView.Items.Add(deptNames(loopIndex))
                ' List row loopIndex - 1 holds array entry loopIndex, because the list starts at 0
                ' and the arrays start at 1.
                DeptListView.Items.Item(loopIndex - 1).SubItems.Add(budgetText)
            Next loopIndex
        End If
        ' With no departments the double-click hint would point at nothing, so the tooltip stays
        ' off until AddButton_Click turns it back on.
        If deptCount = 0 Then DeptToolTip.Active = False
        DeptToolTip.SetToolTip(DeptListView, "Double Click a Department" & Chr(13) & "to alter budget")
    End Sub
    Private Sub AddButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AddButton.Click
        If AddButton.Text = "Add" Then
            ' Nine is the largest index deptNames can hold, so a tenth department is refused.
            If deptCount = 9 Then
                MsgBox("The maximum number of Departments is 9")
                AddButton.Enabled = False
                NewDeptTextBox.Text = vbNullString
                BudgetTextBox.Text = vbNullString
                Exit Sub
            ElseIf NewDeptTextBox.Text = vbNullString Then
                Exit Sub
            End If
            deptName = NewDeptTextBox.Text
            deptName = Trim(deptName) 'get rid of leading and tailing spaces
            ' Commas are removed because department names are written into comma-separated
            ' employee lines, where a comma would split the field.
            deptName = deptName.Replace(",", "")
            deptName = deptName.Replace("+", "")
            If DeptListView.Items.Count <> 0 Then
                'make sure it's not already there:
                For loopIndex = 1 To deptCount
                    ' The comparison ignores case, so "Sales" is refused when "sales" already
                    ' exists.
                    If (String.Compare(LCase(deptName), LCase(deptNames(loopIndex))) = 0) Then
                        MsgBox(deptName & " already exists", vbExclamation)
                        Exit Sub
                    End If
                Next loopIndex
            End If
            deptCount = deptCount + 1
            deptNames(deptCount) = deptName
            ' A budget that is not numeric, including an empty box, is stored as 0.
            If IsNumeric(BudgetTextBox.Text) Then
                deptBudgets(deptCount) = CSng(BudgetTextBox.Text)
            Else : deptBudgets(deptCount) = 0
            End If
            budgetText = Format$(deptBudgets(deptCount), "$#,##0.00")
            DeptListView.Items.Add(deptNames(deptCount))
            DeptListView.Items(DeptListView.Items.Count - 1).SubItems.Add(budgetText)
            If DeptListView.Items.Count > 0 Then DeptToolTip.Active = True
        Else
            If IsNumeric(BudgetTextBox.Text) Then
                ' A non-numeric entry leaves the old budget in place, and that budget is still
                ' formatted and shown again below.
                deptBudgets(editIndex + 1) = CSng(BudgetTextBox.Text)
            End If
            budgetText = Format$(deptBudgets(editIndex + 1), "$#,##0.00")
            ' Leaves rebudget mode before the list is changed, which restores the buttons and
            ' makes the list usable again.
            Call ResetEditMode()
            ' The list row is replaced by inserting the updated row at editIndex. The old row
            ' moves to editIndex + 1 and is then removed, so the row keeps its place.
            DeptListView.Items.Insert(editIndex, deptNames(editIndex + 1))
            DeptListView.Items.Item(editIndex).SubItems.Add(budgetText)
            DeptListView.Items.RemoveAt(editIndex + 1)
            'If the budget figure changes on the StartScreen, change it
            If Not ScheduleState.ScheduleWindow Is Nothing Then
                ' Marks the open schedule's budget for update only when it shows every department
                ' or the one just rebudgeted.
                If ScheduleState.ScheduleTitle = "All" Or ScheduleState.ScheduleTitle = deptNames(editIndex + 1) Then
                    budgetChanged = True
                End If
            End If
        End If
        NewDeptTextBox.Text = vbNullString
        BudgetTextBox.Text = vbNullString
        AddButton.Enabled = False
        ' Adds and rebudgets change only the local arrays; Apply or OK writes them to
        ' ScheduleState.
        If Not ApplyButton.Enabled Then ApplyButton.Enabled = True
    End Sub
    Private Sub DeptListView_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DeptListView.DoubleClick
        OkButton.Visible = False
        DeptCancelButton.Visible = False
        ApplyButton.Visible = False
        ' The first selected row is the one double-clicked, and with one-click activation a row is
        ' always selected here.
        editIndex = CShort(DeptListView.SelectedIndices(0))
        NewDeptTextBox.Text = deptNames(editIndex + 1)
        BudgetTextBox.Text = CStr(deptBudgets(editIndex + 1))
        AddButton.Text = "Rebudget"
        If Not AddButton.Enabled Then AddButton.Enabled = True
        NewDeptTextBox.Enabled = False
        ' Disables the list and the name box so the edited row cannot change until Rebudget or
        ' Cancel calls ResetEditMode.
        DeptListView.Enabled = False
        DeleteButton.Text = "Cancel"
        DeleteButton.Enabled = True
        BudgetTextBox.Focus()
    End Sub
    Private Sub DeleteButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DeleteButton.Click
        If DeleteButton.Text = "Delete" Then
            ' Relies on selectedIndex from the last ItemActivate. The Enter handlers disable
            ' Delete whenever focus moves elsewhere, so a value from an earlier selection cannot
            ' be used.
            answer = MsgBox("Are you sure you want to delete " & DeptListView.Items(selectedIndex).Text, MsgBoxStyle.YesNo)
            If answer = MsgBoxResult.Yes Then
                ScheduleState.DeletedDepartment = DeptListView.Items(selectedIndex).Text
                DeptListView.Items.RemoveAt(selectedIndex)
                ' Closes the gap left by the deleted entry. With 4 departments and row 1 (array
                ' index 2) deleted, entries 3 and 4 move down to 2 and 3, and the count becomes 3.
                For loopIndex = selectedIndex + 1 To deptCount - 1
                    deptNames(loopIndex) = deptNames(loopIndex + 1)
                    deptBudgets(loopIndex) = deptBudgets(loopIndex + 1)
                Next loopIndex
                deptCount = deptCount - 1
                DeleteButton.Enabled = False
                ScheduleState.EmployeesChanged = True
                ' Writes the shortened arrays to ScheduleState at once, so a delete takes effect
                ' even if the form is later closed with Cancel.
                Call RefreshDepartments()
                ' With two or more departments left, employees of the deleted department must be
                ' reassigned by hand in EmployeeListForm.
                If deptCount > 1 Then
                    For loopIndex = 1 To ScheduleState.EmployeeCount
                        If ScheduleState.EmployeeRecords(loopIndex).Department = ScheduleState.DeletedDepartment Then
                            ' Decrementing keeps loopIndex below EmployeeCount on a match. A loop
                            ' that finishes without one leaves EmployeeCount + 1, so the test below
                            ' opens the form only when an employee still has the deleted
                            ' department.
                            loopIndex = loopIndex - 1
                            Exit For
                        End If
                    Next loopIndex
                    If loopIndex < ScheduleState.EmployeeCount Then
                        Dim updateForm As New EmployeeListForm()
                        updateForm.ShowDialog(Me)
                    End If
                ElseIf deptCount = 1 Then
                    For loopIndex = 1 To ScheduleState.EmployeeCount
                        If ScheduleState.EmployeeRecords(loopIndex).Department <> ScheduleState.DepartmentNames(1) Then
                            ScheduleState.EmployeeRecords(loopIndex).Department = ScheduleState.DepartmentNames(1)
                            ScheduleState.RecordFields = Split(ScheduleState.EmployeeLines(loopIndex), ",")
                            ScheduleState.RecordFields(4) = ScheduleState.DepartmentNames(1)
                            ' The line is rebuilt from its first 18 fields, so each employee line
                            ' must split into at least 18 fields or String.Join throws.
                            ScheduleState.EmployeeLines(loopIndex) = String.Join(",", ScheduleState.RecordFields, 0, 18)
                        End If
                    Next loopIndex
                ElseIf deptCount = 0 Then
                    For loopIndex = 1 To ScheduleState.EmployeeCount
                        ScheduleState.EmployeeRecords(loopIndex).Department = vbNullString
                        ScheduleState.RecordFields = Split(ScheduleState.EmployeeLines(loopIndex), ",")
                        ScheduleState.RecordFields(4) = vbNullString
                        ScheduleState.EmployeeLines(loopIndex) = String.Join(",", ScheduleState.RecordFields, 0, 18)
                    Next loopIndex
                End If
            End If
            If DeptListView.Items.Count = 0 Then DeptToolTip.Active = False
        Else
            Call ResetEditMode()
            NewDeptTextBox.Text = vbNullString
            BudgetTextBox.Text = vbNullString
            AddButton.Enabled = False
        End If
    End Sub
    Private Sub NewDeptTextBox_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles NewDeptTextBox.KeyUp
        ' Enables Add once a name is typed; an empty name is also rejected inside AddButton_Click.
        If NewDeptTextBox.TextLength > 0 And Not AddButton.Enabled Then AddButton.Enabled = True
    End Sub
    Private Sub DeptListView_ItemActivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DeptListView.ItemActivate
        ' This is in addition to the Double-Click event.  If using just ItemActivate,
        ' bad things happen with the Modify/ Cancel/Apply Buttons whenever the user
        ' clicks anywhere on the ListView (highlights an item or not, consecutively)
        DeleteButton.Enabled = True
        selectedIndex = CShort(DeptListView.SelectedIndices(0))
    End Sub
    Private Sub NewDeptTextBox_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles NewDeptTextBox.Enter
        ' Each Enter handler disables Delete when focus leaves the list, so Delete only acts right
        ' after a row is activated.
        If DeleteButton.Enabled Then DeleteButton.Enabled = False
    End Sub
    Private Sub BudgetTextBox_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BudgetTextBox.Enter
        If DeleteButton.Enabled Then DeleteButton.Enabled = False
    End Sub
    Private Sub OkButton_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OkButton.Enter
        If DeleteButton.Enabled Then DeleteButton.Enabled = False
    End Sub
    Private Sub DeptCancelButton_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DeptCancelButton.Enter
        If DeleteButton.Enabled Then DeleteButton.Enabled = False
    End Sub
    Private Sub ApplyButton_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ApplyButton.Enter
        If DeleteButton.Enabled Then DeleteButton.Enabled = False
    End Sub
    Private Sub ApplyButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ApplyButton.Click
        ScheduleState.EmployeesChanged = True
        Call RefreshDepartments()
        ApplyButton.Enabled = False
    End Sub
    Private Sub DeptListView_MouseHover(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DeptListView.MouseHover
        Call DeptToolTip.GetToolTip(DeptListView)
    End Sub
    Private Sub BudgetTextBox_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles BudgetTextBox.KeyPress
        ' Lets through digits, control keys such as Backspace, and a single decimal point. For
        ' example, typing "." into "12.5" is blocked because the text already has one.
        If Not (Char.IsDigit(eventArgs.KeyChar) Or Char.IsControl(eventArgs.KeyChar)) Then
            If Not (eventArgs.KeyChar = "." And BudgetTextBox.Text.IndexOf(".") = -1) Then eventArgs.Handled = True
        End If
    End Sub
    Private Sub DeptCancelButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DeptCancelButton.Click
        ' Closes without calling RefreshDepartments, so adds and rebudgets not yet applied are
        ' dropped.
        MyBase.Close()
    End Sub
    Private Sub RefreshDepartments()
        ' Resizes the shared arrays to the current count, which also drops the entry freed by a
        ' delete.
        ReDim ScheduleState.DepartmentNames(deptCount), ScheduleState.DepartmentBudgets(deptCount)
        ' Must update base arrays because of Array.Sort:
        Array.Copy(deptNames, 1, ScheduleState.DepartmentNames, 1, deptCount)
        Array.Copy(deptBudgets, 1, ScheduleState.DepartmentBudgets, 1, deptCount)
        ' Sorts budgets in ascending order and moves the names with them, then reverses both
        ' arrays to get descending order. For example, 100, 300, 200 become 300, 200, 100.
        Array.Sort(ScheduleState.DepartmentBudgets, ScheduleState.DepartmentNames, 1, deptCount)
        Array.Reverse(ScheduleState.DepartmentBudgets, 1, deptCount)
        Array.Reverse(ScheduleState.DepartmentNames, 1, deptCount)
        ' Copy into LOCAL arrays
        Array.Copy(ScheduleState.DepartmentNames, 1, deptNames, 1, deptCount)
        ' Copies the sorted order back to the local arrays so that local indexes match the rebuilt
        ' list rows again.
        Array.Copy(ScheduleState.DepartmentBudgets, 1, deptBudgets, 1, deptCount)
        DeptListView.Items.Clear()
        For loopIndex = 1 To deptCount
            budgetText = Format$(ScheduleState.DepartmentBudgets(loopIndex), "$#,##0.00")
            DeptListView.Items.Add(ScheduleState.DepartmentNames(loopIndex))
            DeptListView.Items.Item(loopIndex - 1).SubItems.Add(budgetText)
        Next
        If budgetChanged Then
            Dim total As Single = 0
            If ScheduleState.ScheduleTitle = "All" Then
                For loopIndex = 1 To deptCount
                    total += ScheduleState.DepartmentBudgets(loopIndex)
                Next
                ScheduleState.BudgetValueLabel.Text = Format$(total, "$#,##0.00")
            ElseIf deptCount > 0 Then
                ' With no department left there is no budget to show.
                loopIndex = 1
                ' The search stops on a match or at the last department, so the check below is
                ' needed to tell a match from reaching the end.
                Do Until ScheduleState.DepartmentNames(loopIndex) = ScheduleState.ScheduleTitle Or loopIndex = deptCount : loopIndex += 1 : Loop
                ' If no department matches the schedule title, the label keeps its old value.
                If ScheduleState.DepartmentNames(loopIndex) = ScheduleState.ScheduleTitle Then ScheduleState.BudgetValueLabel.Text = Format$(ScheduleState.DepartmentBudgets(loopIndex), "$#,##0.00")
            End If
            budgetChanged = False
        End If
    End Sub
    Private Sub OkButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OkButton.Click
        ScheduleState.EmployeesChanged = True
        ' Writes changes to ScheduleState before closing, unlike Cancel.
        Call RefreshDepartments()
        MyBase.Close()
    End Sub
    ''' <summary>
    ''' Undoes everything DeptListView_DoubleClick changed and leaves Delete disabled until another
    ''' row is activated.
    ''' </summary>
    Private Sub ResetEditMode()
        OkButton.Visible = True
        DeptCancelButton.Visible = True
        ApplyButton.Visible = True
        NewDeptTextBox.Enabled = True
        AddButton.Text = "Add"
        DeleteButton.Text = "Delete"
        DeptListView.Enabled = True
        DeleteButton.Enabled = False
    End Sub
End Class
