''' <summary>
''' Plots, as a red step line, how many schedule entries cover each quarter-hour slot of a 24-hour
''' chart for the grid column chosen in ScheduleState. On load and on Refresh, popgh tallies entries
''' from ScheduleState.CountTable into the shared farr counters, finds the peak, picks the vertical
''' scale and sizes the form. OnPaint then reads farr, uz, scalar, rghter and hour1 to draw axes,
''' labels and the line, so popgh must run before a paint can show data. Entries of the column to
''' the left that run past the last slot add their wrapped part at the start of this chart.
''' </summary>
Public Class CoverageGraphForm
    'passes an array of datat to plot.


    'different pens for the diff lines we plot
    Dim ff As Pen = Pens.Black
    Dim ff2 As Pen = Pens.LightGray
    Dim ff3 As Pen = Pens.Red
    ''' <summary>
    ''' One counter per quarter-hour slot: 96 slots at 5 px each span the 480 px plot, and slot 95
    ''' is compared with index 96 when the line is drawn.
    ''' </summary>
    Dim farr() As Short = New Short(96) {}
    Dim fon As Font = New Font("Arial", 8.0!)
    Dim awk As Brush = Brushes.Black
    Dim inct As String
    Dim stx As Integer
    ''' <summary>
    ''' Pixels per count on the y-axis, chosen in popgh from the peak.
    ''' </summary>
    Dim rghter As Integer

    ''' <summary>
    ''' Left and top margins in pixels; the x-axis runs from windowWidth to windowWidth + 480.
    ''' </summary>
    Dim windowWidth As Integer = 25
    Dim windowHeight As Integer = 10
    Dim bar, uubz, idx, ht As Short
    ''' <summary>
    ''' Highest value in farr, at least 1, set by popgh; it is the top of the y-axis.
    ''' </summary>
    Dim uz As Integer
    ''' <summary>
    ''' Y pixel of the x-axis, uz * rghter + windowHeight, so count 0 sits on it and count uz sits
    ''' at windowHeight.
    ''' </summary>
    Dim scalar As Integer
    ''' <summary>
    ''' Step between labelled y values (1, 2, 3 or 5), chosen together with rghter.
    ''' </summary>
    Dim hour1 As Short
    Dim ycoord As Short
    Dim xcoord As Short
    ''' <summary>
    ''' Only elements 1 and 2 are used: stj1 holds the first and last CountTable index of a column,
    ''' stj2 the first and last slot to increment.
    ''' </summary>
    Dim stj1(2), stj2(2) As Short
    Dim shtx As SizeF

    Dim g As Graphics

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub


    Private Sub f1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        'if dept 9 is selected, then do nothing

        'call for the hours
        If ScheduleState.CurrentCol = 9 Then
            'do nothing
        Else
            ' For any other column, popgh fills farr and the scale fields before the first paint.
            popgh()
        End If


        'end of fgraph2 for load statement
    End Sub


    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        'dim the list as to how many departments may be using the coverage at a particular
        'hour

        g = e.Graphics
        g.DrawLine(ff, windowWidth, windowHeight, windowWidth, scalar)
        g.DrawLine(ff, windowWidth, scalar, 480 + windowWidth, scalar)

        ' One gridline every hour1 counts at y = scalar - idx * rghter; e.g. uz 4 gives rghter 15,
        ' scalar 70 and lines at 55, 40, 25 and 10, the last on the top margin.
        For idx = 1 To uz Step hour1
            'get the first y coord
            ycoord = CShort(scalar - (idx * rghter))

            'print the hour
            g.DrawLine(ff, windowWidth - 5, ycoord, windowWidth, ycoord)

            g.DrawLine(ff, windowWidth + 480, ycoord, windowWidth + 485, ycoord)
            g.DrawLine(ff2, windowWidth, ycoord, windowWidth + 480, ycoord)
            shtx = g.MeasureString(CStr(idx), fon)
            ' Labels are centred on the line by half their measured height; the left one ends at
            ' its tick because its width is subtracted.
            g.DrawString(CStr(idx), fon, awk, windowWidth + 490, ycoord - CInt(shtx.Height / 2))
            g.DrawString(CStr(idx), fon, awk, windowWidth - 5 - CInt(shtx.Width), ycoord - CInt(shtx.Height / 2))

        Next idx

        'the time
        For idx = 2 To 24 Step 2
            ' Each hour is 20 px (four 5 px slots); idx 2 puts xcoord at 65, and the odd hour idx
            ' - 1 sits 20 px to its left.
            xcoord = windowWidth + (20 * idx)
            inct = Format(TimeSerial(idx, 0, 0), "ht")
            stx = CInt(g.MeasureString(inct, fon).Width / 2)

            g.DrawString(inct, fon, awk, CInt(xcoord - stx), scalar + 15)

            ' Odd hours are labelled one row higher (scalar + 5 against scalar + 15), each label
            ' centred by half its width.
            inct = Format(TimeSerial(idx - 1, 0, 0), "%h")
            stx = CInt(g.MeasureString(inct, fon).Width / 2)
            g.DrawString(inct, fon, awk, CInt(xcoord - stx - 20), scalar + 5)
            g.DrawLine(ff, xcoord, scalar, xcoord, scalar + 10)
            g.DrawLine(ff2, xcoord, scalar, xcoord, windowHeight)
            g.DrawLine(ff2, xcoord - 20, scalar, xcoord - 20, windowHeight)
            'draw the minor tic mark
            g.DrawLine(ff, xcoord - 20, scalar, xcoord - 20, scalar + 5)
        Next idx

        'fill in the bar graphs
        g.DrawLine(ff, windowWidth + 480, windowHeight, windowWidth + 480, scalar)
        ' Each slot gets a horizontal run at its own height, and where the next slot differs a
        ' riser at the boundary joins the two heights; at slot 95 only the run to the right edge
        ' is drawn.
        For bar = 0 To 95
            If farr(bar) = farr(bar + 1) Then
                g.DrawLine(ff3, 5 * bar + windowWidth, scalar - (farr(bar) * rghter), 5 * (bar + 1) + windowWidth, scalar - (farr(bar + 1) * rghter))
            Else
                g.DrawLine(ff3, 5 * bar + windowWidth, scalar - (farr(bar) * rghter), 5 * (bar + 1) + windowWidth, scalar - (farr(bar) * rghter))
                If bar <> 95 Then
                    g.DrawLine(ff3, 5 * (bar + 1) + windowWidth, scalar - (farr(bar) * rghter), 5 * (bar + 1) + windowWidth, scalar - (farr(bar + 1) * rghter))
                End If
            End If
        Next

    End Sub

    Private Sub popgh()

        Dim scalez As Integer
        Me.Text = "Coverage for " & ScheduleState.ScheduleGrid.get_TextMatrix(1, ScheduleState.CurrentCol)

        ' CountTable is keyed by 10 * row + column; this pass visits rows 1 to Rows - 2 of the
        ' column to the left, e.g. CurrentCol 4 with 6 grid rows gives 13, 23, 33, 43. Column 2
        ' skips it.
        If ScheduleState.CurrentCol <> 2 Then
            stj1(1) = 10 + ScheduleState.CurrentCol - 1
            stj1(2) = 10 * (ScheduleState.ScheduleGrid.Rows - 2) + ScheduleState.CurrentCol - 1

            For idx = stj1(1) To stj1(2) Step 10
                ' Column 1 is the start slot, column 2 the number of covered slots, column 3 where
                ' a gap begins and column 4 its length; only entries running past slot 95 count
                ' here, and only for their wrapped part.
                If ScheduleState.CountTable(idx, 2) <> 0 Then
                    If (ScheduleState.CountTable(idx, 1) + ScheduleState.CountTable(idx, 2) + ScheduleState.CountTable(idx, 4)) > 96 Then
                        If ScheduleState.CountTable(idx, 4) = 0 Then
                            ' No gap: start 90, length 10 covers 90 to 99, so wrapped slots 0 to 3
                            ' are counted.
                            stj2(1) = ScheduleState.CountTable(idx, 1) + ScheduleState.CountTable(idx, 2) - 97
                            For uubz = 0 To stj2(1)
                                farr(uubz) = farr(uubz) + 1
                            Next uubz
                        ElseIf ScheduleState.CountTable(idx, 3) < ScheduleState.CountTable(idx, 1) Then
                            ' The gap begins after the wrap: start 90, length 12, gap at 2 for 4
                            ' counts 0 to 1 and 6 to 9.
                            stj2(1) = ScheduleState.CountTable(idx, 3) + ScheduleState.CountTable(idx, 4)
                            stj2(2) = ScheduleState.CountTable(idx, 4) + ScheduleState.CountTable(idx, 2) - 97 + ScheduleState.CountTable(idx, 1)
                            'first half
                            For uubz = 0 To ScheduleState.CountTable(idx, 3) - 1
                                farr(uubz) = farr(uubz) + 1
                            Next uubz
                            For uubz = stj2(1) To stj2(2)
                                farr(uubz) = farr(uubz) + 1
                            Next uubz
                        Else
                            ' The gap begins before the wrap: start 80, length 20, gap at 90 for 4
                            ' covers 80 to 89 and 94 to 95, leaving 0 to 7; if the gap itself ends
                            ' past slot 95, counting starts at its wrapped position.
                            stj2(1) = ScheduleState.CountTable(idx, 3) + ScheduleState.CountTable(idx, 4)
                            'so f the shift added to the overlap is  going beyond 12 midnight...
                            If stj2(1) > 95 Then stj2(1) = stj2(1) - 96 Else stj2(1) = 0
                            stj2(2) = ScheduleState.CountTable(idx, 2) - 97 + ScheduleState.CountTable(idx, 4) + ScheduleState.CountTable(idx, 1)
                            'first half
                            For uubz = stj2(1) To stj2(2)
                                farr(uubz) = farr(uubz) + 1
                            Next uubz
                        End If
                    End If
                End If
            Next idx
        End If


        'for second dept
        stj1(1) = 10 + ScheduleState.CurrentCol
        ' Second pass takes the current column's own entries with the same index layout.
        stj1(2) = 10 * (ScheduleState.ScheduleGrid.Rows - 2) + ScheduleState.CurrentCol

        For idx = stj1(1) To stj1(2) Step 10
            If ScheduleState.CountTable(idx, 2) <> 0 Then
                If ScheduleState.CountTable(idx, 4) = 0 Then
                    ' Capped at 95; the spilling tail is counted by the first pass of the chart
                    ' for the next column.
                    stj2(2) = ScheduleState.CountTable(idx, 1) + ScheduleState.CountTable(idx, 2) - 1
                    If stj2(2) > 95 Then stj2(2) = 95
                    For uubz = ScheduleState.CountTable(idx, 1) To stj2(2)
                        farr(uubz) = farr(uubz) + 1
                    Next uubz
                Else
                    'looking to add the hours from the second 'line'
                    'before the overnight.
                    If ScheduleState.CountTable(idx, 1) > ScheduleState.CountTable(idx, 3) Then
                        ' Column 1 above column 3 puts the gap past the last slot, so only start
                        ' to 95 is counted here.
                        For uubz = ScheduleState.CountTable(idx, 1) To 95
                            farr(uubz) = farr(uubz) + 1
                        Next uubz
                    Else
                        'second half
                        For uubz = ScheduleState.CountTable(idx, 1) To ScheduleState.CountTable(idx, 3) - 1
                            farr(uubz) = farr(uubz) + 1
                        Next uubz
                        ' Count resumes after the gap while inside the chart; e.g. start 10,
                        ' length 8, gap at 14 for 2 gives 10 to 13 and 16 to 19.
                        stj2(1) = ScheduleState.CountTable(idx, 3) + ScheduleState.CountTable(idx, 4)
                        If stj2(1) < 96 Then
                            stj2(2) = ScheduleState.CountTable(idx, 2) + ScheduleState.CountTable(idx, 1) + ScheduleState.CountTable(idx, 4) - 1
                            If stj2(2) > 95 Then stj2(2) = 95
                            'first half
                            For uubz = stj2(1) To stj2(2)
                                farr(uubz) = farr(uubz) + 1
                            Next uubz
                        End If
                    End If
                End If
            End If
        Next idx

        'max num of players at any one point in time:
        uz = 1
        ' Peak over all 97 counters, floored at 1 so the axis is never zero high.
        For uubz = 0 To 96
            If farr(uubz) > uz Then
                uz = farr(uubz)
            End If
        Next


        ' Peaks above 50 get labels every 5 counts at 5 px each; smaller peaks get denser labels
        ' and taller counts, down to every count at 15 px.
        scalez = uz

        'if scalez is greater than 50.....multiply adequately

        If scalez > 50 Then
            hour1 = 5
            rghter = 5
        ElseIf scalez > 25 Then
            hour1 = 3
            rghter = 5
        ElseIf scalez > 10 Then
            hour1 = 2
            rghter = 10
        Else
            hour1 = 1
            rghter = 15
        End If


        scalar = (uz * rghter) + windowHeight

        ' E.g. uz 4 gives scalar 70 and a form height of 133.
        Me.Height = scalar + windowHeight + 53

    End Sub

    Private Sub bnRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bnRefresh.Click
        'no reference, or nothing at all
        If ScheduleState.ScheduleWindow Is Nothing Then
            Me.Close()
        ElseIf ScheduleState.CurrentCol = 9 Then
        Else
            ' popgh only adds to farr, so all 97 counters are zeroed first or the new tally would
            ' stack on the old one.
            Array.Clear(farr, 0, 97)
            popgh()
            'clear the prior calculations
            'that is to say farr().
            Me.Invalidate()
        End If
    End Sub


    Private Sub fgraph2_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' The menu item is re-enabled only while the schedule window still exists.
        If ScheduleState.ScheduleWindow IsNot Nothing Then
            ScheduleState.MenuItems(3).MenuItems.Item(1).Enabled = True
        End If

    End Sub

End Class
