' Shows one week of employee shifts in a flex grid and lets the user edit each day cell through a
' text box laid over the cell or through a clock face. Shift text is entered as "start+hours", and
' all results are kept in the shared ScheduleState arrays. On load, FlexConfig builds one row per
' employee and must run before schedlist, which fills the cells from DayHourCounts and totals
' hours and pay. EnterCell fixes CurrentCell and moves rtb1 over the cell. When rtb1 loses focus,
' rtb1_Leave parses and rounds the text, rebuilds the display text, updates hours and pay through
' total_pay, stores quarter-hour counts in CountTable and rejects shifts that overlap a
' neighbouring day. Closing offers to save and then resets the shared arrays and menus.
Imports System.Drawing.Drawing2D

Public Class SchedulerForm

    Private screenPoint As Point
    ''' <summary>
    ''' FlexConfig uses this as its loop counter, and Load reads the value it is left with to size
    ''' ShiftTable and CountTable.
    ''' </summary>
    Private empIndex As Short
    Private cellIndex As Short
    ''' <summary>
    ''' Holds the text written back into the grid cell. mfgEmpSched_LeaveCell sets it from the grid
    ''' and rtb1_Leave rebuilds it from the parsed shift.
    ''' </summary>
    Private cellText As String
    Private backupText As String = ""
    Private clipLength As Short
    Private breakMinutes As Short
    Private colIndex As Short
    Private lastKey As Short
    Private plusIndex As Short
    ''' <summary>
    ''' Slots 1 to 4 hold the shift start, the shift end, the break start and the break end. Slot 0
    ''' is not used.
    ''' </summary>
    Private timeArray(4) As Date
    ''' <summary>
    ''' Index 1 belongs to the start time and index 2 to the length in hours. The same holds for
    ''' hours, fractions and minuteText. Load also uses fractions(0) as scratch space for the weekly
    ''' budget.
    ''' </summary>
    Private wholeHours(2) As Short
    Private loopPos As Short
    Private hours(2) As Single
    Private fractions(2) As Single
    Private minuteText(2) As String
    ''' <summary>
    ''' The "t" specifier writes only the first letter of the AM/PM designator, e.g. "9:00 A".
    ''' rtb1_Leave accepts the same A/P suffix when parsing.
    ''' </summary>
    Private Const TimeFormat As String = "h:mm t"
    Private Const ShortTimeFormat As String = "h:mm"
    ''' <summary>
    ''' Set on every key release in rtb1, so rtb1_KeyDown sees where the caret was before the key
    ''' now being pressed.
    ''' </summary>
    Private cursorPos As Short
    ''' <summary>
    ''' True while the next clock click picks a start time and False while it picks the shift
    ''' length. Entering a cell sets it back to True.
    ''' </summary>
    Private selectingStart As Boolean = True
    Private clockPen As New Pen(Color.Green, 1)
    Private hourMark As Short
    Private clockHour As Short
    Private mouseX As Integer
    Private mouseY As Integer
    Private radius As Long
    Private outerPoint As PointF
    Private innerPoint As PointF
    Private labelPoint As PointF
    ''' <summary>
    ''' The last minute value under the mouse on the clock, either 0 or 30. A click turns 30 into
    ''' 0.5 of an hour.
    ''' </summary>
    Private clockMinutes As Single
    Private markAngle As Double
    Private clockAngle As Double
    Private minuteSuffix As String
    Private amPm As String
    Private clockFont As New Font("Arial", 10, FontStyle.Regular)
    ''' <summary>
    ''' Stays False until Load has finished, so the Resize handler leaves the controls alone during
    ''' setup.
    ''' </summary>
    Private controlsReady As Boolean = False
    ''' <summary>
    ''' Cell pressed in MouseDown. MouseUp selects it again, so a drag does not end on another cell.
    ''' </summary>
    Private mouseRow As Short
    Private mouseCol As Short
    ''' <summary>
    ''' Sums of CountTable slots 1, 2 and 4, which are the start, the length and the break length in
    ''' quarter hours. The sum is the end of the shift counted from midnight, so a value above 96
    ''' runs into the next day.
    ''' </summary>
    Private prevCount As Short
    Private curCount As Short
    Private hourIndex As Short
    Private loopIndex As Short
    Private leadMinutes As Single
    Private dateCell As Integer
    Private clockOrigin As Point
    Private parts(4) As String
    ''' <summary>
    ''' Both arrays are TrimEnd sets: they strip a trailing P/p or A/a and any spaces from the
    ''' start-time text.
    ''' </summary>
    Private pmChars() As Char = {"P"c, "p"c, " "c}
    Private amChars() As Char = {"A"c, "a"c, " "c}
    ''' <summary>
    ''' Adds 12 to a start time written with a P suffix. rtb1_Leave cancels it for starts of 12 or
    ''' more.
    ''' </summary>
    Private hourOffset As Single
    Private textChanged As Boolean = False
    ''' <summary>
    ''' One-based start position in the availability string for each grid day column. The position
    ''' is picked by weekday, so blocks run from Sunday onward.
    ''' </summary>
    Private dayOffsets(6) As Short
    ''' <summary>
    ''' Availability text for each grid row. FlexConfig fills it, and schedlist reads and then
    ''' erases it, so it exists only during Load.
    ''' </summary>
    Private availability() As String
    ''' <summary>
    ''' True while the mouse rests on Label1, so ClockPictureBox_VisibleChanged does not move the
    ''' clock or the cursor while the label hides the clock.
    ''' </summary>
    Private labelHover As Boolean = False
    Private keyChar As Char

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#Region "Form source code"
    ''' <summary>
    ''' Order matters: FlexConfig builds the rows and sets RowCount and empIndex, the shared arrays
    ''' are sized from those, and only then does schedlist fill them.
    ''' </summary>
    Private Sub frmScheduler_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim xbin As System.Drawing.Drawing2D.GraphicsPath

        'Initialize form variables
        ScheduleState.RowCount = 1
        ' CurrentRow 1 and CurrentCol 2 are the first date cell of the header. WeekHours starts at
        ' zero because schedlist adds each row's total to it.
        ScheduleState.CurrentCol = 2
        ScheduleState.CurrentRow = 1
        ScheduleState.WeekHours = 0

        ' Grid rows start at index 2 and there can be no more rows than employees, so
        ' EmployeeCount + 1 covers the largest possible row index. FlexConfig trims the array
        ' afterwards.
        ReDim availability(ScheduleState.EmployeeCount + 1)
        ReDim ScheduleState.RowSalaries(ScheduleState.EmployeeCount + 1)

        Call FlexConfig()

        ' HourGrid columns: 0 is the row's week total, 1 to 7 are daily hours, 8 is the pay rate,
        ' 9 is row pay and 10 is overtime hours. Cell (0, 0) holds the total pay of the schedule.
        ReDim Preserve ScheduleState.HourGrid(10, ScheduleState.RowCount + 1)
        ScheduleState.GridChanged = False

        ScheduleState.ScheduleWindow = Me

        ' With ten columns per row, text-array index 12 is row 1, column 2 (the first date) and 18
        ' is row 1, column 8 (the last date).
        Me.Text = ScheduleState.ScheduleTitle & " " & mfgEmpSched.get_TextArray(12).ToString & " - " & mfgEmpSched.get_TextArray(18).ToString

        ' empIndex is left at EmployeeCount + 1 by the loop in FlexConfig, so FlexConfig must run
        ' first. ShiftTable then covers CurrentCell up to 10 * EmployeeCount + 9, the last
        ' column of the last row.
        ReDim ScheduleState.ShiftTable(2, 10 * (empIndex + 1))
        ' CountTable slots per cell: 1 is the start, 2 the length, 3 the break start and 4 the
        ' break length, all in quarter hours.
        ReDim ScheduleState.CountTable(10 * empIndex, 4)

        ' Rows 0 and 1 are headers and employees fill rows 2 to RowCount, so the grid needs
        ' RowCount + 1 rows.
        mfgEmpSched.Rows = ScheduleState.RowCount + 1

        'Place shift information into text array and numeric array
        Call schedlist()

        'Initialize clock shape
        xbin = New System.Drawing.Drawing2D.GraphicsPath
        ' The four rectangles make a 120 by 130 frame with an 80 by 30 hole at (20, 50). The clock
        ' is placed 20 left of and 50 above rtb1, so the text box shows through the hole.
        xbin.AddRectangle(New Drawing.Rectangle(0, 0, 120, 50))
        xbin.AddRectangle(New Drawing.Rectangle(0, 80, 120, 50))
        xbin.AddRectangle(New Drawing.Rectangle(0, 50, 20, 30))
        xbin.AddRectangle(New Drawing.Rectangle(100, 50, 20, 30))
        ClockPictureBox.Region = New Region(xbin)

        ' These controls are published through ScheduleState so code outside this form, such as
        ' ScheduleUtils, can reach them.
        ScheduleState.ClockBox = ClockPictureBox
        ScheduleState.EditBox = rtb1
        ScheduleState.ScheduleGrid = mfgEmpSched

        ScheduleState.PayValueLabel = PayValue
        ScheduleState.BudgetValueLabel = BudgetValue

        ' If toolbar button 6 is already pushed when the form opens, the clock and its label are
        ' shown from the start.
        If ScheduleState.ToolBarButtons(6).Pushed = True Then
            ClockPictureBox.Visible = True
            Label1.Visible = True
        End If

        'Budget for the week
        If ScheduleState.DepartmentIndex = 0 Then
            ' DepartmentIndex 0 means every department: the budgets from index 1 upward are summed
            ' and slot 0 is skipped.
            fractions(0) = 0
            For loopIndex = 1 To ScheduleState.DepartmentBudgets.GetUpperBound(0)
                fractions(0) = fractions(0) + ScheduleState.DepartmentBudgets(loopIndex)
            Next
        Else
            fractions(0) = ScheduleState.DepartmentBudgets(ScheduleState.DepartmentIndex)
        End If

        BudgetValue.Text = Format(fractions(0), "$#,##0.00")

        ' More than two rows means at least one employee row exists, so editing is enabled.
        If mfgEmpSched.Rows > 2 Then
            ScheduleStartup.EnableMenuItems()
            ScheduleState.CurrentRow = mfgEmpSched.Row
            ScheduleState.CurrentCol = mfgEmpSched.Col

            ' A grid at row 0, column 0 is moved to the first editable cell.
            If ScheduleState.CurrentRow + ScheduleState.CurrentCol = 0 Then
                mfgEmpSched.Row = 2
                mfgEmpSched.Col = 2
            End If

            ScheduleState.CurrentCell = (10 * (ScheduleState.CurrentRow - 1)) + ScheduleState.CurrentCol

            'Initialize clipboard text and clicked status
            cellText = mfgEmpSched.get_TextMatrix(2, 2)
            ' The backup text is cleared, and the text on entry is recorded so rtb1_Leave can tell
            ' whether the cell changed.
            backupText = ""
            ScheduleState.EnteredText = cellText
            selectingStart = True

            ' ShiftTable slot 0 holds the availability text that schedlist builds. A day off turns
            ' the edit box red.
            ShiftValue.Text = ScheduleState.ShiftTable(0, ScheduleState.CurrentCell)
            If ShiftValue.Text = "Day Off" Then
                rtb1.BackColor = Color.Red
            Else
                rtb1.BackColor = Color.LightGray
            End If
        Else
            '*** if schedule is blank, then don't allow cell text to be entered
            ScheduleState.MenuItems(0).MenuItems(0).Enabled = False
            ' With no employee rows, editing through menu item 0 and toolbar button 0 is turned
            ' off.
            ScheduleState.MainToolBar.Buttons(0).Enabled = False
        End If

        ' Set last so that resizes during load leave rtb1 and the clock untouched.
        controlsReady = True

        'let's set the size of the RichTextBox:
        rtb1.Size = New System.Drawing.Size(mfgEmpSched.CellWidth / 15, ScheduleState.CellSize.Height)
    End Sub

    ''' <summary>
    ''' Walks the seven dates in header row 1. For each date it finds the stored day in
    ''' DayHourCounts and each grid row's employee within that day, then writes the quarter-hour
    ''' counts, the "start+hours" edit text and the display text. After that it totals each row's
    ''' hours, pay and overtime, decodes availability into ShiftTable slot 0 and shows the totals.
    ''' </summary>
    Private Sub schedlist()
        ScheduleState.DaySlot = 0
        Dim dayFound As Boolean = False
        Dim empFound As Boolean = False
        Dim timeText(4) As String
        Dim dateValue As Integer
        Dim rowTotal As Single
        Dim rowIndex, dayCol As Short
        Dim hoursText As String
        Dim minutes As Short
        Dim timeArr(4) As Date
        Dim addMinutes As Integer
        Dim shiftText As String
        Dim overtimePay As Single
        Dim dayNumber As Short
        Dim gridRow As Short

        ' Index 12 in the text array is row 1, column 2, the first date.
        dateCell = 12

        ' Each day restarts the search at DaySlot 1. Stored days are matched on the whole-number
        ' OLE date, so the time of day is ignored.
        For dayNumber = 1 To 7
            ScheduleState.DaySlot = 1
            dateValue = CInt(CDate(mfgEmpSched.get_TextArray(dateCell)).ToOADate)

            ' The search stops at the first matching day or at slot 40, so at most slots 1 to 39
            ' are checked.
            Do Until dayFound Or ScheduleState.DaySlot = 40
                If ScheduleState.DayHourCounts(ScheduleState.DaySlot, 0, 0) = dateValue Then
                    dayFound = True

                    'Match the employee ids of the grid against the stored day
                    For gridRow = 2 To mfgEmpSched.Rows - 1
                        ' Each grid row searches the employee slots from 1 again. empFound is
                        ' cleared at the end of the row so the next row can match.
                        ScheduleState.EmployeeSlot = 1
                        ' Employee slots 1 to EmployeeCount hold the employee id in slot 0.
                        ' RowEmployeeIds holds the id of each grid row.
                        Do Until empFound Or ScheduleState.EmployeeSlot > ScheduleState.EmployeeCount
                            If ScheduleState.DayHourCounts(ScheduleState.DaySlot, ScheduleState.EmployeeSlot, 0) = ScheduleState.RowEmployeeIds(gridRow) Then
                                empFound = True
                                Array.Clear(timeArr, 0, 5)

                                ' This uses the same cell numbering as CurrentCell elsewhere, where
                                ' dateCell - 10 is the grid column. Example: grid row 2 with
                                ' dateCell 12 gives 12, the same as 10 * (2 - 1) + 2.
                                ScheduleState.CurrentCell = (10 * (gridRow - 2)) + dateCell

                                ' A zero break length means only the start and length slots are
                                ' read. Otherwise slots 4 down to 1 are read.
                                If ScheduleState.DayHourCounts(ScheduleState.DaySlot, ScheduleState.EmployeeSlot, 4) = 0 Then
                                    ScheduleState.ValueSlot = 2
                                Else
                                    ScheduleState.ValueSlot = 4
                                End If

                                ' Counts are quarter hours. TimeSerial carries surplus minutes
                                ' into hours, so a count of 36 gives 540 minutes, which is 9:00
                                ' AM.
                                Do
                                    minutes = ScheduleState.DayHourCounts(ScheduleState.DaySlot, ScheduleState.EmployeeSlot, ScheduleState.ValueSlot) * 15
                                    timeArr(ScheduleState.ValueSlot) = TimeSerial(0, minutes, 0)
                                    ScheduleState.CountTable(ScheduleState.CurrentCell, ScheduleState.ValueSlot) = ScheduleState.DayHourCounts(ScheduleState.DaySlot, ScheduleState.EmployeeSlot, ScheduleState.ValueSlot)
                                    ScheduleState.ValueSlot = ScheduleState.ValueSlot - 1
                                Loop Until ScheduleState.ValueSlot = 0

                                timeText(1) = Format(timeArr(1), TimeFormat)
                                ' The end time is the start plus the shift and break lengths.
                                ' Example: start 36, length 32 and break 2 give 9:00 plus 510
                                ' minutes, which is 5:30 PM.
                                addMinutes = (ScheduleState.DayHourCounts(ScheduleState.DaySlot, ScheduleState.EmployeeSlot, 2) + ScheduleState.DayHourCounts(ScheduleState.DaySlot, ScheduleState.EmployeeSlot, 4)) * 15
                                timeText(2) = Format(DateAdd(DateInterval.Minute, addMinutes, timeArr(1)), TimeFormat)

                                If ScheduleState.DayHourCounts(ScheduleState.DaySlot, ScheduleState.EmployeeSlot, 4) <> 0 Then
                                    ' Break times use the short format without the A/P letter.
                                    timeText(3) = Format(timeArr(3), ShortTimeFormat)
                                    addMinutes = ScheduleState.DayHourCounts(ScheduleState.DaySlot, ScheduleState.EmployeeSlot, 4) * 15
                                    timeText(4) = Format(DateAdd(DateInterval.Minute, addMinutes, timeArr(3)), ShortTimeFormat)
                                End If

                                ' Hours are added to the existing day value rather than
                                ' overwriting it, and the running value becomes the "+hours" part
                                ' of the edit text. Example: start 36 and length 32 store "9+8".
                                ScheduleState.HourGrid(dayNumber, gridRow) = ScheduleState.HourGrid(dayNumber, gridRow) + ScheduleState.DayHourCounts(ScheduleState.DaySlot, ScheduleState.EmployeeSlot, 2) / 4
                                hoursText = ScheduleState.HourGrid(dayNumber, gridRow).ToString

                                ScheduleState.ShiftTable(1, ScheduleState.CurrentCell) = (ScheduleState.DayHourCounts(ScheduleState.DaySlot, ScheduleState.EmployeeSlot, 1) / 4).ToString & "+" & hoursText
                                shiftText = timeText(1) & "-" & timeText(2)

                                If ScheduleState.DayHourCounts(ScheduleState.DaySlot, ScheduleState.EmployeeSlot, 4) <> 0 Then
                                    shiftText = shiftText & "  (L" & timeText(3) & "-" & timeText(4) & ")"
                                End If

                                ' Grid columns run two behind the date index, so dateCell 12 fills
                                ' column 2.
                                mfgEmpSched.set_TextMatrix(gridRow, dateCell - 10, shiftText)
                            End If

                            ScheduleState.EmployeeSlot = ScheduleState.EmployeeSlot + 1
                        Loop

                        empFound = False
                    Next gridRow
                End If

                ScheduleState.DaySlot = ScheduleState.DaySlot + 1
            Loop

            ' Move to the next date's header cell and allow a new day match.
            dateCell = dateCell + 1
            dayFound = False
        Next dayNumber

        ' Rows 2 to RowCount are the employee rows.
        For rowIndex = 2 To ScheduleState.RowCount
            rowTotal = 0
            For dayCol = 1 To 7
                rowTotal += ScheduleState.HourGrid(dayCol, rowIndex)
            Next dayCol

            'Insert Row sums into Sum column of FlexGrid
            ScheduleState.HourGrid(0, rowIndex) = rowTotal
            ' WeekHours accumulates every row's hours. It is the week total shown in row 1,
            ' column 9.
            ScheduleState.WeekHours += rowTotal
            ' Row pay is the rate times the week's hours, and each row's pay is added to the total
            ' in cell (0, 0).
            mfgEmpSched.set_TextMatrix(rowIndex, 9, ScheduleState.HourGrid(0, rowIndex).ToString)

            ScheduleState.HourGrid(9, rowIndex) = ScheduleState.HourGrid(8, rowIndex) * ScheduleState.HourGrid(0, rowIndex)
            ScheduleState.HourGrid(0, 0) = ScheduleState.HourGrid(0, 0) + ScheduleState.HourGrid(9, rowIndex)

            'Addition of overtime
            If ScheduleState.HourGrid(0, rowIndex) > 40 Then
                ' Hours over 40 earn an extra half rate. Example: 44 hours at 10 give 440 + 4 × 10
                ' × 0.5 = 460, and 4 is kept as overtime hours in column 10 for total_pay to
                ' reconcile later.
                overtimePay = (ScheduleState.HourGrid(0, rowIndex) - 40) * ScheduleState.HourGrid(8, rowIndex) * 0.5F
                ScheduleState.HourGrid(10, rowIndex) = ScheduleState.HourGrid(0, rowIndex) - 40
                ScheduleState.HourGrid(9, rowIndex) = ScheduleState.HourGrid(9, rowIndex) + overtimePay
                ScheduleState.HourGrid(0, 0) = ScheduleState.HourGrid(0, 0) + overtimePay
            End If

            'Availability of the employee, seven blocks of four digits
            If availability(rowIndex).Length = 28 Then
                ' Start at column 2 of this row. Each pass of the loop below moves one column to
                ' the right.
                ScheduleState.CurrentCell = (10 * (rowIndex - 1)) + 2
                For colIndex = 0 To 6
                    ' dayOffsets picks the four-digit block for the weekday of each column.
                    ScheduleState.ShiftTable(0, ScheduleState.CurrentCell) = Mid(availability(rowIndex), dayOffsets(colIndex), 4)
                    If ScheduleState.ShiftTable(0, ScheduleState.CurrentCell) = "0000" Then
                        ScheduleState.ShiftTable(0, ScheduleState.CurrentCell) = "Day Off"
                        mfgEmpSched.Row = rowIndex
                        mfgEmpSched.Col = colIndex + 2
                        mfgEmpSched.CellBackColor = Color.Salmon
                    ElseIf ScheduleState.ShiftTable(0, ScheduleState.CurrentCell) = "0096" Then
                        ScheduleState.ShiftTable(0, ScheduleState.CurrentCell) = "Open"
                    Else
                        ' Each pair of digits is a count of quarter hours. dayNumber and gridRow
                        ' are reused here as minute values. Example: "3668" gives 540 and 1020
                        ' minutes, shown as "9:00 A to 5:00 P".
                        dayNumber = (CInt(Mid(ScheduleState.ShiftTable(0, ScheduleState.CurrentCell), 1, 2))) * 15
                        gridRow = (CInt(Mid(ScheduleState.ShiftTable(0, ScheduleState.CurrentCell), 3, 2))) * 15
                        ScheduleState.ShiftTable(0, ScheduleState.CurrentCell) = Format(TimeSerial(0, dayNumber, 0), TimeFormat) & " to " & Format(TimeSerial(0, gridRow, 0), TimeFormat)
                    End If

                    ScheduleState.CurrentCell = ScheduleState.CurrentCell + 1
                Next
            End If
        Next rowIndex

        ' The availability strings are only needed during load.
        Erase availability

        ' SalaryTotal adds a fixed amount for each employee whose pay rate is not a number.
        ScheduleState.HourGrid(0, 0) = ScheduleState.HourGrid(0, 0) + ScheduleState.SalaryTotal

        ' The pay total includes hourly pay, overtime and fixed salaries.
        PayValue.Text = Format(ScheduleState.HourGrid(0, 0), "$#,###.00")

        If mfgEmpSched.Rows > 2 Then
            ' Cell index 12 is row 2, column 2 under the CurrentCell numbering, the first
            ' employee's first day.
            ScheduleState.CurrentCell = 12
            mfgEmpSched.Row = 2
            mfgEmpSched.Col = 2
        End If

        'Display total hours so far in this schedule
        mfgEmpSched.set_TextArray(19, ScheduleState.WeekHours.ToString)
    End Sub

    ''' <summary>
    ''' Sets up rows, column widths and date headers, then adds one grid row for each employee whose
    ''' department matches ScheduleTitle, or for every employee when the title is "All". Each added
    ''' row gets an id, a pay rate or salary, and an availability string. ScheduleDate is advanced
    ''' one day per date column, so it ends seven days after where it started.
    ''' </summary>
    Private Sub FlexConfig()
        ScheduleState.SalaryTotal = 0
        'Configure FlexGrid control
        Dim cellheight As Integer = ScheduleState.CellSize.Height * 15

        ' The grid measures in units 15 times the form's pixels, so the pixel height is multiplied
        ' by 15 here, and other code divides grid positions by 15.
        With mfgEmpSched
            'Set rows to employee count.  Will be variable number.
            .Rows = ScheduleState.EmployeeCount + 2
        End With

        'Initialize flexgrid column heading information
        For colIndex = 2 To 8
            ' Columns 2 to 8 are the seven day columns and column 9 holds the hours total.
            With mfgEmpSched
                .set_ColAlignment(colIndex, 0)
                .set_ColWidth(colIndex, 1245)
            End With
        Next

        mfgEmpSched.set_ColWidth(9, 600)
        mfgEmpSched.set_ColAlignment(9, 1)

        ' colIndex is reused here as a row index for the employee rows.
        For colIndex = 2 To mfgEmpSched.Rows - 1
            With mfgEmpSched
                .set_RowHeight(colIndex, cellheight)
            End With
        Next

        'Place dates of week in rows 0 and 1
        For colIndex = 2 To 8
            ' Row 0 gets the weekday name and row 1 the short date. schedlist and Closing later
            ' read row 1 back with CDate.
            With mfgEmpSched
                .set_TextMatrix(0, colIndex, Format(ScheduleState.ScheduleDate, "dddd"))
                .set_TextMatrix(1, colIndex, Format(ScheduleState.ScheduleDate, "M/d/yy"))
            End With

            'Position of each date within the availability string
            dayOffsets(colIndex - 2) = (ScheduleState.ScheduleDate.DayOfWeek * 4) + 1
            ' Example: a Wednesday (DayOfWeek 3) gives offset 13, the fourth four-digit block.
            ScheduleState.ScheduleDate = DateAdd(DateInterval.Day, 1, ScheduleState.ScheduleDate)
        Next

        mfgEmpSched.set_TextArray(9, "Hours")

        'Fill the grid with employee information
        For empIndex = 1 To ScheduleState.EmployeeCount
            ' cellIndex is the text-array index of column 0 in the next row. Example: RowCount 1
            ' gives 20, row 2, column 0, for the last name, with the first name in column 1.
            If ScheduleState.EmployeeRecords(empIndex).Department = ScheduleState.ScheduleTitle Or ScheduleState.ScheduleTitle = "All" Then
                cellIndex = (10 * ScheduleState.RowCount) + 10
                With mfgEmpSched
                    .set_TextArray(cellIndex, ScheduleState.EmployeeRecords(empIndex).LastName)
                    .set_TextArray(cellIndex + 1, ScheduleState.EmployeeRecords(empIndex).FirstName)
                End With
                ' Row ids are stored by grid row number, the index schedlist matches against the
                ' stored day data.
                ScheduleState.RowEmployeeIds(ScheduleState.RowCount + 1) = CInt(ScheduleState.EmployeeRecords(empIndex).EmployeeId)

                ' A numeric pay is an hourly rate. Otherwise the rate is 0 and the text minus its
                ' last character is taken as a fixed salary if that part is numeric. Example: 1200
                ' followed by one letter adds 1200 to SalaryTotal.
                If IsNumeric(ScheduleState.EmployeeRecords(empIndex).Pay) Then
                    ScheduleState.HourGrid(8, ScheduleState.RowCount + 1) = CSng(ScheduleState.EmployeeRecords(empIndex).Pay)
                Else
                    ScheduleState.HourGrid(8, ScheduleState.RowCount + 1) = 0

                    ScheduleState.SalaryText = Mid(ScheduleState.EmployeeRecords(empIndex).Pay, 1, (ScheduleState.EmployeeRecords(empIndex).Pay.Length - 1))

                    If IsNumeric(ScheduleState.SalaryText) Then
                        ScheduleState.RowSalaries(ScheduleState.RowCount + 1) = CSng(ScheduleState.SalaryText)
                        ScheduleState.SalaryTotal += ScheduleState.RowSalaries(ScheduleState.RowCount + 1)
                    End If
                End If

                availability(ScheduleState.RowCount + 1) = ScheduleState.EmployeeRecords(empIndex).Availability

                ' RowCount grows only after the row is filled, so it always equals the last filled
                ' row's index.
                ScheduleState.RowCount = ScheduleState.RowCount + 1
            End If
        Next

        ' Arrays sized for every employee are cut down to the rows actually filled.
        ReDim Preserve ScheduleState.RowEmployeeIds(ScheduleState.RowCount)
        ReDim Preserve availability(ScheduleState.RowCount)
        ReDim Preserve ScheduleState.RowSalaries(ScheduleState.RowCount)

        mfgEmpSched.ScrollTrack = True
    End Sub

    Private Sub Label1_MouseHover(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label1.MouseHover
        ' Hovering over the label hides the clock so the cells under it can be seen. labelHover
        ' keeps VisibleChanged from moving anything meanwhile.
        labelHover = True
        ClockPictureBox.Visible = False
    End Sub

    Private Sub Label1_MouseLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label1.MouseLeave
        ' Leaving the label brings the clock back before labelHover is cleared.
        If ClockPictureBox.Visible = False Then
            ClockPictureBox.Visible = True
        End If
        labelHover = False
    End Sub

    Private Sub rtb1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rtb1.Enter
        ' EnteredHours records the cell's hours at entry. rtb1_Leave uses it to decide whether old
        ' hours must be removed.
        If ScheduleState.CurrentCol < 9 Then
            ScheduleState.EnteredHours = ScheduleState.HourGrid(ScheduleState.CurrentCol - 1, ScheduleState.CurrentRow)
        End If

        ' Editing shows the stored "start+hours" form, not the display text. The total column
        ' shows the row's hour sum instead.
        If ScheduleState.CurrentCol <> 9 Then
            rtb1.Text = ScheduleState.ShiftTable(1, ScheduleState.CurrentCell)
        Else
            rtb1.Text = ScheduleState.HourGrid(0, ScheduleState.CurrentRow)
        End If
        textChanged = True
    End Sub

    Private Sub rtb1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles rtb1.KeyDown
        If rtb1.Visible = True And ScheduleState.CurrentCol <> 9 Then

            ' Left at caret 0 or Right at the end of the text commits the text to the grid cell
            ' and moves the grid selection. Focusing the grid raises rtb1's Leave event, where the
            ' text is parsed.
            If cursorPos = 0 And eventArgs.KeyCode = System.Windows.Forms.Keys.Left Then
                eventArgs.Handled = True
                mfgEmpSched.Clip = rtb1.Text
                mfgEmpSched.Focus()

                ' The column moves only inside the day columns, so the selection never reaches the
                ' name columns or goes past column 9.
                If ScheduleState.CurrentRow > 1 And ScheduleState.CurrentCol > 2 Then
                    mfgEmpSched.Col = mfgEmpSched.Col - 1
                End If

            ElseIf cursorPos = rtb1.TextLength And eventArgs.KeyCode = System.Windows.Forms.Keys.Right Then
                eventArgs.Handled = True
                mfgEmpSched.Clip = rtb1.Text
                mfgEmpSched.Focus()

                If ScheduleState.CurrentRow > 1 And ScheduleState.CurrentCol < 9 Then
                    mfgEmpSched.Col = mfgEmpSched.Col + 1
                End If
            ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.Up And ScheduleState.CurrentRow > 2 Then
                ' Up and Down always commit the text and move, as long as the row stays within the
                ' employee rows.
                eventArgs.Handled = True
                mfgEmpSched.Clip = rtb1.Text
                mfgEmpSched.Focus()
                mfgEmpSched.Row = mfgEmpSched.Row - 1

            ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.Down And ScheduleState.CurrentRow < mfgEmpSched.Rows - 1 Then
                eventArgs.Handled = True
                mfgEmpSched.Clip = rtb1.Text
                mfgEmpSched.Focus()
                mfgEmpSched.Row = mfgEmpSched.Row + 1
            End If

            keyChar = ControlChars.Tab

            If Char.IsControl(keyChar) Then

                ' Enter is marked handled so the box gets no new line. Escape puts back the stored
                ' text before focus returns to the grid, so Leave parses the unchanged value.
                If eventArgs.KeyCode = System.Windows.Forms.Keys.Enter Then
                    eventArgs.Handled = True

                ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
                    rtb1.Text = ScheduleState.ShiftTable(1, ScheduleState.CurrentCell)
                    mfgEmpSched.Focus()

                End If
            End If

        Else
            ' The total column and a hidden box send focus straight back to the grid.
            mfgEmpSched.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Parses "start+hours", for example "9p+8". The start may carry an A or P suffix and may be
    ''' fractional. The result is rounded, turned into display text and written to the grid. The
    ''' method then updates hours and pay and CountTable, and finally checks for overlaps with the
    ''' days before and after.
    ''' </summary>
    Private Sub rtb1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles rtb1.Leave
        If ScheduleState.CurrentCol = 9 Then
            Exit Sub
        End If

        cellText = rtb1.Text

        hourOffset = 0

        ' The raw text is stored first, so text that cannot be parsed still stays in ShiftTable
        ' slot 1.
        ScheduleState.ShiftTable(1, ScheduleState.CurrentCell) = rtb1.Text

        ' The plus sign must follow at least one character. Text with no plus sign, or one that
        ' starts with "+", falls through to removing the cell's hours.
        plusIndex = CShort(cellText.IndexOf("+"))

        If plusIndex > 0 Then

            'Start time is held in parts(1)
            'hours increment is held in parts(2)
            parts(1) = Mid(cellText, 1, plusIndex)

            ' A suffix only counts after the first character. TrimEnd strips the letter and any
            ' trailing spaces. Example: "9p" becomes "9" with a 12-hour offset.
            If parts(1).IndexOf(pmChars(0)) > 0 Or parts(1).IndexOf(pmChars(1)) > 0 Then
                parts(1) = parts(1).TrimEnd(pmChars)
                hourOffset = 12
            End If

            ' An A suffix is stripped too, and "12a" becomes 0, midnight.
            If parts(1).IndexOf(amChars(0)) > 0 Or parts(1).IndexOf(amChars(1)) > 0 Then
                parts(1) = parts(1).TrimEnd(amChars)

                If IsNumeric(parts(1)) Then
                    If CInt(parts(1)) = 12 Then
                        parts(1) = CStr((CDbl(parts(1))) - 12)
                    End If
                End If
            End If

            ' Everything after the plus sign is the length in hours. Mid returns only what is
            ' there when the requested length runs past the end.
            parts(2) = Mid(cellText, (plusIndex + 2), cellText.Length - (plusIndex) + 1)

            If IsNumeric(parts(1)) And IsNumeric(parts(2)) Then

                ' This keeps a start of 12 or more with P from being pushed past 24. Example:
                ' "12p+8" keeps 12, noon.
                If hourOffset = 12 And CDbl(parts(1)) >= 12 And CDbl(parts(2)) < 13 Then
                    hourOffset = 0
                End If

                hours(1) = CSng(parts(1)) + hourOffset
                hours(2) = Math.Abs(CSng(parts(2)))

                ' Starts after 23.5 or lengths over 23 are refused. Example: "23p+1" gives a start
                ' of 35 and shows "<error>".
                If hours(1) > 23.5 Or hours(2) > 23 Then
                    mfgEmpSched.Clip = "<error>"
                    rtb1.Text = "<error>"

                    ' EnteredHours holds the cell's hours from when the text box was entered. A
                    ' nonzero value means hours and pay must be removed.
                    If ScheduleState.EnteredHours <> 0 Then
                        ' Removes the cell's old hours from the row total and their pay from the
                        ' pay total. total_pay(0) then clears the day value, WeekHours and
                        ' overtime.
                        ScheduleState.HourGrid(0, ScheduleState.CurrentRow) = ScheduleState.HourGrid(0, ScheduleState.CurrentRow) - ScheduleState.HourGrid(ScheduleState.CurrentCol - 1, ScheduleState.CurrentRow)
                        ScheduleState.HourGrid(0, 0) = ScheduleState.HourGrid(0, 0) - (ScheduleState.HourGrid(ScheduleState.CurrentCol - 1, ScheduleState.CurrentRow) * ScheduleState.HourGrid(8, ScheduleState.CurrentRow))
                        total_pay(0)
                    End If

                    ' Returning here skips the write at the end of the method, so the grid cell
                    ' keeps the "<error>" already placed in it.
                    textChanged = False
                    Exit Sub
                End If

                'Round the start time and the hours to the half hour
                For hourIndex = 1 To 2
                    ' Rounding to the half hour: a fraction from 0.3 to 0.5 becomes .5, below 0.3
                    ' becomes .0, and above 0.5 rounds up to the next whole hour. Example: 9.25
                    ' becomes 9, 9.4 becomes 9.5 and 8.75 becomes 9.
                    wholeHours(hourIndex) = CShort(Int(hours(hourIndex)))
                    fractions(hourIndex) = hours(hourIndex) - wholeHours(hourIndex)

                    If (fractions(hourIndex) <= 0.5) And fractions(hourIndex) >= 0.3 Then
                        fractions(hourIndex) = 0.5
                        minuteText(hourIndex) = ":30"

                    ElseIf fractions(hourIndex) < 0.3 Then
                        fractions(hourIndex) = 0
                        minuteText(hourIndex) = ":00"
                    Else
                        fractions(hourIndex) = 0
                        wholeHours(hourIndex) += 1
                    End If

                    hours(hourIndex) = wholeHours(hourIndex) + fractions(hourIndex)
                Next hourIndex

                ' The rounded values replace the stored edit text, with the PM offset applied.
                ' Example: "5p+4" becomes "17+4".
                ScheduleState.ShiftTable(1, ScheduleState.CurrentCell) = hours(1).ToString & "+" & CStr(hours(2))
                ' The break starts 30 minutes per scheduled hour, plus LunchOffset, after the shift
                ' start. Example: an 8 hour shift gives 240 + LunchOffset minutes.
                leadMinutes = (30.0 * (wholeHours(2) + fractions(2))) + ScheduleState.LunchOffset
                ' Only a change in hours touches the totals. The row total and the pay total move
                ' by the difference, then total_pay stores the new day value and settles overtime.
                If hours(2) <> ScheduleState.HourGrid(ScheduleState.CurrentCol - 1, ScheduleState.CurrentRow) Then
                    ScheduleState.HourGrid(0, ScheduleState.CurrentRow) = ScheduleState.HourGrid(0, ScheduleState.CurrentRow) + (hours(2) - ScheduleState.HourGrid(ScheduleState.CurrentCol - 1, ScheduleState.CurrentRow))
                    ScheduleState.HourGrid(0, 0) = ScheduleState.HourGrid(0, 0) + ((hours(2) - ScheduleState.HourGrid(ScheduleState.CurrentCol - 1, ScheduleState.CurrentRow)) * ScheduleState.HourGrid(8, ScheduleState.CurrentRow))
                    total_pay(hours(2))
                End If

                ' A break of LunchMinutes minutes is only added when AutoLunch is set and the shift
                ' is longer than LunchAfterHours. The break lengthens the end time. Example: 9:00 start,
                ' 8 hours and a 30 minute break end at 5:30 PM.
                If ScheduleState.AutoLunch And hours(2) > ScheduleState.LunchAfterHours Then
                    breakMinutes = ScheduleState.LunchMinutes
                Else
                    breakMinutes = 0
                End If

                'Convert into text of shift
                timeArray(1) = TimeSerial(wholeHours(1), CInt(60 * fractions(1)), 0)
                ' TimeSerial carries surplus minutes into hours. Example: a 9.5 start with 8.5
                ' hours and a 30 minute break gives hour 17 and 90 minutes, 6:30 PM.
                timeArray(2) = TimeSerial(wholeHours(1) + wholeHours(2), CInt(60 * (fractions(1) + fractions(2))) + breakMinutes, 0)

                If breakMinutes = 0 Then
                    ' With no break both break times are set to minute 37. The check further down
                    ' looks for that minute to know the cell has no break.
                    timeArray(3) = #8:37:00 AM#
                    timeArray(4) = #8:37:00 AM#
                Else
                    timeArray(3) = DateAdd(DateInterval.Minute, leadMinutes, timeArray(1))
                    timeArray(4) = DateAdd(DateInterval.Minute, ScheduleState.LunchMinutes, timeArray(3))
                End If

                ' Example result: "9:00 A-5:30 P  (L1:00-1:30)".
                cellText = Format(timeArray(1), TimeFormat) & "-"
                cellText += Format(timeArray(2), TimeFormat)

                'Break time
                If breakMinutes <> 0 Then
                    ' The break part uses the short format without A/P.
                    Me.cellText = cellText & "  (L" & Format(timeArray(3), ShortTimeFormat) & "-" & Format(timeArray(4), ShortTimeFormat) & ")"
                End If

            ElseIf ScheduleState.EnteredHours <> 0 Then
                ' Text with a plus sign but non-numeric parts clears the cell's hours in the same
                ' way as an error.
                ScheduleState.HourGrid(0, ScheduleState.CurrentRow) = ScheduleState.HourGrid(0, ScheduleState.CurrentRow) - ScheduleState.HourGrid(ScheduleState.CurrentCol - 1, ScheduleState.CurrentRow)
                ScheduleState.HourGrid(0, 0) = ScheduleState.HourGrid(0, 0) - (ScheduleState.HourGrid(ScheduleState.CurrentCol - 1, ScheduleState.CurrentRow) * ScheduleState.HourGrid(8, ScheduleState.CurrentRow))
                total_pay(0)
            End If

        ElseIf ScheduleState.EnteredHours <> 0 Then
            ' Text with no usable plus sign, such as an empty cell, clears the cell's hours.
            ScheduleState.HourGrid(0, ScheduleState.CurrentRow) = ScheduleState.HourGrid(0, ScheduleState.CurrentRow) - ScheduleState.HourGrid(ScheduleState.CurrentCol - 1, ScheduleState.CurrentRow)
            ScheduleState.HourGrid(0, 0) = ScheduleState.HourGrid(0, 0) - (ScheduleState.HourGrid(ScheduleState.CurrentCol - 1, ScheduleState.CurrentRow) * ScheduleState.HourGrid(8, ScheduleState.CurrentRow))
            total_pay(0)
        End If

        ' The result is written to the selected grid cell.
        mfgEmpSched.Clip = cellText

        curCount = 0
        ' A cell with no hours has all four count slots cleared, and curCount stays 0, so no
        ' overlap is checked.
        If ScheduleState.HourGrid(ScheduleState.CurrentCol - 1, ScheduleState.CurrentRow) = 0 Then
            For loopPos = 1 To 4
                ScheduleState.CountTable(ScheduleState.CurrentCell, loopPos) = 0
            Next loopPos
        Else
            'Insert the shift values into the array
            ScheduleState.CountTable(ScheduleState.CurrentCell, 1) = CInt(Hour(timeArray(1)) * 4 + (Minute(timeArray(1)) / 15))
            ' The start is in quarter hours from midnight (9:30 gives 38) and the length is hours
            ' × 4.
            ScheduleState.CountTable(ScheduleState.CurrentCell, 2) = CInt(ScheduleState.HourGrid(ScheduleState.CurrentCol - 1, ScheduleState.CurrentRow) * 4)

            ' Minute 37 is the no-break marker set above. Otherwise the break start is stored in
            ' quarter hours and the break length as LunchMinutes / 15.
            If Minute(timeArray(4)) = 37 Then
                ScheduleState.CountTable(ScheduleState.CurrentCell, 3) = 0
                ScheduleState.CountTable(ScheduleState.CurrentCell, 4) = 0
            Else
                ScheduleState.CountTable(ScheduleState.CurrentCell, 3) = CInt(Hour(timeArray(3)) * 4 + (Minute(timeArray(3)) / 15))
                ScheduleState.CountTable(ScheduleState.CurrentCell, 4) = CInt(ScheduleState.LunchMinutes / 15)
            End If

            ' Slot 3 is skipped because the break start lies inside the shift. Example: start 80
            ' (8 PM), length 32 and break 2 give 114, which runs past 96, midnight.
            For loopPos = 1 To 4
                If loopPos <> 3 Then
                    curCount = curCount + ScheduleState.CountTable(ScheduleState.CurrentCell, loopPos)
                End If
            Next loopPos
        End If

        textChanged = False

        ' GridChanged marks unsaved changes when the cell text differs from its text on entry. Closing
        ' asks to save only then.
        If ScheduleState.GridChanged = False And String.Compare(ScheduleState.EnteredText, cellText) <> 0 Then
            ScheduleState.GridChanged = True
        End If

        'Check whether the current schedule overlaps with the schedule in front of it
        If ScheduleState.CurrentCol > 2 And ScheduleState.CountTable(ScheduleState.CurrentCell, 2) <> 0 AndAlso ScheduleState.CountTable(ScheduleState.CurrentCell - 1, 2) > 0 Then
            'Sum the quarter hours of the previous cell
            prevCount = 0
            ' The previous day in the same row is CurrentCell - 1 and is only looked at from
            ' column 3 on. If it ends past midnight, its overflow is compared with this shift's
            ' start. Example: 114 - 96 = 18 (4:30 AM) against a start of 16 (4:00 AM) is an
            ' overlap.
            For loopPos = 1 To 4
                If loopPos <> 3 Then
                    prevCount += ScheduleState.CountTable(ScheduleState.CurrentCell - 1, loopPos)
                End If
            Next loopPos

            If prevCount > 96 Then
                prevCount -= 96
                If prevCount > ScheduleState.CountTable(ScheduleState.CurrentCell, 1) Then
                    ' On overlap this cell is emptied: the text is marked, slots 1, 2 and 4 and
                    ' the day's hours are zeroed, and ScheduleUtils.ComputeTotals is called.
                    mfgEmpSched.Clip = "<<(overlap)"
                    rtb1.Text = "<<(overlap)"
                    For loopPos = 1 To 4
                        If loopPos <> 3 Then
                            ScheduleState.CountTable(ScheduleState.CurrentCell, loopPos) = 0
                        End If
                    Next loopPos
                    ScheduleState.HourGrid(ScheduleState.CurrentCol - 1, ScheduleState.CurrentRow) = 0
                    ScheduleUtils.ComputeTotals()
                    textChanged = False
                End If
            End If
        End If

        'Check whether the current schedule overlaps with the next schedule
        If curCount > 96 And ScheduleState.CurrentCol < 8 And ScheduleState.CountTable(ScheduleState.CurrentCell + 1, 2) > 0 Then
            ' Only a shift that runs past midnight, with a next day column (column 7 or lower)
            ' holding hours, can overlap the next day. Its overflow must not pass the next cell's
            ' start.
            curCount -= 96
            If curCount > ScheduleState.CountTable(ScheduleState.CurrentCell + 1, 1) Then
                mfgEmpSched.Clip = "(overlap) >>"
                rtb1.Text = "(overlap) >>"
                For loopPos = 1 To 4
                    ScheduleState.CountTable(ScheduleState.CurrentCell, loopPos) = 0
                Next loopPos
                ScheduleState.HourGrid(ScheduleState.CurrentCol - 1, ScheduleState.CurrentRow) = 0
                ScheduleUtils.ComputeTotals()
                textChanged = False
            End If
        End If
    End Sub

    Private Sub mfgEmpSched_OnKeyUp(ByVal eventSender As System.Object, ByVal eventArgs As AxMSFlexGridLib.DMSFlexGridEvents_KeyUpEvent) Handles mfgEmpSched.KeyUpEvent
        If ScheduleState.CurrentCol = 9 Then
            Exit Sub
        End If

        'Typing into the cell, if the delete key isn't used
        If eventArgs.keyCode <> 46 Then
            ' Delete (46) clears the stored edit text and opens the box. Other keys are mapped and
            ' either sent to the box or, for Backspace, used to trim the cell text.
            lastKey = eventArgs.keyCode

            'Turn number pad numbers into number row numbers
            If lastKey >= 96 And lastKey <= 105 Then
                ' Keypad digits 96 to 105 map to 48 to 57, and keypad operators 106 to 111 map to
                ' 42 to 47.
                lastKey = lastKey - 48
            ElseIf lastKey >= 106 And lastKey <= 111 Then
                lastKey = lastKey - 64
            End If

            Select Case lastKey
                Case 42 To 57
                    'Move to the text box and retype the character there
                    rtb1.Focus()
                    ' The box is cleared and the key is sent again with SendKeys, so the first
                    ' character typed on the grid begins the new text in the box.
                    rtb1.Clear()
                    SendKeys.Send(Chr(lastKey))
                Case 8
                    ' Backspace trims the grid cell's shown text by one character and leaves an
                    ' empty cell empty. Example: "9+8" becomes "9+".
                    backupText = mfgEmpSched.Clip
                    clipLength = Len(backupText) - 1

                    If clipLength < 0 Then
                        clipLength = 0
                    End If

                    mfgEmpSched.Clip = Strings.Left(backupText, clipLength)
            End Select

        Else
            ScheduleState.ShiftTable(1, ScheduleState.CurrentCell) = ""
            rtb1.Focus()
        End If

    End Sub

    Private Sub rtb1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles rtb1.KeyUp
        ' This is read by the next rtb1_KeyDown to tell whether the caret sits at either end of
        ' the text.
        cursorPos = rtb1.SelectionStart
    End Sub

    Private Sub mfgEmpSched_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mfgEmpSched.Scroll
        'Hide the text box and the clock if they scroll off screen
        If rtb1.Visible = True Then
            ' Focusing the grid before hiding the box raises its Leave event, so the edit is
            ' parsed and kept.
            mfgEmpSched.Focus()
            rtb1.Visible = False

            If ClockPictureBox.Visible Then
                ClockPictureBox.Visible = False
            End If
        End If
    End Sub

    Private Sub ClockPictureBox_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles ClockPictureBox.MouseMove
        'Mouse coordinates on the Clock Face
        clockOrigin = Me.PointToScreen(ClockPictureBox.Location)
        ' Mouse position is taken relative to the clock centre at (60, 60), with Y flipped so that
        ' up is positive.
        mouseX = System.Windows.Forms.Cursor.Position.X - clockOrigin.X - 60
        mouseY = -(System.Windows.Forms.Cursor.Position.Y - clockOrigin.Y - 60)

        'Relative Hypotenuse
        radius = Math.Sqrt(Math.Pow(mouseY, 2) + Math.Pow(mouseX, 2))

        ' The centre within radius 30 is ignored. clockAngle counts clock hours from the vertical
        ' through the centre, in the range -3 to 3. The branches below turn it into 1 to 12 by
        ' quadrant. Example: x = -y (lower right) gives -1.5, Int gives -2, and adding 6 gives 4.
        If radius > 30 Then
            clockAngle = 6 * Math.Atan(mouseX / mouseY) / Math.PI
            clockHour = Int(clockAngle)

            If mouseY > 0 And mouseX > 0 And clockHour = 0 Then
                clockHour = 12
            ElseIf mouseY < 0 And mouseX > 0 Then
                clockHour = clockHour + 6
            ElseIf mouseY < 0 And mouseX < 0 Then
                clockHour = clockHour + 6
            ElseIf mouseY > 0 And mouseX < 0 Then
                clockHour = clockHour + 12
            End If

            ' A fractional hour under 0.5 gives minute 0 and one of 0.5 or more gives 30. Example:
            ' -1.5 - (-2) = 0.5 gives 30, so 4:30.
            clockMinutes = (clockAngle - Int(clockAngle)) * 100
            clockMinutes = (Int(clockMinutes / 50)) * 30

            If clockHour > 0 Then

                If clockMinutes = 0 Then
                    ' The "0" suffix turns minute 0 into "00".
                    minuteSuffix = "0"
                Else
                    minuteSuffix = ""
                End If

                'Outer ring is PM, inner ring is AM
                If selectingStart = True Then
                    ' While picking a start, the outer ring (radius over 50) means PM and the
                    ' inner ring means AM. Example label: "9:30 P".
                    If radius > 50 Then
                        amPm = " P"
                        Label1.Text = clockHour.ToString & ":" & clockMinutes.ToString & minuteSuffix & amPm
                    Else
                        amPm = " A"
                        Label1.Text = clockHour.ToString & ":" & clockMinutes.ToString & minuteSuffix & amPm
                    End If
                Else
                    ' While picking the length, the label shows decimal hours, e.g. "8.5".
                    If clockMinutes > 0 Then
                        clockMinutes = 0.5
                    End If
                    Label1.Text = (clockHour + clockMinutes).ToString
                End If

            End If
        End If
    End Sub

    Private Sub ClockPictureBox_Paint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles ClockPictureBox.Paint
        ' Set the smoothing mode to antialias the clock face.
        eventArgs.Graphics.SmoothingMode = Drawing.Drawing2D.SmoothingMode.AntiAlias
        ' The face is a circle of radius 50 centred at (60, 60).
        eventArgs.Graphics.DrawEllipse(clockPen, 10, 10, 100, 100)

        For hourMark = 1 To 12
            ' For each hour, a tick runs from radius 45 to radius 50 at an angle in radians used
            ' with Sin and Cos.
            markAngle = hourMark * 94.24777960769379 / 180
            outerPoint.Y = 60 - 50 * Math.Cos(markAngle)
            outerPoint.X = 60 + 50 * Math.Sin(markAngle)
            innerPoint.Y = 60 - 45 * Math.Cos(markAngle)
            innerPoint.X = 60 + 45 * Math.Sin(markAngle)
            ' Only marks divisible by 6, 6 and 12, get a red label, centred on a point at radius
            ' 39.
            If hourMark / 6 = Int(hourMark / 6) Then
                labelPoint.Y = 60 - 39 * Math.Cos(markAngle)
                labelPoint.X = 61 + 39 * Math.Sin(markAngle)
                Dim textSize As SizeF = eventArgs.Graphics.MeasureString(hourMark.ToString, clockFont)
                eventArgs.Graphics.DrawString(hourMark.ToString, clockFont, System.Drawing.Brushes.Red, labelPoint.X - textSize.Width / 2, labelPoint.Y - textSize.Height / 2)
            End If
            eventArgs.Graphics.DrawLine(clockPen, innerPoint, outerPoint)
        Next hourMark

    End Sub

    Private Sub ClockPictureBox_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ClockPictureBox.Click
        If ScheduleState.CurrentCol = 9 Then
            Exit Sub
        End If

        ' The first click writes the start to the box with an a/p suffix, e.g. "9.5p". ShiftTable
        ' gets the 24-hour value, 21.5.
        If selectingStart = True Then
            'First click picks the start time
            If clockMinutes > 0 Then
                clockMinutes = 0.5
            End If
            amPm = amPm.Trim.ToLower
            rtb1.Text = (clockHour + clockMinutes).ToString & amPm
            If amPm = "p" Then
                clockHour = clockHour + 12
            End If
            ScheduleState.ShiftTable(1, ScheduleState.CurrentCell) = (clockHour + clockMinutes).ToString
            selectingStart = False
        Else
            'Second click picks the hours
            If clockMinutes > 0 Then
                clockMinutes = 0.5
            End If
            ' The second click appends "+hours" and writes the text into the grid cell. Focusing
            ' the box and then the grid raises rtb1's Leave event, which parses the box text, for
            ' example "9.5p+8".
            ScheduleState.ShiftTable(1, ScheduleState.CurrentCell) = ScheduleState.ShiftTable(1, ScheduleState.CurrentCell) & "+" & (clockHour + clockMinutes).ToString
            rtb1.Text = rtb1.Text & "+" & (clockHour + clockMinutes).ToString
            selectingStart = True
            mfgEmpSched.set_TextMatrix(ScheduleState.CurrentRow, ScheduleState.CurrentCol, rtb1.Text)
            rtb1.Focus()
            mfgEmpSched.Focus()
        End If
    End Sub

    Private Sub ClockPictureBox_VisibleChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ClockPictureBox.VisibleChanged
        ' Showing the clock places it so its hole lines up with rtb1. The label goes just above
        ' the box, the cursor moves to the clock's top-left corner, and the box is made visible.
        ' Label hovering skips all of this.
        If labelHover = False Then
            If ClockPictureBox.Visible Then
                ClockPictureBox.Location = New Point((rtb1.Location.X - 20), (rtb1.Location.Y - 50))
                Label1.Location = New Point(ClockPictureBox.Location.X + ((ClockPictureBox.Width) / 2) - 22, rtb1.Location.Y - 16)
                screenPoint = Me.PointToScreen(ClockPictureBox.Location)
                System.Windows.Forms.Cursor.Position = New Point((screenPoint.X + 4), (screenPoint.Y + 4))
                Label1.BringToFront()
                Label1.Visible = True
                If rtb1.Visible = False Then
                    rtb1.Visible = True
                End If
            Else
                Label1.Visible = False
            End If
        End If
    End Sub

#End Region

    Private Sub frmScheduler_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ' After load, any resize hides the box and, in clock mode, the clock, since their
        ' positions no longer match the cells.
        If controlsReady = True Then
            rtb1.Visible = False
            If ScheduleState.ClockMode = True Then
                ClockPictureBox.Visible = False
            End If
        End If
    End Sub

    Private Sub mfgEmpSched_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As AxMSFlexGridLib.DMSFlexGridEvents_MouseDownEvent) Handles mfgEmpSched.MouseDownEvent
        ' The clicked cell is kept for MouseUp and becomes the current row and column.
        mouseRow = mfgEmpSched.Row
        mouseCol = mfgEmpSched.Col
        ScheduleState.CurrentRow = mfgEmpSched.Row
        ScheduleState.CurrentCol = mfgEmpSched.Col

        If rtb1.Visible = False Then
            'Initiates the clock
            If ScheduleState.ClockMode = True Then

                ' In clock mode only the clock is shown. Its VisibleChanged handler then places it
                ' by rtb1's position and shows rtb1. Hidden rows and the total column are skipped.
                If mfgEmpSched.get_RowIsVisible(ScheduleState.CurrentRow) = True And ScheduleState.CurrentCol < 9 Then
                    ClockPictureBox.Visible = True
                End If

            Else
                'Extract the top of the item clicked
                ScheduleState.CellLocation = New Point((mfgEmpSched.CellLeft / 15), (mfgEmpSched.CellTop / 15))

                'Place textbox into a location that's based upon the cell's top and left
                rtb1.Location = New Point(ScheduleState.CellLocation.X + mfgEmpSched.Location.X, ScheduleState.CellLocation.Y + mfgEmpSched.Location.Y)

                'If cell is visible and not the far right column, then show the text box on the screen
                If mfgEmpSched.get_RowIsVisible(ScheduleState.CurrentRow) = True And ScheduleState.CurrentCol < 9 Then
                    ' Outside clock mode the box is moved over the clicked cell (grid units
                    ' divided by 15) and shown, except in hidden rows or the total column.
                    rtb1.Visible = True
                End If
            End If
        End If

    End Sub

    Private Sub mfgEmpSched_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As AxMSFlexGridLib.DMSFlexGridEvents_MouseUpEvent) Handles mfgEmpSched.MouseUpEvent
        ' Reselecting the pressed cell undoes any selection made by dragging.
        mfgEmpSched.Row = mouseRow
        mfgEmpSched.Col = mouseCol
    End Sub

    Private Sub mfgEmpSched_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSFlexGridLib.DMSFlexGridEvents_KeyDownEvent) Handles mfgEmpSched.KeyDownEvent
        ' A key press scrolls the current row into view, then shows the box over the cell, and the
        ' clock too in clock mode.
        If Not mfgEmpSched.get_RowIsVisible(ScheduleState.CurrentRow) Then
            mfgEmpSched.TopRow = ScheduleState.CurrentRow
        End If

        If rtb1.Visible = False Then
            ScheduleState.CellLocation = New Point((mfgEmpSched.CellLeft / 15), (mfgEmpSched.CellTop / 15))
            rtb1.Location = New Point(ScheduleState.CellLocation.X + mfgEmpSched.Location.X, ScheduleState.CellLocation.Y + mfgEmpSched.Location.Y)
            rtb1.Visible = True
        End If

        If ScheduleState.ClockMode = True Then
            ClockPictureBox.Visible = True
        End If
    End Sub

    Private Sub frmScheduler_Closing(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' The save prompt only appears when there are unsaved changes and at least one employee
        ' row. Cancel keeps the form open.
        If ScheduleState.GridChanged And mfgEmpSched.Rows > 2 Then
            Select Case MsgBox("Do you want to save changes to the Schedule?", MsgBoxStyle.YesNoCancel)
                Case MsgBoxResult.Cancel
                    eventArgs.Cancel = True
                    ScheduleState.CanClose = False
                    Exit Sub
                Case MsgBoxResult.Yes
                    ' Saving reads the week from the first date header and passes the grid's row
                    ' count.
                    ScheduleUtils.FillScheduleGrid(CDate(mfgEmpSched.get_TextArray(12)), mfgEmpSched.Rows)
                    ScheduleState.CanClose = True
                    ScheduleState.SchedulesChanged = True
                Case Else
                    ScheduleState.CanClose = True
            End Select
        End If

        ' Only toolbar button 0 stays enabled once the schedule closes. Buttons 1 to 8 and menu
        ' items 2 to 4 are turned off.
        ScheduleState.ToolBarButtons(0).Enabled = True

        For loopIndex = 1 To 8
            ScheduleState.ToolBarButtons(loopIndex).Enabled = False
        Next

        For loopIndex = 2 To 4
            ScheduleState.MenuItems(0).MenuItems(loopIndex).Enabled = False
        Next

        'Variable storage for window state and size
        If Me.WindowState = FormWindowState.Maximized Then
            ' A maximized window stores a height of 0 rather than its size and location.
            ScheduleState.ScheduleWindowSize.Height = 0
        Else
            ScheduleState.ScheduleWindowSize = Me.Size
            ScheduleState.ScheduleWindowLocation = Me.Location
        End If

        'Disable Child window menu
        ScheduleState.MenuItems(4).MenuItems(0).Enabled = False
        ' Menu items that need an open schedule are disabled, and menu item 0 of the first menu is
        ' enabled again.
        ScheduleState.MenuItems(4).MenuItems(1).Enabled = False
        ScheduleState.MenuItems(3).MenuItems(1).Enabled = False
        ScheduleState.MenuItems(3).MenuItems(2).Enabled = False
        ScheduleState.MenuItems(3).MenuItems(3).Enabled = False

        ScheduleState.MenuItems(0).MenuItems(0).Enabled = True

        ScheduleState.MenuItems(1).Enabled = False

        'Zero out schedule arrays
        ReDim ScheduleState.HourGrid(10, 60)

        ' The shared arrays are reset to 60 rows and the form references are cleared, so the next
        ' schedule starts empty.
        ReDim ScheduleState.RowEmployeeIds(60)
        ScheduleState.ScheduleWindow = Nothing
        ScheduleState.BudgetValueLabel = Nothing
    End Sub

    Private Sub mfgEmpSched_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mfgEmpSched.LeaveCell
        'Keep the unmodified cell text
        cellText = mfgEmpSched.Clip
    End Sub

    Private Sub mfgEmpSched_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mfgEmpSched.EnterCell
        ScheduleState.CurrentRow = mfgEmpSched.Row
        ScheduleState.CurrentCol = mfgEmpSched.Col

        If ScheduleState.CurrentRow + ScheduleState.CurrentCol = 0 Then
            mfgEmpSched.Row = 2
            mfgEmpSched.Col = 2
        End If

        ' CurrentCell addresses ShiftTable and CountTable as ten slots per grid row. Example: row 3,
        ' column 4 gives 24.
        ScheduleState.CurrentCell = (10 * (ScheduleState.CurrentRow - 1)) + ScheduleState.CurrentCol
        ' The backup text is cleared per cell. The box is moved and sized in form pixels, and the
        ' total column is made read-only.
        backupText = ""

        ScheduleState.CellLocation = New System.Drawing.Point(mfgEmpSched.CellLeft / 15, mfgEmpSched.CellTop / 15)

        'Reposition rtb1 to cell
        rtb1.Location = New Point(ScheduleState.CellLocation.X + mfgEmpSched.Location.X, ScheduleState.CellLocation.Y + mfgEmpSched.Location.Y)

        'let's set the size of the rtb1
        rtb1.Size = New System.Drawing.Size(mfgEmpSched.CellWidth / 15, ScheduleState.CellSize.Height)

        ' Column 9 and beyond are read-only.
        If ScheduleState.CurrentCol > 8 Then
            rtb1.ReadOnly = True
        Else
            rtb1.ReadOnly = False
        End If

        ' The box first shows the display text. rtb1_Enter replaces it with the stored
        ' "start+hours" form once the box has focus. EnteredText keeps the display text for the
        ' change check in rtb1_Leave.
        rtb1.Text = mfgEmpSched.Clip
        ScheduleState.EnteredText = rtb1.Text
        selectingStart = True

        ShiftValue.Text = ScheduleState.ShiftTable(0, ScheduleState.CurrentCell)
        If ShiftValue.Text = "Day Off" Then
            rtb1.BackColor = Color.Red
        Else
            rtb1.BackColor = Color.LightGray
        End If
    End Sub

    Protected Overrides Sub OnMouseWheel(ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Wheel movement is turned into Up or Down key presses, so the grid selection moves one
        ' row. MyBase.OnMouseWheel is not called, so the form raises no MouseWheel event.
        If e.Delta > 0 Then
            System.Windows.Forms.SendKeys.Send("{UP}")
        Else
            System.Windows.Forms.SendKeys.Send("{DOWN}")
        End If
    End Sub

    ''' <summary>
    ''' Settles totals after a day cell changes. Callers have already moved the row total and the
    ''' base pay by the hour difference. This method stores the new day value, moves WeekHours by
    ''' the same difference and recomputes row pay. Overtime is reconciled against the hours kept in
    ''' column 10: only the change in overtime pay is added to or taken from the total.
    ''' </summary>
    Private Sub total_pay(ByVal newHours As Single)
        Dim overtime As Single

        'Adjust the total hours from the existing value to the new one
        ScheduleState.WeekHours += newHours - ScheduleState.HourGrid(ScheduleState.CurrentCol - 1, ScheduleState.CurrentRow)

        ' This must run after the WeekHours line, which needs the cell's old hours.
        ScheduleState.HourGrid(ScheduleState.CurrentCol - 1, ScheduleState.CurrentRow) = newHours
        mfgEmpSched.set_TextMatrix(ScheduleState.CurrentRow, 9, ScheduleState.HourGrid(0, ScheduleState.CurrentRow).ToString)
        ScheduleState.HourGrid(9, ScheduleState.CurrentRow) = ScheduleState.HourGrid(0, ScheduleState.CurrentRow) * ScheduleState.HourGrid(8, ScheduleState.CurrentRow)

        ' Example: a row goes from 40 to 44 hours at rate 10 with no earlier overtime, so 4 × 10 ×
        ' 0.5 = 20 is added and column 10 becomes 4.
        If ScheduleState.HourGrid(0, ScheduleState.CurrentRow) > 40 Then
            overtime = ((ScheduleState.HourGrid(0, ScheduleState.CurrentRow) - 40 - ScheduleState.HourGrid(10, ScheduleState.CurrentRow)) * ScheduleState.HourGrid(8, ScheduleState.CurrentRow)) * 0.5F
            ScheduleState.HourGrid(10, ScheduleState.CurrentRow) = ScheduleState.HourGrid(0, ScheduleState.CurrentRow) - 40
            ScheduleState.HourGrid(9, ScheduleState.CurrentRow) = ScheduleState.HourGrid(9, ScheduleState.CurrentRow) + (ScheduleState.HourGrid(10, ScheduleState.CurrentRow) * ScheduleState.HourGrid(8, ScheduleState.CurrentRow)) * 0.5F
            ScheduleState.HourGrid(0, 0) = ScheduleState.HourGrid(0, 0) + overtime
        ElseIf ScheduleState.HourGrid(10, ScheduleState.CurrentRow) > 0 Then
            ' Back under 40 hours, the overtime pay recorded earlier is taken off and column 10 is
            ' cleared.
            overtime = (ScheduleState.HourGrid(10, ScheduleState.CurrentRow) * ScheduleState.HourGrid(8, ScheduleState.CurrentRow)) * 0.5F
            ScheduleState.HourGrid(0, 0) = ScheduleState.HourGrid(0, 0) - overtime
            ScheduleState.HourGrid(10, ScheduleState.CurrentRow) = 0
        End If

        PayValue.Text = Format(ScheduleState.HourGrid(0, 0), "$#,###.00")

        mfgEmpSched.set_TextArray(19, ScheduleState.WeekHours.ToString)

    End Sub

    Private Sub rtb1_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles rtb1.Move
        ' While the clock is shown (Label1 visible), the clock, the label and the cursor follow
        ' the box whenever it moves.
        If Label1.Visible = True And ScheduleState.CurrentCol <> 9 Then
            ClockPictureBox.Location = New Point((rtb1.Location.X - 20), (rtb1.Location.Y - 50))
            Label1.Location = New Point(ClockPictureBox.Location.X + ((ClockPictureBox.Width) / 2) - 22, ClockPictureBox.Location.Y + 34)
            Label1.BringToFront()
            screenPoint = Me.PointToScreen(rtb1.Location)
            System.Windows.Forms.Cursor.Position = New Point((screenPoint.X + 4), (screenPoint.Y + 4))
        End If

    End Sub

End Class
