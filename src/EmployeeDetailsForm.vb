' Shows one employee's fields for editing, or adds new employees, moving values between the form's
' controls and ScheduleState as one comma-separated line. The TabIndex of each TextBox and of the
' ComboBox is the slot that control reads from and writes to in that line. Load splits the stored
' line into the controls, and addEmp joins the controls back into it. DetailsMode, set before the
' form opens, chooses the path: "Edit" reloads the line at SelectedRecord and closes after saving,
' while "Add" appends records and keeps the form open. Saving an edit can also push a changed pay
' rate into the open schedule's grid and totals.
Option Strict On

Public Class EmployeeDetailsForm

    Dim ctlCurrent As System.Windows.Forms.Control
    ''' <summary>
    ''' Holds the fields split from the stored line in Edit mode; Split replaces this array, so its
    ''' declared size does not limit how many fields are read.
    ''' </summary>
    Dim s(14) As String
    ''' <summary>
    ''' Slots of the line being saved, indexed by control TabIndex; as a form field it keeps its
    ''' values between saves, so a slot that nothing writes carries over from the previous Add.
    ''' </summary>
    Dim aEmp(17) As String
    ''' <summary>
    ''' Row in the schedule arrays whose RowEmployeeIds entry matches the edited employee, as found
    ''' by addEmp.
    ''' </summary>
    Dim EmpTemp As Short = 0
    ''' <summary>
    ''' Set False when a save is rejected for a missing name, and True once the name check passes.
    ''' </summary>
    Private okay As Boolean
    Private y As String
    Private isChanged As Boolean
    Private isClosing As Boolean
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region
    Private Sub frmEmpPers_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With only one department name the list is disabled; otherwise the names from index 1
        ' upward are listed, so index 0 is never listed.
        If ScheduleState.DepartmentNames.Length = 1 Then
            ComboBox1.Enabled = False
            Deptlbl.ForeColor = Color.Gray
        Else
            Dim d As Short
            For d = 1 To CShort(ScheduleState.DepartmentNames.GetUpperBound(0))
                ComboBox1.Items.Add(ScheduleState.DepartmentNames(d))
            Next d
        End If
        If ScheduleState.DetailsMode = "Edit" Then
            LeftButton.Text = "OK"
            btnMiddle.Visible = False
            LNametxt.Text = ScheduleState.EmployeeLines(ScheduleState.SelectedRecord)
            s = LNametxt.Text.Split(","c)
            ' A salaried pay field carries a one-character suffix, so "45000S" is not numeric; the
            ' last character is dropped to give 45000, and the Salary button is checked.
            If Not IsNumeric(s(5)) Then
                ScheduleState.SalaryText = Mid(s(5), 1, s(5).Length - 1)
                If IsNumeric(ScheduleState.SalaryText) Then s(5) = ScheduleState.SalaryText
                rbSalary.Checked = True
            End If

            ' Each TextBox gets the field whose index equals its TabIndex, skipping any TabIndex
            ' beyond the split fields.
            For Each ctlCurrent In Me.Controls
                If ctlCurrent.GetType Is GetType(System.Windows.Forms.TextBox) Then
                    If ctlCurrent.TabIndex < s.Length Then ctlCurrent.Text = s(ctlCurrent.TabIndex)
                ElseIf ctlCurrent.GetType Is GetType(System.Windows.Forms.ComboBox) Then
                    ComboBox1.Text = s(ctlCurrent.TabIndex)
                End If
            Next ctlCurrent
            ' The availability being edited starts as a copy of the record's, and addEmp saves
            ' whatever EditedAvailability holds at that time.
            ScheduleState.EditedAvailability = ScheduleState.EmployeeRecords(ScheduleState.SelectedRecord).Availability
            LeftButton.Select()
        ElseIf ScheduleState.DetailsMode = "Add" Then
            Me.Text = "New Employee"
            If ScheduleState.DepartmentNames.GetUpperBound(0) <= 0 Then
                ComboBox1.Enabled = False
            ElseIf ScheduleState.DepartmentFilter(0) <> "All" Then
                ComboBox1.Text = ScheduleState.DepartmentFilter(0)
            Else
                ComboBox1.SelectedIndex = 0
            End If
            LeftButton.Text = "Add"
            btnMiddle.Text = "Close"
            HireDateTextBox.Text = Format(Now, "M/d/yy")
            ' Default availability stored with a new employee unless EditedAvailability is changed
            ' before saving.
            ScheduleState.EditedAvailability = "0096009600960096009600960096"
        End If
    End Sub
    Private Sub ACodetxt_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ACodetxt.KeyPress
        If Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
        Else
            e.Handled = True
        End If
    End Sub
    Private Sub ACodetxt_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ACodetxt.KeyUp

        ' After the third digit, any key other than Backspace, Left or Right moves focus to the
        ' phone box; Backspace selects all three digits so the next key replaces them.
        If ACodetxt.TextLength = 3 Then
            Select Case e.KeyCode
                Case Windows.Forms.Keys.Back
                    ACodetxt.SelectAll()
                Case Windows.Forms.Keys.Left
                    ACodetxt.Update()
                Case Windows.Forms.Keys.Right
                    ACodetxt.Update()
                Case Else
                    Phonetxt.Focus()
            End Select

        End If
    End Sub
    Private Sub Phonetxt_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Phonetxt.KeyPress
        If Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
        Else
            e.Handled = True
        End If
    End Sub
    Private Sub Phonetxt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Phonetxt.Leave
        ' Seven digits become a dashed number on leaving, e.g. 5551234 becomes 555-1234; other
        ' input is left as typed.
        If Phonetxt.TextLength = 7 And IsNumeric(Phonetxt.Text) Then
            Phonetxt.Text = Format(CInt(Phonetxt.Text), "###-####")
        End If
    End Sub
    Private Sub btnLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LeftButton.Click
        addEmp()
        ' In Add mode the form stays open for the next entry unless EmployeeCount has reached 60.
        If ScheduleState.EmployeeCount >= 60 Then Me.Close()
    End Sub

    Private Sub btnRight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RightButton.Click
        Me.Close()
        ScheduleState.IsLoaded = False
    End Sub
    Private Sub State_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles StateTextBox.KeyPress

        ' Digits are dropped. While fewer than two characters are present, a letter is appended in
        ' upper case at the end, whatever the caret position; from the third character on, the key
        ' is not intercepted here.
        If (Char.IsDigit(e.KeyChar)) And Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        ElseIf Not Char.IsControl(e.KeyChar) And StateTextBox.Text.Length < 2 Then
            e.Handled = True
            StateTextBox.Text += UCase(e.KeyChar)
            StateTextBox.SelectionStart = StateTextBox.Text.Length()
        End If
    End Sub
    Private Sub addEmp()
        Dim avail As String
        Dim lStr As ListBox = DirectCast(ScheduleState.EmployeeListWindow.ActiveControl, ListBox)
        avail = ""
        ' EmployeesChanged is set before validation, so it is True even when the save is rejected
        ' below.
        ScheduleState.EmployeesChanged = True
        If FirstNameTextBox.Text = "" Or LNametxt.Text = "" Then
            MsgBox("First and Last Name are required.", MsgBoxStyle.Exclamation)
            okay = False
            Exit Sub
        End If
        okay = True
        If txtPay.Text = "" Then txtPay.Text = "0.00"
        '////////////////////
        If ScheduleState.DetailsMode = "Add" Then
            ' The new employee takes the next slot. LastEmployeeId supplies the new ID kept in
            ' EmployeeId and in slot 3.
            ScheduleState.EmployeeCount += 1S : ScheduleState.SelectedRecord = ScheduleState.EmployeeCount
            ' Both arrays grow by one so that the new slot at EmployeeCount exists before it is
            ' written.
            ReDim Preserve ScheduleState.EmployeeLines(ScheduleState.EmployeeCount), ScheduleState.EmployeeRecords(ScheduleState.EmployeeCount)
            ScheduleState.LastEmployeeId += 1S
            aEmp(3) = CStr(ScheduleState.LastEmployeeId)
            ScheduleState.EmployeeRecords(ScheduleState.EmployeeCount).EmployeeId = aEmp(3)
        Else
            aEmp(3) = ScheduleState.EmployeeRecords(ScheduleState.SelectedRecord).EmployeeId
        End If


        For Each ctlCurrent In Me.Controls
            If ctlCurrent.GetType Is GetType(System.Windows.Forms.TextBox) Then
                ' Commas and plus signs are removed because commas separate the fields of the
                ' saved line.
                y = ctlCurrent.Text.Replace(",", "")
                y = y.Replace("+", "")
                aEmp(ctlCurrent.TabIndex) = y
            ElseIf ctlCurrent.GetType Is GetType(System.Windows.Forms.ComboBox) Then
                aEmp(ctlCurrent.TabIndex) = ctlCurrent.Text
            End If
        Next ctlCurrent

        ' Slots 0 and 1 must be filled, or nothing is written to EmployeeLines.
        If aEmp(0) = "" Or aEmp(1) = "" Then Exit Sub
        aEmp(6) = ScheduleState.EditedAvailability
        ' Salaried pay gets the "S" suffix that Load strips off, e.g. 45000 is saved as 45000S.
        If rbSalary.Checked Then aEmp(5) &= "S"
        ScheduleState.EmployeeLines(ScheduleState.SelectedRecord) = String.Join(",", aEmp)

        ' The chosen department is passed on through DepartmentFilter(1).
        ScheduleState.DepartmentFilter(1) = ComboBox1.Text
        If ScheduleState.DetailsMode = "Add" Then
            ' In Add mode the TextBoxes are cleared and the defaults restored so the next employee
            ' can be typed in.
            For Each ctlCurrent In Me.Controls
                If ctlCurrent.GetType Is GetType(System.Windows.Forms.TextBox) Then ctlCurrent.Text = ""
            Next ctlCurrent
            HourlyRadio.Checked = True
            HireDateTextBox.Text = Format(Now, "M/d/yy")
        Else
            If Not ScheduleState.ScheduleWindow Is Nothing Then
                Dim formerd As Boolean = False
                Dim m4 As Integer = CInt(ScheduleState.EmployeeRecords(ScheduleState.SelectedRecord).EmployeeId)
                Dim pay As Single
                ' The stored Pay shows the former pay type: numeric means hourly, a suffix means
                ' salaried. formerd is True when the radio button now differs, and pay is the old
                ' amount without its suffix, e.g. "45000S" with Hourly checked gives 45000 and
                ' formerd True.
                If IsNumeric(ScheduleState.EmployeeRecords(ScheduleState.SelectedRecord).Pay) Then
                    If rbSalary.Checked Then formerd = True
                    pay = CSng(ScheduleState.EmployeeRecords(ScheduleState.SelectedRecord).Pay)
                Else
                    If HourlyRadio.Checked Then formerd = True
                    pay = CSng(Mid(ScheduleState.EmployeeRecords(ScheduleState.SelectedRecord).Pay, 1, ScheduleState.EmployeeRecords(ScheduleState.SelectedRecord).Pay.Length - 1))
                End If
                ScheduleState.EmployeeRecords(ScheduleState.SelectedRecord).Pay = aEmp(5)

                ' The schedule grid is updated only if the amount or the pay type changed.
                If CSng(txtPay.Text) <> pay Or formerd Then
                    EmpTemp = 0
                    ' The search starts at row 1, because EmpTemp is incremented before the first
                    ' test, and stops at the last row even without a match.
                    Do : EmpTemp += 1S : Loop Until ScheduleState.RowEmployeeIds(EmpTemp) = m4 Or EmpTemp = ScheduleState.RowEmployeeIds.GetUpperBound(0)
                    If ScheduleState.RowEmployeeIds(EmpTemp) = m4 Then
                        ' Hourly pay goes to column 8 of the employee's HourGrid row; salaried pay
                        ' zeroes that cell and goes to RowSalaries instead.
                        If HourlyRadio.Checked Then
                            ScheduleState.HourGrid(8, EmpTemp) = CSng(txtPay.Text)
                        Else
                            ScheduleState.HourGrid(8, EmpTemp) = 0
                            ScheduleState.RowSalaries(EmpTemp) = CSng(txtPay.Text)
                        End If
                        ScheduleState.HourGrid(0, 0) = 0 '<<-reset counter
                        Call ScheduleUtils.ComputeTotals()
                    End If
                End If
            End If
            Me.Close()
        End If
        ' Runs in both modes once the line has been saved.
        Call ScheduleUtils.ApplySelectedEntry()
    End Sub
    Private Sub btnMiddle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMiddle.Click
        Me.Close()
    End Sub
    Private OnlyNumbers As Boolean
    Private Sub txtPay_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPay.KeyPress
        OnlyNumbers = Char.IsDigit(e.KeyChar)
        ' Allows digits, control keys, and one decimal point only while the text has none.
        If OnlyNumbers Or Char.IsControl(e.KeyChar) Then
        ElseIf (e.KeyChar() = ".") And (txtPay.Text.IndexOf(".") = -1) Then
        Else
            e.Handled = True
        End If
    End Sub
    Private Sub bAvail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bAvail.Click
        Dim Availability As New AvailabilityForm
        ' The availability dialog is shown modally, owned by this form.
        Availability.ShowDialog(Me)
    End Sub
    Private Sub txtPay_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPay.Leave
        ' Numeric pay is shown with two decimals, e.g. 12.5 becomes 12.50.
        If IsNumeric(txtPay.Text) Then txtPay.Text = Format(CSng(txtPay.Text), "0.00")
    End Sub
End Class
