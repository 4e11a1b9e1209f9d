Public Class BudgetPieForm

    Private rectProgress As Rectangle
    Private iSlice As Integer()
    Private font1 As Font
    Private dept() As String
    Private lof As Single
    Private ai As Single
    Private pie() As Single
    Private idx As Short
    Private sliceIdx As Short
    Private stAr As Single
    Private whichSlice As Short

    Private Sub fGraphs1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim by As Single

        ' pie and dept get one entry per DepartmentNames slot, so DepartmentBudgets must not hold
        ' more values than that or idx runs past the end.
        whichSlice = ScheduleState.DepartmentNames.GetUpperBound(0)
        ReDim pie(whichSlice)
        ReDim dept(whichSlice)
        ' One colour for each of the at most 9 departments, and the pie left of the legend.
        iSlice = New Integer() {0, KnownColor.RoyalBlue, KnownColor.Orange, KnownColor.ForestGreen, KnownColor.Crimson, KnownColor.Gold, KnownColor.MediumPurple, KnownColor.Turquoise, KnownColor.SaddleBrown, KnownColor.HotPink}
        rectProgress = New Rectangle(10, 10, 200, 200)

        For Each lof In ScheduleState.DepartmentBudgets
            ai = ai + lof
        Next

        'the array indexer:
        idx = 0

        'if there are no hours of cover, then eject:
        If ai = 0 Then Exit Sub

        'calculate the percentage of each department and convert that to degrees
        For Each lof In ScheduleState.DepartmentBudgets
            ' Each share becomes degrees of the circle, e.g. 30 of 120 hours gives 90 degrees and
            ' "25.0%", since the % format multiplies by 100.
            pie(idx) = (360.0! * lof) / ai
            by = lof / ai
            dept(idx) = Format(by, "0.0%")
            idx = idx + 1
        Next

    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim g As Graphics
        Dim r As Integer
        g = e.Graphics

        Dim font1 As New Font("Arial", 10)
        Dim myColor As System.Drawing.Color
        Dim myBrush As New SolidBrush(myColor)
        Dim ateIt As Integer = 240
        Dim h As Integer = 10
        r = font1.Height

        e.Graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias

        'each pie section
        stAr = -90.0!

        'if there is no cover what so ever, then eject:
        If ai = 0 Then
            g.DrawString("No Data", font1, Brushes.Black, 10, 10)
            Exit Sub
        End If

        ' Only entries 1 to whichSlice are drawn; entry 0 gets neither a slice nor a legend row.
        For sliceIdx = 1 To whichSlice
            h = h + (font1.Height + 7)

            myColor = System.Drawing.Color.FromKnownColor(iSlice(sliceIdx))
            myBrush.Color = myColor
            g.FillRectangle(myBrush, ateIt, h, r, r)
            g.DrawString(dept(sliceIdx), font1, Brushes.Black, ateIt + 100, h)
            g.DrawString(ScheduleState.DepartmentNames(sliceIdx), font1, Brushes.Black, ateIt + r, h)

            ' Angles run clockwise from the x axis, so starting at -90 puts the first slice at
            ' twelve o'clock and each slice starts where the last ended.
            g.FillPie(myBrush, rectProgress, stAr, pie(sliceIdx))
            stAr = stAr + pie(sliceIdx)

        Next

    End Sub

    Private Sub fGraphs1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ScheduleState.MenuItems(3).MenuItems(0).Enabled = True
    End Sub
End Class
