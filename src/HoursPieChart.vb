' Builds a pie chart of hours per day for one week from the shared schedule tables, drawn on
' screen in colour and printed with hatch patterns. Load sets up the arrays and fonts, then calls
' LoadArrays, which fills dayHours, sweepAngles and percentText. OnPaint, the print page handler
' and SortHours all read those same arrays. Slices are laid one after another from startAngle, and
' legend rows move down through lineTop; screen and print drawing share both fields. The context
' menu is rebuilt on each popup and is offered only when there are hours.
Option Strict On

Public Class HoursPieChart

    Private dayIndex As Short
    Private rowIndex As Short
    Private lastRow As Short
    Private dayHours() As Single
    Private sweepAngles() As Single
    Private regularHours As Single
    Private partValue As Single
    Private lineText As String
    Private percentText() As String
    Private dayNames() As String
    Private nextDayName As String
    Private textFont As Font
    Private headerFont As Font
    Private boxSize As Integer
    Private textBrush As Brush
    Private lineTop As Single
    Private totalHours As Single
    Private colorIndex As Short
    Private sliceColor As Color
    Private sliceBrush As SolidBrush
    Private sliceColors() As Integer
    Private pieBounds As Rectangle
    Private startAngle As Single
    Private textSize As SizeF

    Private Sub HoursPieChart_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'make the arrays, fonts and colours, then count the hours
        '--------------------------------------------------------
        dayHours = New Single(7) {}
        dayNames = New String(6) {}
        sweepAngles = New Single(6) {}
        percentText = New String(6) {}
        textFont = New Font("Arial", 10)
        headerFont = New Font("Arial", 10, FontStyle.Bold)
        ' Each legend colour box is a square one text line high.
        boxSize = textFont.Height
        textBrush = Brushes.Black
        ' Colours are picked by position, not by day, so after SortHours the day with the most
        ' hours takes the first colour.
        sliceColors = New Integer() {KnownColor.RoyalBlue, KnownColor.Orange, KnownColor.ForestGreen, KnownColor.Crimson, KnownColor.Gold, KnownColor.MediumPurple, KnownColor.Turquoise}
        sliceBrush = New SolidBrush(Color.Black)
        ' The pie sits at the left of the form, clear of the legend, which starts at x 240.
        pieBounds = New Rectangle(10, 10, 200, 200)
        LoadArrays()
    End Sub

    Private Sub ChartMenu_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChartMenu.Popup
        'build context menu
        '-----------------
        ' Popup fires on every right-click, so the items are cleared first; with no hours there is
        ' nothing to print or sort.
        ChartMenu.MenuItems.Clear()
        If totalHours = 0 Then Exit Sub
        ChartMenu.MenuItems.Add("Print HatchStyle", AddressOf Me.PrintHatchStyle)
        ChartMenu.MenuItems.Add("Sort by Hours", AddressOf Me.SortHours)

    End Sub

    Private Sub LoadArrays()
        'send data to arrays for drawing
        '-------------------------------
        lastRow = CShort(ScheduleState.CountTable.GetUpperBound(0))
        'loop through 7 days
        '-------------------
        dayIndex = 0
        Do
            'get name and number of SDWs
            '---------------------------
            dayNames(dayIndex) = ScheduleState.ScheduleGrid.get_TextArray(dayIndex + 2) & " (" & _
                ScheduleState.ScheduleGrid.get_TextArray(dayIndex + 12) & ")"
            rowIndex = CShort(12 + dayIndex)
            'loop through rows of the day
            '----------------------------
            Do
                ' Only rows with a nonzero column 2 add hours. Counts are in quarter-hour units,
                ' so dividing by 4 gives hours and 96 stands for 24 hours.
                If ScheduleState.CountTable(rowIndex, 2) <> 0 Then
                    'see if ot hours go into 2 categories
                    '-------------------------------------
                    If ScheduleState.CountTable(rowIndex, 1) + ScheduleState.CountTable(rowIndex, 2) + _
                            ScheduleState.CountTable(rowIndex, 4) > 96 Then
                        'if 1st ot rate  or no ot, add 1st ot to 1st column
                        '--------------------------------------------------
                        If ScheduleState.CountTable(rowIndex, 4) = 0 Or _
                            (Not ScheduleState.CountTable(rowIndex, 4) = 0) And _
                            ScheduleState.CountTable(rowIndex, 3) < ScheduleState.CountTable(rowIndex, 1) Then
                            ' And binds tighter than Or, so this branch runs when column 4 is
                            ' zero, or when column 3 is below column 1. The part up to 96 stays on
                            ' this day and the rest goes to the next index. Example: column 1 =
                            ' 88, column 2 = 16 and column 4 = 0 give (96 - 88) / 4 = 2 hours here
                            ' and 16 / 4 - 2 = 2 hours on the next day.
                            regularHours = (96 - ScheduleState.CountTable(rowIndex, 1)) / 4.0F
                            dayHours(dayIndex) = dayHours(dayIndex) + regularHours
                            ' For the last day, index 6, the overflow lands in dayHours(7), which
                            ' is kept out of the weekly total.
                            dayHours(dayIndex + 1) = dayHours(dayIndex + 1) + _
                                (ScheduleState.CountTable(rowIndex, 2) / 4.0F - regularHours)
                        Else
                            'add regular hours
                            '------------------
                            regularHours = (ScheduleState.CountTable(rowIndex, 3) - ScheduleState.CountTable(rowIndex, 1)) / 4.0F
                            'add 2nd ot
                            '----------
                            partValue = (96 - ScheduleState.CountTable(rowIndex, 3) - ScheduleState.CountTable(rowIndex, 4)) / 4.0F
                            ' This day keeps the span from column 1 to column 3, plus whatever of
                            ' 96 remains after columns 3 and 4; a negative remainder adds nothing.
                            ' Example: column 1 = 60, column 3 = 80 and column 4 = 20 give 5 hours
                            ' here, the remainder -1 is dropped, and column 2 / 4 - 5 goes to the
                            ' next day.
                            If partValue > 0 Then
                                'if 2 ot rates, add that value
                                '-----------------------------
                                regularHours = regularHours + partValue
                            Else
                                partValue = 0
                            End If
                            dayHours(dayIndex) = dayHours(dayIndex) + regularHours
                            dayHours(dayIndex + 1) = dayHours(dayIndex + 1) + (ScheduleState.CountTable(rowIndex, 2) / 4.0F - regularHours)
                        End If
                    Else
                        'if ot less than 24 (total), record worked
                        '-----------------------------------------
                        dayHours(dayIndex) = dayHours(dayIndex) + (ScheduleState.CountTable(rowIndex, 2) / 4.0F)
                    End If
                End If
                rowIndex = CShort(rowIndex + 10)
            Loop Until rowIndex > lastRow
            dayIndex = CShort(dayIndex + 1)
        Loop Until dayIndex > 6

        ' Overflow only comes from the last day, so its label is the first day's grid text, shown
        ' in the total line.
        If dayHours(7) > 0 Then
            'record name of next day
            '-----------------------
            nextDayName = ScheduleState.ScheduleGrid.get_TextArray(2)
        Else
            nextDayName = ""
        End If

        'add up the hours of the week
        '----------------------------
        totalHours = 0
        ' The total covers indexes 0 to 6 only; the next-week hours in index 7 are shown
        ' separately and get no share of the pie.
        dayIndex = 0
        Do
            totalHours = totalHours + dayHours(dayIndex)
            dayIndex = CShort(dayIndex + 1)
        Loop Until dayIndex > 6

        'make sure worked hours exist
        '----------------------------
        If totalHours = 0 Then
            'disable menu print option
            '-------------------------
            ChartMenu.MenuItems.Clear()
            ' Leaving here leaves sweepAngles and percentText unset. OnPaint and the popup both
            ' test totalHours first, so neither uses them.
            Exit Sub
        End If
        'convert to percents
        '-------------------
        dayIndex = 0
        Do
            'get data in percent & degree
            '----------------------------
            partValue = (dayHours(dayIndex) / totalHours)
            ' Example: 8 of 40 hours gives 0.2, a 72 degree slice and the text 20.0%. The seven
            ' angles add up to 360.
            sweepAngles(dayIndex) = 360 * partValue
            percentText(dayIndex) = Format(partValue, "0.0%")
            dayIndex = CShort(dayIndex + 1)
        Loop Until dayIndex > 6
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' GDI+ measures angles clockwise from three o'clock, so -90 starts the first slice at
        ' twelve o'clock.
        startAngle = -90
        lineTop = 20
        If totalHours = 0 Then
            e.Graphics.DrawString("No Data", textFont, Brushes.Black, 10, 10)
            Exit Sub
        End If

        'write labels
        '------------
        e.Graphics.DrawString("Day of Week", headerFont, textBrush, 260, lineTop)
        e.Graphics.DrawString("Hours", headerFont, textBrush, 427, lineTop)
        lineTop = lineTop + textFont.Height + 2
        e.Graphics.SmoothingMode = _
            System.Drawing.Drawing2D.SmoothingMode.AntiAlias
        'loop through colors
        '-------------------
        colorIndex = 0
        Do
            ' A day with no hours gets neither a legend row nor a slice, so rows stay packed and
            ' slices stay adjacent.
            If dayHours(colorIndex) > 0 Then
                'record color ready for filling rectangle
                '----------------------------------------
                sliceColor = Color.FromKnownColor(CType(sliceColors(colorIndex), KnownColor))
                ' One brush serves every day by changing its Color, so a day's legend box and its
                ' slice share one colour.
                sliceBrush.Color = sliceColor
                'write label colors
                '------------------
                e.Graphics.FillRectangle(sliceBrush, 240, lineTop, boxSize, boxSize)
                'draw hours
                '----------
                lineText = CStr(Format(dayHours(colorIndex), "#,##0.00"))
                'get size of string
                '------------------
                textSize = e.Graphics.MeasureString(lineText, textFont)
                e.Graphics.DrawString(dayNames(colorIndex), textFont, textBrush, 260, lineTop)
                ' Hours are right-aligned to x 480 by subtracting their measured width.
                e.Graphics.DrawString(lineText, textFont, textBrush, _
                        480 - textSize.Width, lineTop)
                'draw percent
                '------------
                textSize = e.Graphics.MeasureString(percentText(colorIndex), textFont)
                ' Percents are right-aligned the same way, to x 550.
                e.Graphics.DrawString(percentText(colorIndex), textFont, textBrush, _
                    550 - textSize.Width, lineTop)
                'draw pie chart
                '--------------
                e.Graphics.FillPie(sliceBrush, pieBounds, startAngle, sweepAngles(colorIndex))
                ' Each slice starts where the last one ended; after a full sweep startAngle ends
                ' at 270, the same point as -90.
                startAngle = startAngle + sweepAngles(colorIndex)
                lineTop = lineTop + textFont.Height + 5
            End If
            colorIndex = CShort(colorIndex + 1)
        Loop Until colorIndex > 6
        'draw total at bottom
        '--------------------
        lineText = "Total hours: " & _
            Format(totalHours, "#,##0.00")
        'check if next day hours exist
        '-----------------------------
        If dayHours(7) > 0 Then
            ' Next-week hours use plain ToString, not the two-decimal format of the total.
            lineText = lineText & " plus " & dayHours(7).ToString & _
                " hours next " & nextDayName
        End If
        e.Graphics.DrawString(lineText, textFont, textBrush, 240, lineTop)
    End Sub

    ''' <summary>
    ''' The graph menu entry is enabled again only while the schedule window still exists.
    ''' </summary>
    Private Sub HoursPieChart_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'enable menu option to show graph
        '--------------------------------
        If CBool(Not ScheduleState.ScheduleWindow Is Nothing) Then _
                ScheduleState.MenuItems(3).MenuItems.Item(3).Enabled = True
    End Sub

    Private Sub PrintHatchStyle(ByVal sender As Object, _
            ByVal e As System.EventArgs)
        Dim pd As New System.Drawing.Printing.PrintDocument
        AddHandler pd.PrintPage, AddressOf Me.HoursPieChart_PrintPage

        pd.DocumentName = "Belsarel Hours/Day"
        ' Printing runs only when at least one printer is installed; otherwise a message box
        ' explains why.
        If System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count > 0 Then
            pd.Print()
            Exit Sub
        End If
        MsgBox("Belsarel cannot print due to a problem with the current printer setup")
    End Sub

    Private Sub HoursPieChart_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim printGraphics As Graphics = e.Graphics
        Dim hatchFill As System.Drawing.Drawing2D.HatchBrush
        Dim hatchNumbers() As Integer = {2, 3, 8, 32, 36, 40, 43}
        Dim hatchStyles(6) As System.Drawing.Drawing2D.HatchStyle
        Dim pieArea As Rectangle

        'write title of the schedule
        '---------------------------
        lineTop = e.PageBounds.Top + 100
        ' The schedule window title is centred by taking its measured width from the page width
        ' and halving the result.
        textSize = printGraphics.MeasureString(ScheduleState.ScheduleWindow.Text, textFont)
        printGraphics.DrawString(ScheduleState.ScheduleWindow.Text, textFont, textBrush, _
            (e.PageBounds.Width - textSize.Width) / 2, lineTop)
        lineTop = lineTop + textFont.Height + 8

        'write labels
        '------------
        printGraphics.DrawString("Day of Week", headerFont, textBrush, 320, lineTop)
        printGraphics.DrawString("Hours", headerFont, textBrush, 507, lineTop)
        ' The pie top lines up with the header row, and the legend sits 80 points further right
        ' than on screen to leave room for the pie.
        pieArea = New Rectangle(100, CInt(lineTop), 200, 200)
        lineTop = lineTop + textFont.Height + 2

        'loop through hatch styles
        '-------------------------
        colorIndex = 0
        Do
            If dayHours(colorIndex) > 0 Then
                ' Each day position maps to its own hatch style, black on white, so the days stay
                ' apart without colour; black outlines frame each box and slice.
                hatchStyles(colorIndex) = CType(hatchNumbers(colorIndex), System.Drawing.Drawing2D.HatchStyle)
                hatchFill = New System.Drawing.Drawing2D.HatchBrush(hatchStyles(colorIndex), Color.Black, Color.White)
                'write label patterns
                '--------------------
                printGraphics.FillRectangle(hatchFill, 320, lineTop, boxSize, boxSize)
                printGraphics.DrawRectangle(Pens.Black, 320, lineTop, boxSize, boxSize)
                'draw hours
                '----------
                lineText = Format(dayHours(colorIndex), "#,##0.00")
                textSize = printGraphics.MeasureString(lineText, textFont)
                printGraphics.DrawString(dayNames(colorIndex), textFont, textBrush, 340, lineTop)
                printGraphics.DrawString(lineText, textFont, textBrush, 560 - textSize.Width, lineTop)
                'draw percent
                '------------
                textSize = printGraphics.MeasureString(percentText(colorIndex), textFont)
                printGraphics.DrawString(percentText(colorIndex), textFont, textBrush, 630 - textSize.Width, lineTop)
                'draw pie chart
                '--------------
                printGraphics.FillPie(hatchFill, pieArea, startAngle, sweepAngles(colorIndex))
                printGraphics.DrawPie(Pens.Black, pieArea, startAngle, sweepAngles(colorIndex))
                startAngle = startAngle + sweepAngles(colorIndex)
                lineTop = lineTop + textFont.Height + 5
            End If
            colorIndex = CShort(colorIndex + 1)
        Loop Until colorIndex > 6

        'draw total at bottom
        '--------------------
        lineText = "Total hours: " & Format(totalHours, "#,##0.00")
        ' Next-week hours are added to the total line the same way as on screen.
        If dayHours(7) > 0 Then
            lineText = lineText & " plus " & dayHours(7).ToString & _
                " hours next " & nextDayName
        End If
        printGraphics.DrawString(lineText, textFont, textBrush, 320, lineTop)
    End Sub

    Private Sub SortHours(ByVal sender As Object, ByVal e As System.EventArgs)
        'sort hours and redraw graph
        '---------------------------
        Array.Sort(dayHours, dayNames, 0, 7)
        ' dayNames has exactly seven entries, so reversing all of it matches reversing dayHours 0
        ' to 6 and puts the most hours first.
        Array.Reverse(dayNames)
        Array.Reverse(dayHours, 0, 7)
        'convert hours to percent
        '------------------------
        dayIndex = 0
        Do
            'get data in percent & degree
            '----------------------------
            partValue = (dayHours(dayIndex) / totalHours)
            sweepAngles(dayIndex) = 360 * partValue
            percentText(dayIndex) = Format(partValue, "0.0%")
            dayIndex = CShort(dayIndex + 1)
        Loop Until dayIndex > 6
        'disable sort option and call graph
        '----------------------------------
        ChartMenu.MenuItems.RemoveAt(1)
        Me.Invalidate()
    End Sub

End Class
