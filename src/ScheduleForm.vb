Public Class ScheduleForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Dim ThisCount, ThisDiff As Short
    Dim DayOffset As Short
    Dim DateArray(5) As Date
    Dim seOne As Date
    Dim frsDay As Microsoft.VisualBasic.FirstDayOfWeek


    Private Sub Form2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ScheduleState.FirstDayOfWeek = SettingValues(1)
        frsDay = SettingValues(1)
        Dim Ans As Long

        ' Slot 0 of DepartmentNames is not listed, because the designer already puts "All" at combo
        ' index 0.
        If DepartmentNames.GetUpperBound(0) > 0 Then
            For ThisCount = 1 To DepartmentNames.GetUpperBound(0)
                ComboBox1.Items.Add(DepartmentNames(ThisCount))
            Next ThisCount
        End If

        ' Moves to the next first day of the week and never stays on today. With Weekday 3 the
        ' step is 8 - 3 = 5 days; on the first day itself it is 7.
        ScheduleDate = DateAdd("d", 8 - Weekday(Now, ScheduleState.FirstDayOfWeek), Now)

        Ans = DateDiff(DateInterval.WeekOfYear, DateSerial(Year(Now), 1, 1), ScheduleDate, frsDay, FirstWeekOfYear.FirstFullWeek)


        For ThisDiff = 1 To 5
            ' Offsets run 21, 14, 7, 0 and -7, so later weeks are listed first and the last entry
            ' is the week before ScheduleDate.
            DayOffset = 28 - (7 * ThisDiff)

            DateArray(ThisDiff) = DateAdd("d", DayOffset, ScheduleDate)

            ' Week numbers count from 1 January of the week's own year, so a week in the next or
            ' the last year is numbered from that year.
            If DateArray(ThisDiff).Year = Now.Year Then
                seOne = DateSerial(Now.Year, 1, 1)
            Else
                seOne = DateSerial(DateArray(ThisDiff).Year, 1, 1)
            End If

            Ans = DateDiff(DateInterval.WeekOfYear, seOne, DateArray(ThisDiff), frsDay, FirstWeekOfYear.FirstFullWeek)
            ListBox1.Items.Add(CStr(Ans) & (ControlChars.Tab) & Format(DateArray(ThisDiff), "Long Date"))
        Next ThisDiff
        ' Preselects the second entry, 14 days after ScheduleDate.
        ListBox1.SelectedIndex = 1
        ComboBox1.SelectedIndex = 0
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        ScheduleChosen = True
        ScheduleTitle = CStr(ComboBox1.SelectedItem)
        DepartmentIndex = CShort(ComboBox1.SelectedIndex)
        Me.Close()
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' DateArray is filled from slot 1, so list index i maps to DateArray(i + 1).
        ScheduleDate = DateArray(ListBox1.SelectedIndex + 1)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ScheduleChosen = False
        Me.Close()
    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        ScheduleChosen = True
        ScheduleTitle = CStr(ComboBox1.SelectedItem)
        DepartmentIndex = CShort(ComboBox1.SelectedIndex)
        Me.Close()

    End Sub

End Class
