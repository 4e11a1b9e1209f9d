' Draws a horizontal bar chart of pay per employee from the shared schedule grids, with scrolling,
' sorting by pay or by name, and grayscale printing. Load copies names and amounts into two
' parallel arrays, trims them so employeeCount is their last index, and records maxPayroll for
' scaling. OnPaint draws from the scroll position startPoint to the end. Sorting reorders both
' arrays together, and the print option passes them to SchedulePrinter in their current order.
Option Strict On

Public Class PayrollBarChart

    Private payAmounts() As Single
    Private nameTitle() As String
    Private temp As String
    Private ctr, numberOfEmployees, maxBarLength As Integer
    Private maxPayroll As Single
    Private y, barGap As Integer
    Private x As Integer = 100
    Private topMargin As Integer = 10
    Private barLength, barHeight, maxHeight As Integer
    Private employeeCount, startPoint As Short
    Private drawFont As New Font("Arial", 8)
    Private textSize As New SizeF
    Private blackPen As New Pen(Color.Black, 2)
    Private sorted As Boolean = False
    Private sortText As String

    Private Sub PayrollBarChart_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'on form close, enable menu option to show graph
        '-----------------------------------------------
        ScheduleState.MenuItems(3).MenuItems.Item(2).Enabled = True

    End Sub

    Private Sub PayrollBarChart_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'load arrays with names and salaries
        '-----------------------------------
        numberOfEmployees = ScheduleState.ScheduleGrid.Rows
        ' ReDim gives Rows + 1 slots, room for every grid row; the arrays are trimmed after the
        ' loop.
        ReDim nameTitle(numberOfEmployees)
        ReDim payAmounts(numberOfEmployees)
        Me.Text = Me.Text & " " & ScheduleState.ScheduleWindow.Text.ToString()
        maxPayroll = 0
        barGap = 2
        barHeight = 15
        ' Bars scale to at most 400 pixels right of the axis at x = 100.
        maxBarLength = 500 - x
        startPoint = 0
        employeeCount = 0
        ' Reads grid rows 2 to Rows - 1. A zero in HourGrid column 8 takes the pay from
        ' RowSalaries; otherwise a nonzero HourGrid column 9 is used as the pay. A row with
        ' neither is left out.
        For ctr = 2 To numberOfEmployees - 1
            If ScheduleState.HourGrid(8, ctr) = 0 Then
                Me.payAmounts(employeeCount) = ScheduleState.RowSalaries(ctr)
                ' The label is column 0, a comma and the first character of column 1.
                Me.nameTitle(employeeCount) = ScheduleState.ScheduleGrid.get_TextMatrix(ctr, 0) & "," & Mid(ScheduleState.ScheduleGrid.get_TextMatrix(ctr, 1), 1, 1)
                If Me.payAmounts(employeeCount) > maxPayroll Then maxPayroll = Me.payAmounts(employeeCount)
                employeeCount = CShort(employeeCount + 1)
            ElseIf ScheduleState.HourGrid(9, ctr) <> 0 Then
                Me.payAmounts(employeeCount) = ScheduleState.HourGrid(9, ctr)
                Me.nameTitle(employeeCount) = ScheduleState.ScheduleGrid.get_TextMatrix(ctr, 0) & "," & Mid(ScheduleState.ScheduleGrid.get_TextMatrix(ctr, 1), 1, 1)
                If Me.payAmounts(employeeCount) > maxPayroll Then maxPayroll = Me.payAmounts(employeeCount)
                employeeCount = CShort(employeeCount + 1)
            End If
        Next ctr
        'record actual number of employees
        '---------------------------------
        employeeCount = CShort(employeeCount - 1)
        ReDim Preserve nameTitle(employeeCount)
        ReDim Preserve payAmounts(employeeCount)
        ' Width is 400 + 100 + 40 = 540.
        Me.Width = maxBarLength + x + 40
        ' Each bar takes 17 pixels, plus 66 for margins. Example: last index 9 gives 9 * 17 + 66 =
        ' 219.
        maxHeight = (employeeCount * (barHeight + barGap)) + 66
        ' Above index 15 the form stays 321 high and scrolls; smaller charts fit exactly and
        ' cannot shrink below that size.
        If employeeCount > 15 Then
            Me.Height = 321
        Else
            Me.Height = maxHeight
            Me.MinimumSize = New Size(Me.Width, Me.Height)
        End If
        ' The scroll maximum is the last index, so any bar can be scrolled to the top.
        vsb1.Maximum = employeeCount
    End Sub

    Private Sub ctmPrint_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctmPrint.Popup
        'set up context menu before showing it
        '-------------------------------------
        Dim isSorted As Boolean = True
        ' The item offers the order not in use: after a pay sort it offers name, otherwise pay.
        ' The menu is cleared first because Popup fires on every right-click.
        If sorted = isSorted Then
            sortText = "name"
        Else
            sortText = "pay"
        End If
        ctmPrint.MenuItems.Clear()
        ctmPrint.MenuItems.Add("Print grayscale", AddressOf Me.PrintGrayscale)
        ctmPrint.MenuItems.Add("Sort by " & sortText, AddressOf Me.SortData)
    End Sub

    Private Sub SortData(ByVal sender As Object, ByVal e As System.EventArgs)
        'sort data and draw sorted graph
        '-------------------------------

        If sorted = False Then
            ' Sorts by pay in ascending order, moving the names in step; reversing both puts the
            ' highest pay first.
            System.Array.Sort(payAmounts, nameTitle)
            System.Array.Reverse(payAmounts)
            System.Array.Reverse(nameTitle)
            sorted = True
        Else
            ' Sorting back uses names as keys, which gives alphabetical order, not the grid order
            ' from Load.
            System.Array.Sort(nameTitle, payAmounts)
            sorted = False
        End If
        Me.Refresh()
    End Sub

    Private Sub PrintGrayscale(ByVal sender As Object, ByVal e As System.EventArgs)
        'call the print class and send the objects to print
        '--------------------------------------------------
        SchedulePrinter.PrintBarChart(nameTitle, payAmounts, maxPayroll, Me.Text.ToString())

    End Sub

    Private Sub PayrollBarChart_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        'show scroll bar when resized
        '----------------------------
        If maxHeight > Me.Height Then
            vsb1.Visible = True
            vsb1.Value = 0
        Else
            vsb1.Visible = False
        End If
        Me.Invalidate()
    End Sub

    Private Sub vsb1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles vsb1.ValueChanged
        'change the position of the first bar to be visible
        '-------------------------------------------------
        startPoint = CShort(Me.vsb1.Value)
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim amountSize As SizeF
        ' A maxPayroll of zero means no positive pay was found, and this test also keeps zero out
        ' of the division below.
        If maxPayroll = 0 Then
            'if no data
            '----------
            e.Graphics.DrawString("NO DATA", drawFont, Brushes.Black, 2, 2)
        Else
            'draw bars and text data
            '-----------------------
            y = topMargin
            'give small label room
            '---------------------
            y = y + 4
            For ctr = startPoint To employeeCount
                'set length of bar
                '-----------------
                barLength = CInt(maxBarLength * Me.payAmounts(ctr) / maxPayroll)
                'draw filled bar
                '---------------
                e.Graphics.FillRectangle(Brushes.Blue, x, y, barLength, _
                    barHeight)
                'find size of string and draw it
                '-------------------------------
                textSize = e.Graphics.MeasureString(Me.nameTitle(ctr), drawFont)
                ' Names are right-aligned to end one pixel left of the axis.
                e.Graphics.DrawString(Me.nameTitle(ctr), drawFont, _
                    Brushes.Black, x - textSize.Width - 1, y)

                Me.temp = CStr(Format(Me.payAmounts(ctr), "$#,###.00"))
                amountSize = e.Graphics.MeasureString(Me.temp, drawFont)

                'see if string will fit on bar
                '-----------------------------
                If CInt(amountSize.Width) > barLength - 2 Then
                    ' An amount wider than the bar less 2 pixels is drawn in black just past the
                    ' bar's end; otherwise it is drawn in white inside the bar, 2 pixels from the
                    ' axis.
                    e.Graphics.DrawString(Me.temp, drawFont, Brushes.Black, _
                        x + barLength + 2, y)
                Else
                    e.Graphics.DrawString(Me.temp, drawFont, Brushes.White, _
                        x + 2, y)
                End If
                ' y ends below the last bar, so the axis drawn after the loop spans every bar and
                ' lies over their left ends.
                y = y + (barHeight + barGap)
            Next ctr

            'draw the axis after bars
            '------------------------
            e.Graphics.DrawLine(Me.blackPen, x, topMargin, x, y)
        End If
    End Sub

End Class
