''' <summary>
''' Dialog that lets the user pick employees and data fields, builds a flat table of their
''' values and measures each column before passing it to the print preview.
''' </summary>
Public Class EmployeeFieldsForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' t is a class-level counter; btnPrint_Click reads it after the field loop ends, when it
    ''' equals the number of checked fields, so no other loop may reuse it between that loop and
    ''' the ReDim lines.
    ''' </summary>
    Dim t, fileFldNum As Short
    'declare the field numbers of the variables that will be selected for printing
    Dim chooseFlds() As Short = {5, 9, 10, 11, 12, 13, 14, 15, 16, 6, 17}
    ''' <summary>
    ''' Holds the initial check state for each name added to clb1, true when the employee is in
    ''' the chosen department or "All" is chosen.
    ''' </summary>
    Dim blnAllChk As Boolean
    ''' <summary>
    ''' Twelve slots, enough for all eleven clb2 items plus one extra; entries map to chooseFlds
    ''' by clb2 index.
    ''' </summary>
    Dim selFlds(11) As Short
    'declare array to store the names of the selected variables
    Dim flds(11) As String
    'declare array that will store each row of the report
    Dim builtNames() As String
    ''' <summary>
    ''' Number of checked employees in clb1, which is the number of rows; OnPaint and
    ''' PrintGridPreview also rely on it.
    ''' </summary>
    Dim cntCLB2 As Short
    ''' <summary>
    ''' Index of the last builtNames element written; it starts at -1 so the first increment
    ''' writes element 0.
    ''' </summary>
    Dim rebuiltRows As Short
    Dim blnPrinted As Boolean
    'declare variable that will be used to remember if this is the first time through the drawImage subroutine
    Dim blnFirstTime As Boolean = False
    'declare array that will store the sizes of each of the columns for the report
    Dim msfSizes() As SizeF

    'this sub is called when the form is loaded
    Private Sub EmployeeFieldsForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'dimension the chooseFlds array
        ReDim Preserve chooseFlds(10)
        'loop through all of the employees the first time they're displayed on the form
        For t = 1 To ScheduleState.EmployeeCount
            'check to see if the current emp's dept = the dept selected by the user
            If ScheduleState.EmployeeRecords(t).Department = ScheduleState.DepartmentFilter(0) Or ScheduleState.DepartmentFilter(0) = "All" Then
                'if it is, set the blnAllChk variable to True
                blnAllChk = True
            Else
                blnAllChk = False
            End If
            'add the current name to the clb1 control, and return the Boolean value denoted by blnAllChk
            clb1.Items.Add(ScheduleState.EmployeeRecords(t).ListedName, blnAllChk)
        Next
    End Sub

    'this proc is called when the user clicks the btnPrint button
    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        'reset thge values contained in the selFlds & flds variables
        ReDim selFlds(11)
        ' Reset on every click so labels from an earlier run with more fields do not remain.
        ReDim flds(11)
        'move the name field into the "first var field in array flds
        flds(0) = "Name"
        'cntCLB2 is set equal to the number of checked field names
        cntCLB2 = clb1.CheckedItems.Count
        'if the user clicked at least one field on the form, then execute the code after the "if"
        If cntCLB2 <> 0 Then
            ' clb1 index i shows record i + 1, because Load adds records starting at 1.
            Dim fldNum As Integer
            'loop through all of the selected fields
            For t = 0 To clb2.CheckedIndices.Count - 1
                'contained in the selFlds variable, store the val of the chooseFlds of whatever is at the current index of the checked listbox
                selFlds(t) = chooseFlds(clb2.CheckedIndices(t))
                'want each var field name to begin after the name field in the array
                flds(t + 1) = clb2.CheckedItems(t)
            Next

            'test to see if the user wants to print the city and state fields
            If selFlds(t) = 17 Then
                'if yes, then assign the value for the building of the field name "State"
                selFlds(t + 1) = 18
                'and redim the array to the appropriate number of fields
                ReDim Preserve selFlds(t)
            Else
                'otherwise, just redim the array by 1 element
                ReDim Preserve selFlds(t - 1)
            End If
            'allow room in the flds() array for the state
            ReDim Preserve flds(t + 1)
            'redim the builtNames array to the appropriate number of employees
            ReDim builtNames((t + 1) * cntCLB2 - 1)
            'set the rebuiltRows variable to -1
            rebuiltRows = -1
            'loop through all of the selected employees for printing/previewing
            'in this loop we are going to build a row for each complete record for each employee selected
            For t = 0 To cntCLB2 - 1
                'make fldNum the index of the selected employee's record
                fldNum = clb1.CheckedIndices(t) + 1
                'increment the rebuiltRows by 1
                rebuiltRows = rebuiltRows + 1
                'copy the name of the current emp into the corresponding element of the builtNames array
                builtNames(rebuiltRows) = ScheduleState.EmployeeRecords(fldNum).ListedName
                'break out the current employee's comma separated data into the RecordFields array
                ScheduleState.RecordFields = Split(ScheduleState.EmployeeLines(fldNum), ",")
                'loop through all of the selected fields
                For fileFldNum = 0 To selFlds.GetUpperBound(0)
                    'increment the rebuiltRows variable by 1
                    rebuiltRows = rebuiltRows + 1
                    'add the current var name to the builtNames array, starting where we left off
                    'ie, after the name and the number of variable fields selected
                    'if the field num is 17 then we know that we've printing the city and state field
                    If selFlds(fileFldNum) = 17 Then
                        'when we're second through the loop we want to print the state
                        'therefore, add 1 to the index of variables in the names array
                        builtNames(rebuiltRows) = ScheduleState.RecordFields(selFlds(fileFldNum) - 1) + " " + ScheduleState.RecordFields(selFlds(fileFldNum))
                    Else
                        ' Field numbers are 1-based, so field f sits at split element f - 1;
                        ' for example, Department (5) reads element 4.
                        builtNames(rebuiltRows) = ScheduleState.RecordFields(selFlds(fileFldNum) - 1)
                    End If
                Next
            Next
            'set the blnFirstTime to True
            blnFirstTime = True
            'invalidate the form in order to trigger the paint event
            Me.Invalidate()
        End If
    End Sub

    'this sub is called when the user clicks the btnClose button
    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    'this sub is called whenever the form is painted
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        'everytime the form is painted this sub will be entered; tho the paint only has to happen twice
        'once for the screen display and once when printing, the first time is all that we want to enter this sub
        'therefore we only want to enter the sub once, otherwise we'll get a whole bunch of errors thrown
        'first make the blnFirstTime = False
        If blnFirstTime = True Then
            ' Cleared first so any later repaint does not remeasure or reopen the preview;
            ' only btnPrint_Click sets it again.
            blnFirstTime = False
            ' Upper bound of flds, which equals the number of columns per row; for example, 3
            ' fields give flds(0..4) and rows 4 elements wide.
            Dim fldCt As Short
            'declare the font size variable c10
            Dim c10 As Short = 10
            ' Index of column m in row k, which is k * fldCt + m; for example, with 4 columns,
            ' row 2, column 1 is element 9.
            Dim n As Short
            'this var has a single precision float data type, so it can store any value that contains a decimal
            Dim s As Single = 0
            'this font will be used to measure the size of each of the strings in the following for loop
            Dim f1 As New Font("Arial", c10)
            'set the size of the msfSizes array to the number of fields that were checked
            'this array will store the largest width of any of the variable fields in each column
            fldCt = flds.GetUpperBound(0)
            ' One entry per flds element; only the first fldCt entries are widened by the row
            ' data below.
            ReDim msfSizes(fldCt)
            Dim sizeOfText As SizeF
            'fill the msfSizes array with the measurements of each of the field names
            For i As Short = 0 To fldCt
                ' Each width starts at its heading's width, so a column is never narrower than
                ' its label.
                msfSizes(i) = e.Graphics.MeasureString(flds(i), f1)
            Next
            'loop through the appropriate number of columns...
            For m As Short = 0 To fldCt - 1
                'plus need to start in the correct place within the array
                'initialize the n variable to equal the current value of the m variable
                'this variable will be used to step through the builtNames array by increasing its value by the number of columns
                n = m
                'loop through the number of rows...
                For k As Short = 0 To cntCLB2 - 1
                    'measure the string at the current row and column
                    sizeOfText = e.Graphics.MeasureString(builtNames(n), f1)
                    'if the size of the current text string in the builtNames array is greater than the size of the string contained
                    'in the msfSizes() then let the string size for the m column be the one just measured
                    If sizeOfText.Width > msfSizes(m).Width Then msfSizes(m) = sizeOfText
                    'increase n by the number of fields
                    n += fldCt
                Next
            Next
            'call the procedure that will build a table for the individual employee data that was selected
            SchedulePrinter.PrintGridPreview(flds, msfSizes, builtNames, cntCLB2)
        End If
    End Sub
End Class
