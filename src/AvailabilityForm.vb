''' <summary>
''' A weekly availability editor that stores each day as a pair of quarter-hour slot counts from 0
''' to 96 in MinSelected, with display text in TimeSelected. Load parses
''' ScheduleState.EditedAvailability into these arrays and fills the day labels. A day radio button
''' selects which label and which odd slot index the clock edits. Hovering over the clock turns the
''' cursor's angle and distance into a half-hour time. A left click stores it as the start and a
''' right click as the end. OK writes the 14 slots back in the same two-digit format.
''' </summary>
Public Class AvailabilityForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Dim FacePen As New Pen(Color.Black, 1)
    Dim n As Short
    Dim clockHour As Short
    Dim num As Short
    Dim MinSwap As Short
    ''' <summary>
    ''' Cursor offset from the clock centre with y flipped to point up, and its distance from that
    ''' centre, set on each mouse move.
    ''' </summary>
    Dim FX As Integer
    Dim FY As Integer
    Dim FD As Long

    Dim ptOuter As PointF
    Dim ptInner As PointF
    Dim ptText As PointF
    ''' <summary>
    ''' Minutes, clockHour and amPm keep the last time hovered, and MouseDown turns that time into a
    ''' slot.
    ''' </summary>
    Dim Minutes As Single
    Dim radians As Double
    Dim angle As Double
    Dim minutePad As String
    Dim swapText As String
    Dim amPm As String
    Dim myFont As New Font("Arial", 10, FontStyle.Regular)
    Dim FontSize As Short = 3
    Dim rTime As String
    Dim Center As System.Drawing.Point
    Dim CirclePoint As PointF
    ''' <summary>
    ''' Indexes 1 to 14 hold the days from Sunday to Saturday in pairs: an odd index is a start and
    ''' the next even index is its end. Index 0 is not used.
    ''' </summary>
    Dim TimeSelected(14) As String
    Dim MinSelected(14) As Short
    Dim CircleP As New System.Drawing.Drawing2D.GraphicsPath
    ''' <summary>
    ''' ctl is the label of the selected day and j is the odd index of that day's start slot.
    ''' </summary>
    Dim ctl As Control
    Dim j As Short

    Private Sub ClockPicture_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles ClockPicture.Paint
        e.Graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
        'Make the clock's face
        e.Graphics.DrawEllipse(FacePen, 10, 10, 100, 100)
        'Draw the Marks around the face in 12 positions 
        For n = 1 To 12
            ' Marks are 30 degrees apart on a face centred at (60,60) with radius 50. Y subtracts
            ' the cosine because screen y grows downward, which puts mark 12 at the top.
            radians = n * (30 * Math.PI) / 180 'convert the mark number to radians
            ptOuter.Y = CSng(60 - 50 * Math.Cos(radians))
            ptOuter.X = CSng(60 + 50 * Math.Sin(radians))
            ptInner.Y = CSng(60 - 45 * Math.Cos(radians))
            ptInner.X = CSng(60 + 45 * Math.Sin(radians))
            ' Only 3, 6, 9 and 12 divide evenly, so only they get a numeral, centred on a point at
            ' radius 39.
            If n / 3 = Int(n / 3) Then
                ptText.Y = CSng(60 - 39 * Math.Cos(radians))
                ptText.X = CSng(61 + 39 * Math.Sin(radians))
                Dim sizeH1 As SizeF = e.Graphics.MeasureString(n.ToString, myFont)
                e.Graphics.DrawString(n.ToString, myFont, Brushes.Red, ptText.X - sizeH1.Width / 2, ptText.Y - sizeH1.Height / 2)
            End If
            If n = 7 Then
                CirclePoint = ptInner
            End If
            e.Graphics.DrawLine(FacePen, ptInner, ptOuter)
        Next
    End Sub

    Private Sub ClockPicture_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ClockPicture.MouseMove
        ' Combined with the fixed (60,60) offset, this places the clock centre in screen
        ' coordinates, so it can be compared with Cursor.Position.
        Center = PointToScreen(ClockPicture.Location)
        FX = Cursor.Position.X - Center.X - 60
        FY = -(Cursor.Position.Y - Center.Y - 60)
        FD = CLng(Math.Sqrt((FY ^ 2) + (FX) ^ 2))
        ' Points within 30 px of the centre are ignored, points from 30 to 50 px read as AM, and
        ' points beyond 50 px read as PM.
        If FD > 30 Then
            ' Multiplying by 6/π converts atan radians into hours, giving -3 to 3. The quadrant
            ' tests below shift this onto 1 to 12. Example at 4:30: FX=.707 and FY=-.707 give
            ' angle -1.5, and Int gives -2. The FY<0 rule adds 6 to make hour 4, and the fraction
            ' 0.5 becomes 30 minutes.
            angle = 6 * Math.Atan(FX / FY) / Math.PI
            clockHour = Int(angle)
            If FY > 0 And FX > 0 And clockHour = 0 Then clockHour = 12
            If FY < 0 And FX > 0 Then clockHour = clockHour + 6
            If FY < 0 And FX < 0 Then clockHour = clockHour + 6
            If FY > 0 And FX < 0 Then clockHour = clockHour + 12
            ' The fraction of the hour is scaled to 0 to 99, then snapped down to 0 or 30.
            Minutes = CSng((angle - Int(angle)) * 100)
            Minutes = Int(Minutes / 50) * 30
            If clockHour > 0 Then
                If Minutes = 0 Then minutePad = "0" Else minutePad = ""
                If FD > 50 Then
                    amPm = " PM"
                    If clockHour = 12 And Minutes = 0 Then
                        Label1.Text = "Noon"
                    Else
                        Label1.Text = clockHour.ToString & ":" & Minutes.ToString & minutePad & amPm
                    End If
                Else
                    amPm = " AM"
                    If clockHour = 12 And Minutes = 0 Then
                        Label1.Text = "Midnight"
                    Else
                        Label1.Text = clockHour.ToString & ":" & Minutes.ToString & minutePad & amPm
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub ClockPicture_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ClockPicture.MouseDown
        ' The slot counts quarter hours: 4 per hour, plus 2 for a half hour, plus 48 for PM. 12 AM
        ' drops back to 0 and 12 PM stays at 48. Example: 4:30 PM gives 16+2+48=66.
        num = 4 * clockHour
        If Minutes > 0 Then num = num + 2
        If amPm = " PM" And clockHour <> 12 Then num = num + 48
        If amPm = " AM" And clockHour = 12 Then num = num - 48
        If e.Button = MouseButtons.Left Then
            TimeSelected(j) = Label1.Text
            MinSelected(j) = num
        ElseIf e.Button = MouseButtons.Right Then
            TimeSelected(j + 1) = Label1.Text
            ' An end time of midnight is stored as 96, the end of the day, rather than 0.
            If Label1.Text = "Midnight" Then
                MinSelected(j + 1) = 96
            Else
                MinSelected(j + 1) = num
            End If
        End If
        'Check if From is before To and that no slot is 0 as it is day off
        If MinSelected(j) <> 0 And MinSelected(j + 1) <> 0 And MinSelected(j) > MinSelected(j + 1) Then
            MinSwap = MinSelected(j)
            MinSelected(j) = MinSelected(j + 1)
            MinSelected(j + 1) = MinSwap
            swapText = TimeSelected(j)
            TimeSelected(j) = TimeSelected(j + 1)
            TimeSelected(j + 1) = swapText
        End If
        ctl.Text = TimeSelected(j) & " to " & TimeSelected(j + 1)
    End Sub
    Private Sub AvailabilityForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The default has seven "0096" pairs, which is a full day for every day. Because it is
        ' written here, Cancel still leaves it in ScheduleState.
        If ScheduleState.EditedAvailability = "" Then
            ScheduleState.EditedAvailability = "0096009600960096009600960096"
        End If
        Dim mins As Integer
        Dim pos As Short = 1
        For j = 1 To 14
            ' Each day takes two 2-digit fields, and Mid is 1-based, so pos runs 1, 3, ..., 27.
            MinSelected(j) = CInt(Mid(ScheduleState.EditedAvailability, pos, 2))
            pos = pos + 2
        Next
        For j = 1 To 14
            If MinSelected(j) = 0 Then
                ' When a start slot and its end are both 0 the day is off. The end slot is blanked
                ' and skipped. An end slot of 0 is midnight.
                If j Mod 2 = 1 AndAlso MinSelected(j + 1) = 0 Then
                    TimeSelected(j) = "Day Off"
                    TimeSelected(j + 1) = ""
                    j = j + 1
                Else
                    TimeSelected(j) = "Midnight"
                End If
            ElseIf MinSelected(j) = 48 Then
                TimeSelected(j) = "Noon"
            ElseIf MinSelected(j) = 96 Then
                TimeSelected(j) = "Midnight"
            Else
                ' Slots convert to minutes at 15 each. Example: 66 gives 990 minutes, which
                ' formats as 4:30 PM.
                mins = 15 * MinSelected(j)
                TimeSelected(j) = Format(TimeSerial(0, mins, 0), "h:mm tt")
            End If
        Next
        j = 1
        ' Labels get pairs in the order of the GroupBox1.Controls collection, so that order
        ' decides which day each label shows.
        For Each ctl In Me.GroupBox1.Controls
            If TimeSelected(j) = "Day Off" Then
                ctl.Text = TimeSelected(j)
            Else
                ctl.Text = TimeSelected(j) & " to " & TimeSelected(j + 1)
            End If
            j = j + 2
        Next
        ' Sunday starts as the selected day, matching j=1.
        ctl = SundayLabel
        j = 1
        ' This circle clips the clock picture in OnPaint.
        CircleP.AddEllipse(0, 0, 120, 120)
    End Sub
    Private Sub DayOffButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DayOffButton.Click
        ctl.Text = "Day Off"
        ' A 0 to 0 pair is read back as a day off on load. A time picked next shows the other
        ' slot as the midnight that 0 stands for.
        MinSelected(j) = 0
        MinSelected(j + 1) = 0
        TimeSelected(j) = "Midnight"
        TimeSelected(j + 1) = "Midnight"
    End Sub
    Private Sub FullAvailButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FullAvailButton.Click
        ' A 0 to 96 pair covers the whole day, the same as the default for each day in Load.
        TimeSelected(j) = "Midnight"
        TimeSelected(j + 1) = "Midnight"
        MinSelected(j) = 0
        MinSelected(j + 1) = 96
        ctl.Text = TimeSelected(j) & " to " & TimeSelected(j + 1)
    End Sub
    ''' <summary>
    ''' Each day handler points ctl at its label and sets j to its start index: Sunday 1, Monday 3,
    ''' up to Saturday 13.
    ''' </summary>
    Private Sub SundayRadio_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SundayRadio.CheckedChanged
        If SundayRadio.Checked Then
            ctl = SundayLabel
            j = 1
        End If
    End Sub
    Private Sub MondayRadio_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MondayRadio.CheckedChanged
        If MondayRadio.Checked Then
            ctl = MondayLabel
            j = 3
        End If
    End Sub
    Private Sub TuesdayRadio_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TuesdayRadio.CheckedChanged
        If TuesdayRadio.Checked Then
            ctl = TuesdayLabel
            j = 5
        End If
    End Sub
    Private Sub WednesdayRadio_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles WednesdayRadio.CheckedChanged
        If WednesdayRadio.Checked Then
            ctl = WednesdayLabel
            j = 7
        End If
    End Sub
    Private Sub ThursdayRadio_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ThursdayRadio.CheckedChanged
        If ThursdayRadio.Checked Then
            ctl = ThursdayLabel
            j = 9
        End If
    End Sub
    Private Sub FridayRadio_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FridayRadio.CheckedChanged
        If FridayRadio.Checked Then
            ctl = FridayLabel
            j = 11
        End If
    End Sub
    Private Sub SaturdayRadio_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaturdayRadio.CheckedChanged
        If SaturdayRadio.Checked Then
            ctl = SaturdayLabel
            j = 13
        End If
    End Sub
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        e.Graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
        ' Setting the Region to the circle limits the picture box's drawing and mouse area to the
        ' clock face.
        ClockPicture.Region = New Region(CircleP)
    End Sub
    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Dim P As Short = 1
        ScheduleState.EditedAvailability = ""
        ' This writes the same 28-character layout that Load parses. Each slot is padded to two
        ' digits, so 0 becomes "00".
        For k As Short = 1 To 13 Step 2
            ScheduleState.EditedAvailability = ScheduleState.EditedAvailability & Format(MinSelected(k), "00") & Format(MinSelected(k + 1), "00")
            P = P + 1
        Next
        Me.Close()
    End Sub
    Private Sub CancelFormButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelFormButton.Click
        ' Closes without writing, so ScheduleState keeps what it held after Load.
        Me.Close()
    End Sub
End Class
