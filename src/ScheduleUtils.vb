' Keeps the scheduling data in the shared ScheduleState in step with files and the screen. A
' binary data file is searched for one record by id, and a comma-separated employee line is split
' into record fields that update the employee list. A week of the hours grid is merged into the
' per-day store DayHourCounts, hours and pay are totalled from HourGrid, and an employee's stored
' entries can be logged and cleared. The merge and the deletion both treat a zero date or zero id
' in DayHourCounts as a free slot, so other writers of that array must keep the same convention.
Imports System.IO

Module ScheduleUtils


#Region "globals"
    Private Const fileName As String = "MySchedule.dat"
#End Region


    ''' <summary>
    ''' Scans the file as a run of records, each an Int32 id followed by a length-prefixed string,
    ''' and returns the string of the first record whose id equals belsarelID. With no match, or
    ''' when a read fails before a match, the function returns Nothing.
    ''' </summary>
    Public Function ReadScheduleEntry(ByVal belsarelID As Long) As String


        Dim nextAptID As Integer
        Dim fsDatAppts As FileStream
        Dim dataFile As BinaryReader
        Dim counter As Short
        Dim appts(10) As Integer
        Dim apptTimes(10) As String


        ' The file is opened relative to the current directory and outside the Try, so a missing
        ' file raises to the caller instead of reaching the message box.
        fsDatAppts = New FileStream(fileName, FileMode.Open)
        dataFile = New BinaryReader(fsDatAppts)
        counter = 1


        Try
            ' The loop stops exactly at end of file; a truncated last record makes a read throw,
            ' which the Catch reports.
            Do Until fsDatAppts.Position = fsDatAppts.Length
                nextAptID = dataFile.ReadInt32()
                If nextAptID = belsarelID Then
                    appts(counter) = nextAptID
                    ReadScheduleEntry = dataFile.ReadString()
                    counter = counter + 1
                    Exit Do
                Else
                    ' Strings of non-matching records are still read so the stream stays aligned
                    ' on the next id.
                    dataFile.ReadString()
                End If
            Loop

        Catch Ex As Exception
            MsgBox(Ex.ToString)
        End Try
        dataFile.Close()

    End Function


    ''' <summary>
    ''' Splits the comma-separated record at SelectedRecord into the employee fields. The record
    ''' needs at least 18 fields, since index 17 is read. Fields 3 and 12 to 15 are not used.
    ''' </summary>
    Public Function ApplySelectedEntry()


        Dim selectedIndex As Short
        Dim eventSetter1 As System.Windows.Forms.ListBox

        ' The active control of the list window must be the employee ListBox at this point, or
        ' CType throws.
        eventSetter1 = CType(ScheduleState.EmployeeListWindow.ActiveControl, System.Windows.Forms.ListBox)
        selectedIndex = ScheduleState.SelectedRecord
        ScheduleState.EmployeesChanged = True
        ' A limit of -1 splits at every comma with no cap on the number of fields.
        ScheduleState.RecordFields = Split(ScheduleState.EmployeeLines(selectedIndex), ",", -1)
        ScheduleState.EmployeeRecords(selectedIndex).LastName = ScheduleState.RecordFields(0)
        ScheduleState.EmployeeRecords(selectedIndex).FirstName = ScheduleState.RecordFields(1)
        ScheduleState.EmployeeRecords(selectedIndex).MiddleInitial = ScheduleState.RecordFields(2)
        ScheduleState.EmployeeRecords(selectedIndex).Department = ScheduleState.RecordFields(4)
        ScheduleState.EmployeeRecords(selectedIndex).Pay = ScheduleState.RecordFields(5)
        ScheduleState.EmployeeRecords(selectedIndex).Availability = ScheduleState.RecordFields(6)
        ScheduleState.EmployeeRecords(selectedIndex).ZipCode = ScheduleState.RecordFields(7)
        ' ContactDetails gets three lines separated by vbCr: field 8, then fields 9 to 11 joined by
        ' spaces, then the optional field 16 in brackets followed by field 17.
        ScheduleState.EmployeeRecords(selectedIndex).ContactDetails = ScheduleState.RecordFields(8) & vbCr
        ScheduleState.EmployeeRecords(selectedIndex).ContactDetails = ScheduleState.EmployeeRecords(selectedIndex).ContactDetails & ScheduleState.RecordFields(9) & " "
        ScheduleState.EmployeeRecords(selectedIndex).ContactDetails = ScheduleState.EmployeeRecords(selectedIndex).ContactDetails & ScheduleState.RecordFields(10) & " "
        ScheduleState.EmployeeRecords(selectedIndex).ContactDetails = ScheduleState.EmployeeRecords(selectedIndex).ContactDetails & ScheduleState.RecordFields(11) & vbCr
        If ScheduleState.RecordFields(16) <> "" Then ScheduleState.EmployeeRecords(selectedIndex).ContactDetails = ScheduleState.EmployeeRecords(selectedIndex).ContactDetails & "(" & ScheduleState.RecordFields(16) & ") "
        ScheduleState.EmployeeRecords(selectedIndex).ContactDetails = ScheduleState.EmployeeRecords(selectedIndex).ContactDetails & ScheduleState.RecordFields(17)


        ' ListedName reads like "LastName, FirstName MiddleInitial" and is the text added to the list.
        ScheduleState.EmployeeRecords(selectedIndex).ListedName = ScheduleState.EmployeeRecords(selectedIndex).LastName & ", " & ScheduleState.EmployeeRecords(selectedIndex).FirstName & " " & ScheduleState.EmployeeRecords(selectedIndex).MiddleInitial

        ' Only Add mode inserts a list entry, and only when the first department filter equals the
        ' second or is "All"; other modes show the contact text instead.
        If ScheduleState.DetailsMode = "Add" Then
            If ScheduleState.DepartmentFilter(0) = ScheduleState.DepartmentFilter(1) Or ScheduleState.DepartmentFilter(0) = "All" Then
                eventSetter1.Items.Add(ScheduleState.EmployeeRecords(selectedIndex).ListedName)
            End If
        Else
            ' Moves focus backward in tab order from the list, wrapping if needed, so
            ' ActiveControl becomes the control before it; that control's Text takes the contact
            ' details and focus then returns to the list.
            ScheduleState.EmployeeListWindow.SelectNextControl(eventSetter1, False, False, True, True)
            ScheduleState.EmployeeListWindow.ActiveControl.Text = ScheduleState.EmployeeRecords(selectedIndex).ContactDetails

            eventSetter1.Select()

        End If


    End Function


    ''' <summary>
    ''' For seven days from aptStrtDate, merges the hours grid into DayHourCounts. For a slot m,
    ''' (m,0,0) holds the day's OLE date number, (m,j,0) an id from RowEmployeeIds, and (m,j,1..4)
    ''' its four counts.
    ''' </summary>
    Public Function FillScheduleGrid(ByVal aptStrtDate As Date, ByVal rowCounter As Integer)

        Dim bret As Boolean
        Dim dateMatch As Boolean
        Dim done As Boolean
        Dim dateNumber As Integer
        Dim I2 As Integer
        Dim SCN As Integer
        Dim sumRow, I3 As Integer
        ' A local cell index leaves ScheduleState.CurrentCell on the current cell.
        Dim cellIndex As Integer

        ' Converting the OLE date to Integer rounds, so a time of day past noon yields the next
        ' day's number.
        dateNumber = aptStrtDate.ToOADate

        I2 = 1
        dateMatch = False
        done = False
        bret = False
        ' Each pass handles one day: I2 is both the HourGrid column, 1 to 7, and the offset of
        ' dateNumber from the start date.
        Do
            ScheduleState.DaySlot = 1

            ' Walks the used day slots from 1 until the date is found or a zero date marks the end
            ' of the used slots.
            While bret = False And ScheduleState.DayHourCounts(ScheduleState.DaySlot, 0, 0) <> 0

                If dateNumber = ScheduleState.DayHourCounts(ScheduleState.DaySlot, 0, 0) Then
                    bret = True
                End If
                ScheduleState.DaySlot = ScheduleState.DaySlot + 1
            End While
            If bret = True Then
                ' The scan steps past the matching slot before the loop exits, so this steps back
                ' onto it.
                ScheduleState.DaySlot = ScheduleState.DaySlot - 1
                bret = False
                ' Each grid row from 2 up to rowCounter - 1 is matched through its RowEmployeeIds
                ' entry.
                For SCN = 2 To rowCounter - 1
                    ScheduleState.EmployeeSlot = 1

                    ' Searches the day's first EmployeeCount entries for this row's id; the
                    ' counter again ends one past a match, hence the decrement below.
                    While dateMatch = False And ScheduleState.EmployeeSlot <= ScheduleState.EmployeeCount

                        If ScheduleState.RowEmployeeIds(SCN) = ScheduleState.DayHourCounts(ScheduleState.DaySlot, ScheduleState.EmployeeSlot, 0) Then dateMatch = True

                        ScheduleState.EmployeeSlot = ScheduleState.EmployeeSlot + 1
                    End While

                    ' Each row owns a block of ten CountTable indices with the day in the low
                    ' digits: row 2 day 1 gives 12, row 2 day 7 gives 18, row 3 day 1 gives 22.
                    cellIndex = 10 * SCN + I2 - 9

                    If dateMatch = True Then
                        dateMatch = False
                        ScheduleState.EmployeeSlot = ScheduleState.EmployeeSlot - 1
                        sumRow = 0
                        For I3 = 1 To 4
                            ScheduleState.DayHourCounts(ScheduleState.DaySlot, ScheduleState.EmployeeSlot, I3) = ScheduleState.CountTable(cellIndex, I3)
                            sumRow = sumRow + ScheduleState.CountTable(cellIndex, I3)
                        Next
                        ' An entry whose four counts are all zero gets id 0, which frees its slot
                        ' for the free-slot search below.
                        If sumRow = 0 Then ScheduleState.DayHourCounts(ScheduleState.DaySlot, ScheduleState.EmployeeSlot, 0) = 0

                    ElseIf dateMatch = False And Not (ScheduleState.HourGrid(I2, SCN) = 0.0!) Then
                        ' A row not yet stored for this day but with hours in the grid goes into
                        ' the first entry whose id is zero.
                        ScheduleState.EmployeeSlot = 1
                        Do While ScheduleState.DayHourCounts(ScheduleState.DaySlot, ScheduleState.EmployeeSlot, 0) <> 0
                            ScheduleState.EmployeeSlot = ScheduleState.EmployeeSlot + 1
                        Loop
                        ScheduleState.DayHourCounts(ScheduleState.DaySlot, ScheduleState.EmployeeSlot, 0) = ScheduleState.RowEmployeeIds(SCN)
                        For I3 = 1 To 4
                            ScheduleState.DayHourCounts(ScheduleState.DaySlot, ScheduleState.EmployeeSlot, I3) = ScheduleState.CountTable(cellIndex, I3)
                        Next
                    End If

                Next
            Else
                ' Here DaySlot is the zero slot the scan stopped on, so the new day goes into
                ' the first free slot. Its entries fill from 1 upward.
                ScheduleState.DayHourCounts(ScheduleState.DaySlot, 0, 0) = dateNumber

                ScheduleState.EmployeeSlot = 1
                For SCN = 2 To rowCounter - 1
                    ' For a new day only rows with nonzero hours are stored, packed into
                    ' consecutive entries.
                    If ScheduleState.HourGrid(I2, SCN) <> 0.0! Then

                        ScheduleState.DayHourCounts(ScheduleState.DaySlot, ScheduleState.EmployeeSlot, 0) = ScheduleState.RowEmployeeIds(SCN)
                        cellIndex = 10 * SCN + I2 - 9
                        For I3 = 1 To 4

                            ScheduleState.DayHourCounts(ScheduleState.DaySlot, ScheduleState.EmployeeSlot, I3) = ScheduleState.CountTable(cellIndex, I3)
                        Next
                        ScheduleState.EmployeeSlot = ScheduleState.EmployeeSlot + 1
                    End If
                Next
            End If

            ' Day number and grid column advance together, covering seven consecutive days.
            dateNumber = dateNumber + 1
            I2 = I2 + 1

        Loop Until I2 > 7

    End Function

    ''' <summary>
    ''' Sums each row's seven day columns of HourGrid into column 0 and into WeekHours, then prices
    ''' the row: column 8 is the rate, column 9 the row cost, and HourGrid(0, 0) the running total
    ''' of all costs.
    ''' </summary>
    Public Function ComputeTotals()
        Dim HoursInADay As Single
        Dim lastRow As Short
        Dim I, I2 As Short
        lastRow = ScheduleState.ScheduleGrid.Rows - 1
        ScheduleState.WeekHours = 0
        ScheduleState.SalaryTotal = 0


        ' Cleared first because every priced row and the salary total are added into it.
        ScheduleState.HourGrid(0, 0) = 0.0!
        For I2 = 2 To (lastRow)
            HoursInADay = 0
            For I = 1 To 7

                HoursInADay = HoursInADay + ScheduleState.HourGrid(I, I2)

            Next

            ScheduleState.HourGrid(0, I2) = HoursInADay 'each rows is calculated

            ScheduleState.WeekHours = ScheduleState.WeekHours + HoursInADay
            ScheduleState.ScheduleGrid.set_TextMatrix(I2, 9, ScheduleState.HourGrid(0, I2).ToString()) 'total hours in row

            ' A zero rate adds the row's RowSalaries value to SalaryTotal, which joins the cost at
            ' the end.
            If ScheduleState.HourGrid(8, I2) = 0.0 Then
                ScheduleState.SalaryTotal = ScheduleState.SalaryTotal + ScheduleState.RowSalaries(I2)
            Else
                ScheduleState.HourGrid(9, I2) = ScheduleState.HourGrid(8, I2) * ScheduleState.HourGrid(0, I2)
                ScheduleState.HourGrid(0, 0) = ScheduleState.HourGrid(0, 0) + ScheduleState.HourGrid(9, I2)


                ' Straight pay already covers every hour, so each hour over 40 adds half the rate
                ' again: 45 hours at rate 10 gives 450 plus 5 * 10 * 0.5 = 25, for 475. Column 10
                ' keeps the hours over 40.
                If ScheduleState.HourGrid(0, I2) > 40 Then

                    Dim OvertimeMultiplier As Single
                    OvertimeMultiplier = (ScheduleState.HourGrid(0, I2) - 40) * ScheduleState.HourGrid(8, I2) * 0.5!
                    ScheduleState.HourGrid(10, I2) = ScheduleState.HourGrid(0, I2) - 40
                    ScheduleState.HourGrid(9, I2) = ScheduleState.HourGrid(9, I2) + OvertimeMultiplier
                    ScheduleState.HourGrid(0, 0) = ScheduleState.HourGrid(0, 0) + OvertimeMultiplier
                End If

            End If

        Next


        'other hours
        ScheduleState.HourGrid(0, 0) = ScheduleState.HourGrid(0, 0) + ScheduleState.SalaryTotal
        ' The custom format groups thousands and keeps two decimals, so 1234.5 shows as $1,234.50.
        ScheduleState.PayValueLabel.Text = Format(ScheduleState.HourGrid(0, 0), "$#,###.00")
        ' The week's hour total goes to cell 19 of the grid's flat text array.
        ScheduleState.ScheduleGrid.set_TextArray(19, ScheduleState.WeekHours.ToString())

    End Function
    ''' <summary>
    ''' Appends to the log every entry for employeeId on days whose day number exceeds
    ''' SelectedRow, then clears those entries. The log file is created if it is absent.
    ''' </summary>
    Public Function DeleteScheduleEntries(ByVal employeeId As Integer, ByVal name1 As String)

        Dim I As Short
        Dim I2, I3 As Short
        Dim plcrCycle As Short
        Dim plcrDay As Short
        Dim hldPlace(4) As Short
        Dim delEveSW As IO.StreamWriter
        Dim dT As String

        ' Each deletion is written after the earlier log text rather than replacing it.
        delEveSW = IO.File.AppendText("RbyteDelLog.txt")

        dT = Format(Date.Now, "Short Date")
        delEveSW.WriteLine(" ")
        delEveSW.WriteLine(name1 & " deleted on " & dT)
        delEveSW.WriteLine("Scheduled Times:")

        ' Bounds come from the array itself, so every day slot and every entry position in it is
        ' checked.
        plcrCycle = ScheduleState.DayHourCounts.GetUpperBound(0)
        plcrDay = ScheduleState.DayHourCounts.GetUpperBound(1)

        For I = 0 To plcrCycle
            If ScheduleState.DayHourCounts(I, 0, 0) > ScheduleState.SelectedRow Then
                For I2 = 0 To plcrDay
                    ' The entry search starts at index 0, the position that holds the day's date
                    ' number.
                    If ScheduleState.DayHourCounts(I, I2, 0) = employeeId Then
                        Dim svStr As String
                        svStr = (Format(Date.FromOADate(ScheduleState.DayHourCounts(I, 0, 0)), "Short Date")) & " "
                        ' Counts are copied to hldPlace before zeroing; the cleared entry then
                        ' reads as a free slot to FillScheduleGrid.
                        ScheduleState.DayHourCounts(I, I2, 0) = 0
                        For I3 = 1 To 4
                            hldPlace(I3) = ScheduleState.DayHourCounts(I, I2, I3)
                            ScheduleState.DayHourCounts(I, I2, I3) = 0
                        Next
                        ' Counts are in quarter hours and TimeSerial carries minutes into hours: a
                        ' start of 36 is 540 minutes, logged as 9:00A, with t giving the first
                        ' letter of AM or PM.
                        svStr = svStr & Format(TimeSerial(0, (hldPlace(1) * 15), 0), "h:mmt")
                        ' The end time is start plus count 2 plus count 4: 36 + 32 + 2 = 70
                        ' quarter hours, 1050 minutes, logged as 5:30P.
                        hldPlace(2) = hldPlace(2) + (hldPlace(1) + hldPlace(4))
                        svStr = svStr & "-" & Format(TimeSerial(0, (hldPlace(2) * 15), 0), "h:mmt")
                        ' Count 4 is the length of a break that starts at count 3; a start of 48
                        ' and length 2 log as (L12:00-12:30).
                        If hldPlace(4) <> 0 Then
                            svStr = svStr & "  (L" & Format(TimeSerial(0, (hldPlace(3) * 15), 0), "h:mm")
                            hldPlace(3) = hldPlace(3) + hldPlace(4)
                            svStr = svStr & "-" & Format(TimeSerial(0, (hldPlace(3) * 15), 0), "h:mm") & ")"
                        End If
                        delEveSW.WriteLine(svStr)
                    End If
                Next
            End If
        Next
        delEveSW.Flush()
        delEveSW.Close()
        ' The flag is set even when no entry matched.
        ScheduleState.SchedulesChanged = True
    End Function


End Module
