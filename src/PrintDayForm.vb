''' <summary>
''' Lets the user pick a day in a calendar that runs from today to the end of the fourth following
''' week, then prints that day's staff list. bnPrint_Click stores the chosen day in pddt. If the
''' weekly grid has unsaved changes and the day falls in the shown week, it first asks whether to
''' save them. It then calls fpdd_ope, which finds the row of DayHourCounts for pddt and builds one
''' sorted "Last,F+start-end" string per scheduled employee for SchedulePrinter.PrintDailyList.
''' </summary>
Public Class PrintDayForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Chosen day as a whole OLE Automation date number, matched against field 0 of each
    ''' DayHourCounts row.
    ''' </summary>
    Dim pddt As Integer
    Dim ThisDiff As Double
    Dim FirDay As Short
    ''' <summary>
    ''' Holds the first and last selectable dates, which are also the only bolded dates.
    ''' </summary>
    Dim DArray(1) As Date
    Dim SCells As Short

    Private Sub fPDay_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Converts the VisualBasic first-day value to the MonthCalendar Day enum, which starts at
        ' Monday = 0. Monday 2 becomes 0, Saturday 7 becomes 5, Sunday 1 becomes 6 and the
        ' system setting 0 becomes Default, 7.
        If SettingValues(1) = 1 Then
            FirDay = 6
        ElseIf SettingValues(1) = 0 Then
            FirDay = 7
        Else
            FirDay = CShort(SettingValues(1)) - 2
        End If

        ' Weekday gives 1 to 7 counted from the set first day. On the first day of a week the
        ' range ends 34 days ahead, and on the last day 28 days ahead, so it always ends on the
        ' last day of the fourth following week.
        ThisDiff = (35 - Weekday(Now, CShort(SettingValues(1))))
        mc1.FirstDayOfWeek = CType(FirDay, Day)

        DArray(0) = Now.Date
        DArray(1) = DateAdd(DateInterval.Day, ThisDiff, DArray(0))
        mc1.MinDate = DArray(0)
        mc1.MaxDate = DArray(1)

        If mc1.MinDate.Month = mc1.MaxDate.Month Then
            mc1.CalendarDimensions = New Size(1, 1)
            Me.Width = 224
        End If

        mc1.BoldedDates = DArray

        ' Selects tomorrow, and SetDate collapses the selection to that single date.
        mc1.SelectionStart = DateAdd(DateInterval.Day, 1, Now)
        mc1.SetDate(mc1.SelectionRange.End)


    End Sub

    Private Sub bnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bnPrint.Click

        pddt = CInt(mc1.SelectionStart.ToOADate)

        ' The prompt appears only with unsaved grid changes, an open schedule window, and a day
        ' between the dates in grid text cells 12 and 18.
        If GridChanged = True Then

            If Not ScheduleState.ScheduleWindow Is Nothing Then

                Dim da1 As Integer = CInt(CDate(CStr(ScheduleGrid.get_TextArray(12))).ToOADate)
                Dim da2 As Integer = CInt(CDate(CStr(ScheduleGrid.get_TextArray(18))).ToOADate)
                If pddt >= da1 And pddt <= da2 Then
                    Dim MsgB3 As MsgBoxResult = MsgBox _
                           ("Do you want to save changes to the weekly schedule" + Chr(13) + _
                           "to show an updated daily schedule?", MsgBoxStyle.YesNoCancel, "Update Weekly Schedule")
                    ' Cancel stops the print, Yes clicks item 2 of the first menu before printing,
                    ' and No prints without saving.
                    If MsgB3 = MsgBoxResult.Cancel Then Exit Sub
                    If MsgB3 = MsgBoxResult.Yes Then
                        DirectCast(MenuItems(0), System.Windows.Forms.Menu).MenuItems(2).PerformClick()
                        SchedulesChanged = True
                    End If

                End If
            End If

        End If

        fpdd_ope()

    End Sub

    Private Sub fpdd_ope()
        Dim startRaw As Boolean = False
        Dim Ansb As Boolean = False
        Dim workstation As String
        Dim CountRaw, employeeSlot, pCount, cCount As Short
        Dim people As New ArrayList
        Dim strArrayY() As String

        ' The lookup loop below checks records 1 through the upper bound, so record 0 is never
        ' matched.
        SCells = CShort(EmployeeRecords.GetUpperBound(0) + 1)
        CountRaw = 1
        ' Scans rows 1 to 39 and stops after the first row whose date equals pddt.
        Do Until CountRaw = 40 Or startRaw
            Dim Splits, SplitsRes As Short
            If DayHourCounts(CountRaw, 0, 0) = pddt Then
                startRaw = True
                For employeeSlot = 1 To DayHourCounts.GetUpperBound(1)

                    ' Field 0 of an employee slot holds the employee key, and zero means nobody is
                    ' scheduled there.
                    If DayHourCounts(CountRaw, employeeSlot, 0) <> 0 Then
                        cCount = 1
                        Ansb = False
                        ' Stops at the first record whose EmployeeId equals the slot's key.
                        Do Until Ansb Or cCount = SCells
                            If DayHourCounts(CountRaw, employeeSlot, 0) = CDbl(EmployeeRecords(cCount).EmployeeId) Then
                                Ansb = True
                                workstation = EmployeeRecords(cCount).LastName & "," & Mid(EmployeeRecords(cCount).FirstName, 1, 1)

                                ' Times are stored in quarter hours, and TimeSerial carries
                                ' surplus minutes into hours: 34 gives 510 minutes, formatted
                                ' "8:30A".
                                SplitsRes = DayHourCounts(CountRaw, employeeSlot, 1) * 15
                                workstation = workstation & "+" & Format(TimeSerial(0, SplitsRes, 0), "h:mmt")
                                ' The end is the start plus fields 2 and 4. With start 34, field 2
                                ' at 32 and field 4 at 2, this gives 1020 minutes, shown as
                                ' "5:00P".
                                Splits = (DayHourCounts(CountRaw, employeeSlot, 2) + DayHourCounts(CountRaw, employeeSlot, 4)) * 15
                                SplitsRes = SplitsRes + Splits
                                workstation = workstation & "-" & Format(TimeSerial(0, SplitsRes, 0), "h:mmt")

                                If DayHourCounts(CountRaw, employeeSlot, 4) <> 0 Then
                                    Splits = DayHourCounts(CountRaw, employeeSlot, 3) * 15
                                    workstation = workstation & "+(L" & Format(TimeSerial(0, Splits, 0), "h:mm")
                                    Splits = Splits + (DayHourCounts(CountRaw, employeeSlot, 4) * 15)
                                    workstation = workstation & "-" & Format(TimeSerial(0, Splits, 0), "h:mm") & ")"
                                End If

                            End If
                            cCount += 1
                        Loop

                        ' workstation starts as Nothing, which VB compares as equal to "", so
                        ' nothing is added before a match.
                        If workstation <> "" Then people.Add(workstation)
                        ' Cleared so that a slot with no matching record adds nothing.
                        workstation = ""
                    End If
                Next employeeSlot
            End If
            CountRaw += 1
        Loop

        startRaw = False
        people.TrimToSize()
        pCount = CShort(people.Count)

        If pCount <> 0 Then
            ' This gives pCount+1 elements. The extra one stays Nothing, and Array.Sort puts it at
            ' index 0, so the names follow it in surname order.
            ReDim strArrayY(pCount)
            For employeeSlot = 0 To pCount - 1
                strArrayY(employeeSlot) = CType(people(employeeSlot), String)
            Next employeeSlot
            Array.Sort(strArrayY)

            SchedulePrinter.PrintDailyList(pddt, strArrayY)

        Else
            MsgBox(Format(mc1.SelectionStart, "D") & " contains no scheduled employees")
        End If

        people.Clear()
        ' Nothing in this form reads pddt again until bnPrint_Click sets it anew.
        pddt += 1
        people = Nothing
    End Sub

    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()

    End Sub
End Class
