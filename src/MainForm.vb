' Acts as the MDI parent window: it routes menu and toolbar commands to dialogs, child windows and
' shared state held in ScheduleState. At load it records the menus and toolbar in ScheduleState,
' loads the button images and shift menu, rolls over schedules, and runs a date check that either
' sets ActiveYear or disables most commands. Cut, copy, paste and shift insertion work on the
' grid's current cell and its parallel tables: ShiftTable for text, CountTable for quarter-hour
' slots, and HourGrid for hours and pay. Templates are Int32 streams written from CountTable and
' read back into the same tables. Schedules in DayHourCounts are written on exit or when storage
' is resized.
Imports System.IO
Public Class MainForm
#Region "Form Variables"
    ''' <summary>
    ''' Set by the save-template handler just before SaveTemplate reads it.
    ''' </summary>
    Dim TemplateFileName As String
    ''' <summary>
    ''' Text captured by the last cut or copy. Paste writes it into ShiftTable and the edit box, so
    ''' pasting never reads the system clipboard.
    ''' </summary>
    Dim PasteStr As String
    Dim ModIndex As String
    ''' <summary>
    ''' True makes CutCopyPaste clear the cell after capturing it, which is a cut (MenuItem14 and
    ''' toolbar button 3). False leaves the cell as it is, which is a copy.
    ''' </summary>
    Dim CopySelection As Boolean
    Dim Remainder As Single
    Dim sf As Short
    Dim Counter As Short
    Dim ButtonIndex As Short
    ''' <summary>
    ''' Position of the checked shift, counted from 1 and aligned with ShiftData's second index. 0
    ''' means no shift is chosen, and toolbar button 8 then does nothing.
    ''' </summary>
    Dim ShiftIndex As Short
    ''' <summary>
    ''' Index of the last toolbar button. It sizes ToolBarButtons and bounds the image loop, so it
    ''' must match the toolbar and toolbartext.
    ''' </summary>
    Dim LastButton As Short = 9
    ''' <summary>
    ''' Shift menu item that is checked now. It is unchecked when another is picked and reset when
    ''' the menu is rebuilt.
    ''' </summary>
    Dim CheckedShift As MenuItem

    ''' <summary>
    ''' Tooltips indexed by toolbar button position, in the same order as the Select Case in
    ''' ToolBar1_ButtonClick.
    ''' </summary>
    Dim toolbartext() As String = New String(9) {"Schedule", "Print", "Print Preview", "Cut", "Copy", "Paste", "Clock", "CellHeight", "Shifts", "Help"}
#End Region

#Region "Form Menu"

    ''' <summary>
    ''' Same action as toolbar button 0.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        StartSchedule()
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Dim optionsDialog As New OptionsForm
        optionsDialog.ShowDialog(Me)
    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Short
        Dim splash As New SplashScreen
        splash.ShowSplash(Me)
        Me.Show()
        ' Gives LastButton + 1 slots, which LoadButtonImages fills by index.
        ReDim ScheduleState.ToolBarButtons(LastButton)
        i = -1
        ' MenuItems is filled by top-level position from 0. Later handlers reach submenus by those
        ' positions, for example MenuItems(3) for the graph items and MenuItems(0) for the
        ' old-schedules item.
        For Each mi As System.Windows.Forms.MenuItem In MainMenu1.MenuItems
            i += 1
            ScheduleState.MenuItems(i) = mi
        Next
        ' Height 30 is the value toolbar button 7 toggles against.
        ScheduleState.CellSize.Height = 30
        ScheduleState.CellSize.Width = 60
        Me.LoadButtonImages()
        Me.LoadShiftMenu()
        ScheduleStartup.RollOverSchedules()
        splash.CloseIfReady()
        ScheduleState.MainToolBar = ToolBar1
        ' lid starts at 40000. It becomes the Int32 read from the marker file in the system
        ' folder. If that file is absent, it becomes today's day number, or TotalShifts when that
        ' exceeds 10000. Any failure while reading leaves 40000 in place without a message.
        Dim lid As Integer = 40000
        Dim appPath As String = Environment.GetFolderPath(Environment.SpecialFolder.System)
        If File.Exists(appPath & "\jrre39.dat") Then

            Try
                ' The marker is copied into the current directory, read from the copy, and the
                ' copy is deleted.
                Dim slog As String = CurDir.ToString() & "\se.dat"
                File.Copy(appPath & "\jrre39.dat", slog, True)
                Dim fs As New FileStream(slog, FileMode.Open, FileAccess.Read)
                Dim r As New BinaryReader(fs)
                lid = r.ReadInt32()
                r.Close()
                fs.Close()
                File.Delete(slog)
            Catch ex As Exception
            End Try
        ElseIf Directory.Exists(appPath) Then
            Try
                Dim fs As New FileStream(appPath & "\jrre39.dat", FileMode.Create)
                Dim w As New BinaryWriter(fs)
                ' Int(Now.ToOADate) is today's whole day number as an OLE Automation date, stored
                ' as one Int32.
                w.Write(CInt(Int(Now.ToOADate)))
                w.Close()
                fs.Close()
            Catch ex As Exception
            End Try
            If ScheduleState.TotalShifts > 10000 Then
                lid = ScheduleState.TotalShifts
            Else
                lid = CInt(Int(Now.ToOADate))
                ScheduleState.TotalShifts = lid
            End If
        End If

        ScheduleState.ActiveYear = CInt(Int(Now.ToOADate)) - 31
        If lid > CInt(Int(Now.ToOADate)) Then
            ScheduleState.ActiveYear = CInt(Int(Now.ToOADate))
        End If
        If lid - ScheduleState.ActiveYear > 35 Then
            ScheduleState.ActiveYear = 30
        End If
        ' A TotalShifts between 20000 and lid replaces lid before the final test.
        If ScheduleState.TotalShifts < lid And ScheduleState.TotalShifts > 20000 Then
            lid = ScheduleState.TotalShifts
        End If
        ' The test fails when lid is later than today. After this block, ActiveYear holds a
        ' difference in days, not a day number.
        If ScheduleState.ActiveYear > lid Or lid > CInt(Int(Now.ToOADate)) Then
            Me.TrialExpired()
        Else
            If ScheduleState.ActiveYear < lid Then
                ScheduleState.ActiveYear = lid - ScheduleState.ActiveYear
                If ScheduleState.ActiveYear < 0 Then
                    ScheduleState.ActiveYear = 0
                End If
            Else
                ScheduleState.ActiveYear = lid - ScheduleState.ActiveYear
            End If
        End If
    End Sub

    Private Sub AutoLunchItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoLunchItem.Click
        Dim lunchLength As New LunchLengthForm
        lunchLength.ShowDialog()
    End Sub

    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        If ScheduleState.CurrentCol <> 9 Then
            CopySelection = True
            CutCopyPaste()
        End If
    End Sub

    Private Sub MenuItem16_Click(ByVal sender As System.Object, ByVal e2 As System.EventArgs) Handles MenuItem16.Click
        If ScheduleState.CurrentCol <> 9 Then
            ' The edit box is shown first so it sits over the current cell before it takes the
            ' text.
            If ScheduleState.EditBox.Visible = False Then
                ShowEditBox()
            End If
            ScheduleState.EditBox.Focus()
            Dim clip As IDataObject = Clipboard.GetDataObject()
            ScheduleState.ShiftTable(1, ScheduleState.CurrentCell) = PasteStr
            ScheduleState.EditBox.Text = PasteStr
        End If
    End Sub

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        Me.Close()
    End Sub

    Private Sub CopyItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyItem.Click
        If ScheduleState.CurrentCol <> 9 Then
            CopySelection = False
            CutCopyPaste()
        End If
    End Sub

    ''' <summary>
    ''' Acts only if, after the grid takes focus, the schedule window's active control is the flex
    ''' grid. It sets GridChanged, which later lets the save item refill the grid.
    ''' </summary>
    Private Function CutCopyPaste() As Object
        ScheduleState.GridChanged = True
        ScheduleState.ScheduleGrid.Focus()
        If ScheduleState.ScheduleWindow.ActiveControl.GetType.ToString = "AxMSFlexGridLib.AxMSFlexGrid" Then

            ' Mono gives Nothing for an empty clipboard where Windows gives an empty data object.
            Dim clip As IDataObject = If(Clipboard.GetDataObject(), New DataObject)
            ' The cell's ShiftTable text goes into the data object and into PasteStr. Only
            ' PasteStr is read back by paste.
            clip.SetData(DataFormats.Text, False, ScheduleState.ShiftTable(1, ScheduleState.CurrentCell))
            PasteStr = ScheduleState.ShiftTable(1, ScheduleState.CurrentCell)

            ModIndex = ScheduleState.ScheduleGrid.Text

            ' A cut clears the cell's text, its ShiftTable entry and its four CountTable slots. It
            ' then removes the cell's hours from the row total, the week total and the pay total
            ' in HourGrid(0,0).
            If CopySelection Then
                ScheduleState.EditBox.Text = ""
                ScheduleState.ScheduleGrid.Text = ""
                ScheduleState.EnteredHours = 0
                ScheduleState.ShiftTable(1, ScheduleState.CurrentCell) = ""
                Counter = 1
                Do While Counter <= 4
                    ScheduleState.CountTable(ScheduleState.CurrentCell, Counter) = 0
                    Counter += 1
                Loop

                If ScheduleState.HourGrid(10, ScheduleState.CurrentRow) <> 0 Then
                    ' HourGrid's day index is the grid column minus 1, because grid column 2 is
                    ' day 1.
                    Remainder = ScheduleState.HourGrid(10, ScheduleState.CurrentRow) - ScheduleState.HourGrid(ScheduleState.CurrentCol - 1, ScheduleState.CurrentRow)
                    If Remainder >= 0 Then
                        ScheduleState.HourGrid(0, 0) -= (ScheduleState.HourGrid(ScheduleState.CurrentCol - 1, ScheduleState.CurrentRow) * ScheduleState.HourGrid(8, ScheduleState.CurrentRow)) * 0.5F
                        ScheduleState.HourGrid(10, ScheduleState.CurrentRow) = Remainder
                    Else
                        ScheduleState.HourGrid(0, 0) -= (ScheduleState.HourGrid(10, ScheduleState.CurrentRow) * ScheduleState.HourGrid(8, ScheduleState.CurrentRow)) * 0.5F
                        ScheduleState.HourGrid(10, ScheduleState.CurrentRow) = 0
                    End If
                End If
                ScheduleState.HourGrid(0, ScheduleState.CurrentRow) -= ScheduleState.HourGrid(ScheduleState.CurrentCol - 1, ScheduleState.CurrentRow)
                ScheduleState.WeekHours -= ScheduleState.HourGrid(ScheduleState.CurrentCol - 1, ScheduleState.CurrentRow)
                ScheduleState.HourGrid(0, 0) -= ScheduleState.HourGrid(ScheduleState.CurrentCol - 1, ScheduleState.CurrentRow) * ScheduleState.HourGrid(8, ScheduleState.CurrentRow)
                ScheduleState.HourGrid(ScheduleState.CurrentCol - 1, ScheduleState.CurrentRow) = 0
                ' TextArray(19) is row 1, column 9 of the ten-column grid (10*row + col).
                ScheduleState.ScheduleGrid.set_TextMatrix(ScheduleState.CurrentRow, 9, ScheduleState.HourGrid(0, ScheduleState.CurrentRow).ToString())
                ScheduleState.ScheduleGrid.set_TextArray(19, ScheduleState.WeekHours.ToString) 'Show hours of week
                ScheduleState.PayValueLabel.Text = Format(ScheduleState.HourGrid(0, 0), "$#,###.00") 'Show cost of week
            End If

        End If
    End Function

    ''' <summary>
    ''' Loads 13 icons embedded next to MainForm's type. Buttons 0 to LastButton get images and
    ''' ImageIndex values in order, plus tooltips from toolbartext. ButtonImages(10) is appended
    ''' after the loop, so it lands at index LastButton + 1 = 10. Toolbar button 7 switches to that
    ''' index for short rows.
    ''' </summary>
    Public Sub LoadButtonImages()
        Dim imageList1 As New ImageList

        ScheduleState.ButtonImages(0) = New Bitmap(Me.GetType(), "newopen.ICO")
        ScheduleState.ButtonImages(1) = New Bitmap(Me.GetType(), "Print.ICO")
        ScheduleState.ButtonImages(2) = New Bitmap(Me.GetType(), "Ppreview.ICO")
        ScheduleState.ButtonImages(3) = New Bitmap(Me.GetType(), "Cut.ICO")
        ScheduleState.ButtonImages(4) = New Bitmap(Me.GetType(), "Copy.ICO")
        ScheduleState.ButtonImages(5) = New Bitmap(Me.GetType(), "Paste.ICO")
        ScheduleState.ButtonImages(6) = New Bitmap(Me.GetType(), "Clock.ICO")
        ScheduleState.ButtonImages(7) = New Bitmap(Me.GetType(), "dhite.ICO")
        ScheduleState.ButtonImages(8) = New Bitmap(Me.GetType(), "Shifts.ICO")
        ScheduleState.ButtonImages(9) = New Bitmap(Me.GetType(), "helpbook.ICO")
        ScheduleState.ButtonImages(10) = New Bitmap(Me.GetType(), "ihite.ICO")
        ScheduleState.ButtonImages(11) = New Bitmap(Me.GetType(), "iUp.ICO")
        ScheduleState.ButtonImages(12) = New Bitmap(Me.GetType(), "iDown.ICO")

        ' Assigns the ImageList to the ToolBar.
        ToolBar1.ImageList = imageList1

        ' Populate the ImageList.
        For ButtonIndex = 0 To LastButton
            imageList1.Images.Add(ScheduleState.ButtonImages(ButtonIndex))
            ToolBar1.Buttons.Item(ButtonIndex).ImageIndex = ButtonIndex
            ScheduleState.ToolBarButtons(ButtonIndex) = ToolBar1.Buttons.Item(ButtonIndex)
            ToolBar1.Buttons.Item(ButtonIndex).ToolTipText = toolbartext(ButtonIndex)
        Next ButtonIndex
        imageList1.Images.Add(ScheduleState.ButtonImages(10))

    End Sub

    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Dim r2 As Point

        ' Cases follow the button's position on the toolbar, so reordering the buttons changes
        ' which action runs.
        Select Case ToolBar1.Buttons.IndexOf(e.Button)
            Case 0
                StartSchedule()

            Case 1
                ' PrintSource records the command that printed: 0 menu, 1 preview button, 2 print
                ' button.
                ScheduleState.PrintSource = 2
                PrintSchedule()
            Case 2

                ScheduleState.PrintSource = 1
                PrintSchedule()
            Case 3

                If ScheduleState.CurrentCol <> 9 Then
                    CopySelection = True
                    CutCopyPaste()
                End If

            Case 4

                If ScheduleState.CurrentCol <> 9 Then
                    CopySelection = False
                    CutCopyPaste()
                End If
            Case 5

                ' Same as MenuItem16: the edit box and ShiftTable take PasteStr.
                If ScheduleState.CurrentCol <> 9 Then
                    If ScheduleState.EditBox.Visible = False Then
                        ShowEditBox()
                    End If
                    ScheduleState.EditBox.Focus()
                    ScheduleState.ShiftTable(1, ScheduleState.CurrentCell) = PasteStr
                    ScheduleState.EditBox.Text = PasteStr
                End If

            Case 6
                ' Toggles ClockMode. ClockBox is shown only while it is set, over a visible
                ' row, outside column 9.
                If ScheduleState.ClockMode Then
                    ScheduleState.ClockMode = False
                    ScheduleState.ClockBox.Visible = False
                Else
                    ScheduleState.ClockMode = True
                    If ScheduleState.ScheduleGrid.get_RowIsVisible(ScheduleState.CurrentRow) Then
                        If Not ScheduleState.EditBox.Visible Then
                            ' CellLeft and CellTop are in twips. Dividing by 15 gives pixels, and
                            ' the edit box is moved only when it is hidden.
                            r2 = New Point(CInt(ScheduleState.ScheduleGrid.CellLeft / 15), CInt(ScheduleState.ScheduleGrid.CellTop / 15))
                            ScheduleState.CellLocation = r2
                            ScheduleState.EditBox.Location = New Point(ScheduleState.CellLocation.X + ScheduleState.ScheduleGrid.Location.X, ScheduleState.CellLocation.Y + ScheduleState.ScheduleGrid.Location.Y)

                        End If
                        If ScheduleState.CurrentCol <> 9 Then
                            ScheduleState.ClockBox.Visible = True
                        Else
                            Exit Sub
                        End If

                    End If

                End If

            Case 7
                Dim r As Point
                ' Toggles rows between 30 and 15 pixels and swaps the button image between 7 and
                ' 10. RowHeightTwips is 15 times the pixel height, for example 30 gives 450. Rows
                ' from 2 on are resized, leaving the first two rows alone.
                If ScheduleState.CellSize.Height = 30 Then
                    ToolBar1.Buttons(7).ImageIndex = 10
                    ScheduleState.CellSize.Height = 15
                Else
                    ToolBar1.Buttons(7).ImageIndex = 7
                    ScheduleState.CellSize.Height = 30
                End If
                ScheduleState.RowHeightTwips = 15 * ScheduleState.CellSize.Height
                For Counter = 2 To ScheduleState.ScheduleGrid.Rows - 1
                    ScheduleState.ScheduleGrid.set_RowHeight(Counter, ScheduleState.RowHeightTwips)
                Next Counter
                r = New Point(CInt(ScheduleState.ScheduleGrid.CellLeft / 15), CInt(ScheduleState.ScheduleGrid.CellTop / 15))
                ScheduleState.EditBox.Location = New Point(r.X + ScheduleState.ScheduleGrid.Location.X, r.Y + ScheduleState.ScheduleGrid.Location.Y)
                ' The edit box is resized to the current cell's width (twips to pixels) and the
                ' new row height.
                ScheduleState.EditBox.Size = New Size(CInt(ScheduleState.ScheduleGrid.CellWidth / 15), ScheduleState.CellSize.Height)

            Case 8

                ' Needs a chosen shift. It writes that shift's ShiftData(1, ShiftIndex) text into
                ' the cell the same way paste does.
                If ScheduleState.CurrentCol <> 9 And ShiftIndex <> 0 Then
                    If ScheduleState.EditBox.Visible = False Then
                        ShowEditBox()
                    End If
                    ScheduleState.EditBox.Focus()
                    Dim clip As IDataObject = Clipboard.GetDataObject()
                    ScheduleState.ShiftTable(1, ScheduleState.CurrentCell) = ScheduleState.ShiftData(1, ShiftIndex)
                    ScheduleState.EditBox.Text = ScheduleState.ShiftData(1, ShiftIndex)

                End If
            Case 9
                ShowHelpFile()

        End Select
    End Sub

    ''' <summary>
    ''' Needs at least one employee. It compares SelectedRow with today's day number: on a mismatch
    ''' it closes, otherwise it shows the schedule-choice dialog. In both cases a SchedulerForm
    ''' opens afterwards if ScheduleChosen is set.
    ''' </summary>
    Public Sub StartSchedule()
        ' With no employees there is nothing to schedule.
        If ScheduleState.EmployeeCount <> 0 Then
            Dim IToolBox As New ScheduleForm

            If ScheduleState.SelectedRow <> CInt(Int(Now.ToOADate)) Then
                MsgBox("This trial version is now closing")
                Me.Close()
            Else

                IToolBox.ShowDialog(Me)
            End If
            If ScheduleState.ScheduleChosen Then
                Dim SChild As New SchedulerForm
                ' A saved height of 0 means no saved window geometry, so the child opens
                ' maximized. Otherwise it gets the saved location and size.
                If (ScheduleState.ScheduleWindowSize.Height = 0) Then
                    SChild.WindowState = FormWindowState.Maximized
                Else
                    SChild.SuspendLayout()
                    SChild.Location = ScheduleState.ScheduleWindowLocation
                    SChild.Size = ScheduleState.ScheduleWindowSize
                    SChild.ResumeLayout()
                End If
                SChild.MdiParent = Me
                Me.Invalidate()
                SChild.Show()
            End If
        Else
            MsgBox("You must add employees before you can start scheduling")
        End If
    End Sub

#End Region

#Region "P R I N T"

    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click

        ' PrintSource 0 marks a print started from the menu.
        ScheduleState.PrintSource = 0
        PrintSchedule()

    End Sub

    Private Sub MenuItem19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem19.Click
        Dim FSaveDialog As New SaveFileDialog

        FSaveDialog.Filter = "bin files (*.bin)|*.bin"
        FSaveDialog.FilterIndex = 1
        ' Templates go in a Templates folder under the current directory, created if missing.
        ' SaveTemplate runs only when the dialog returns OK.
        ScheduleState.TemplatesFolder = CurDir.ToString() & "\Templates"
        If Not Directory.Exists(ScheduleState.TemplatesFolder) Then
            Directory.CreateDirectory(ScheduleState.TemplatesFolder)
        End If
        FSaveDialog.InitialDirectory = ScheduleState.TemplatesFolder

        If FSaveDialog.ShowDialog = DialogResult.OK Then
            TemplateFileName = FSaveDialog.FileName
            SaveTemplate()
        End If
    End Sub

    Private Sub MenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem17.Click
        Dim EmployeeList As New EmployeeListForm

        EmployeeList.ShowDialog(Me)
        ' When employees outgrow DayHourCounts' second dimension, schedules are saved from the old
        ' array first. ReDim without Preserve then discards the contents, and RollOverSchedules
        ' refills the array sized for EmployeeCount + 2. Reordering these steps would lose the
        ' unsaved schedules.
        If ScheduleState.EmployeeCount > ScheduleState.DayHourCounts.GetUpperBound(1) Then
            AutoSaveDate()
            ReDim ScheduleState.DayHourCounts(40, ScheduleState.EmployeeCount + 2, 4)
            ScheduleStartup.RollOverSchedules()
        End If
    End Sub

    Private Sub DepartmentsItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DepartmentsItem.Click
        Dim frm As Form
        Dim Departments As New DepartmentForm
        Departments.ShowDialog(Me)
        frm = New Form
        ' An open owned form named fGraphs1 is replaced by a fresh budget graph, so it reflects
        ' department changes.
        For Each frm In OwnedForms
            If frm.Name = "fGraphs1" Then
                frm.Close()
                ShowBudgetGraph()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Template format is a stream of Int32. For each of 7 days there is a day code (Sunday 10001
    ''' to Saturday 10007), then for each employee working that day the RowEmployeeIds key, then
    ''' start and length, plus lunch start and lunch length only when lunch length is nonzero.
    ''' UseTemplateItem_Click tells these apart by size alone: above 10000 a day, above 100 a key,
    ''' else a slot value. So slot values must stay at or below 100 and keys between 101 and 10000.
    ''' </summary>
    Private Sub SaveTemplate()
        Dim dayCode As Integer

        ScheduleState.ScheduleGrid.Focus()

        ' Nothing is written unless the grid is the active control after taking focus.
        If ScheduleState.ScheduleWindow.ActiveControl.GetType.ToString = "AxMSFlexGridLib.AxMSFlexGrid" Then
            Dim entry As Integer
            Dim day, index As Short
            ' Entry 0 of each day is its day code, and entries 1 to lastEntry hold one employee
            ' row each (rows 2 to Rows - 1). So Rows - 2 is the largest entry count a day can
            ' need.
            Dim lastEntry As Short = ScheduleState.ScheduleGrid.Rows - 2
            Dim dayName As String
            Dim slot As Short
            Dim cellIndex As Short
            Dim WriteCount As Short
            Dim w As BinaryWriter
            Dim fs As FileStream
            Dim dayEntries(7, lastEntry, 4) As Integer

            For day = 1 To 7
                ' Day names come from row 0, columns 2 to 8. If the text matches no case, dayCode
                ' keeps the previous day's value.
                dayName = ScheduleState.ScheduleGrid.get_TextArray(day + 1).ToString

                Select Case dayName

                    Case "Sunday"
                        dayCode = 10001
                    Case "Monday"
                        dayCode = 10002
                    Case "Tuesday"
                        dayCode = 10003
                    Case "Wednesday"
                        dayCode = 10004
                    Case "Thursday"
                        dayCode = 10005
                    Case "Friday"
                        dayCode = 10006
                    Case "Saturday"
                        dayCode = 10007
                End Select
                dayEntries(day, 0, 0) = dayCode
                entry = 1
                For index = 2 To ScheduleState.ScheduleGrid.Rows - 1
                    ' Only rows with nonzero hours that day are recorded, so entries are packed
                    ' from 1 with no gaps.
                    If ScheduleState.HourGrid(day, index) <> 0 Then
                        dayEntries(day, entry, 0) = ScheduleState.RowEmployeeIds(index)
                        ' CountTable index is 10 * row + day - 9, e.g. row 2, day 1 gives 12. It
                        ' matches cell in UseTemplateItem_Click. A local index leaves
                        ' CurrentCell on the current cell.
                        cellIndex = 10 * index + day - 9
                        slot = 1
                        Do While slot <= 4
                            dayEntries(day, entry, slot) = ScheduleState.CountTable(cellIndex, slot)
                            slot += 1
                        Loop

                        entry += 1
                    End If
                Next
            Next day
            fs = New FileStream(TemplateFileName, FileMode.Create)
            w = New BinaryWriter(fs)
            For day = 1 To 7
                w.Write(dayEntries(day, 0, 0))
                entry = 1
                ' A zero key ends a day's list; entry > lastEntry stops after the array's last slot.
                Do Until entry > lastEntry OrElse dayEntries(day, entry, 0) = 0
                    w.Write(dayEntries(day, entry, 0))
                    ' A lunch length of 0 writes only start and length. The reader restores that
                    ' as no lunch.
                    If dayEntries(day, entry, 4) = 0 Then
                        WriteCount = 2
                    Else
                        WriteCount = 4
                    End If
                    For index = 1 To WriteCount
                        w.Write(dayEntries(day, entry, index))
                    Next
                    entry += 1
                Loop
            Next
            w.Close()
            fs.Close()
            dayEntries = Nothing
        End If
    End Sub


#End Region

    Private Sub MainForm_Closing(ByVal s As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Employees are saved and child windows closed before CanClose is checked.
        ScheduleStartup.SaveEmployees()
        For Each cf As Form In MdiChildren
            cf.Close()
        Next
        ' Closing is cancelled unless CanClose is set. Employees are saved and child windows
        ' closed on every attempt, cancelled or not.
        If ScheduleState.CanClose Then
            If ScheduleState.SchedulesChanged Then
                AutoSaveDate()
            End If
        Else
            e.Cancel = True
            Exit Sub
        End If
        ' Settings are written only when the close is not cancelled.
        If ScheduleState.SettingsChanged Then
            SaveSettings()

        End If

    End Sub

    ''' <summary>
    ''' Keys are written in SettingValues order 1 to 7, and Output mode overwrites the file. The check
    ''' uses CurDir and FileOpen a bare name, so both follow the current directory at call time.
    ''' </summary>
    Private Sub SaveSettings()
        Dim ffl As FileStream
        ' The file is created empty if missing. Output mode then replaces its contents through
        ' file number 3.
        If File.Exists(CurDir.ToString() & "\Rbyte.ini") = False Then
            ffl = File.Create(CurDir.ToString() & "\Rbyte.ini")
            ffl.Close()
        End If
        FileOpen(3, "Rbyte.ini", OpenMode.Output)
        PrintLine(3, "[Settings]")
        PrintLine(3, "FirstDayWeek = " & ScheduleState.SettingValues(1))
        PrintLine(3, "ScheduleLandscapeOrientation = " & ScheduleState.SettingValues(2))
        PrintLine(3, "AutoLunch = " & ScheduleState.SettingValues(3))
        PrintLine(3, "LunchOffSet = " & ScheduleState.SettingValues(4))
        PrintLine(3, "ShiftLength = " & ScheduleState.SettingValues(5))
        PrintLine(3, "LunchLength = " & ScheduleState.SettingValues(6))
        PrintLine(3, "PurgeSchedule = " & ScheduleState.SettingValues(7))
        FileClose(3)
    End Sub

    ''' <summary>
    ''' Schedules file is Int32 values: TotalShifts, then each group with a nonzero header, then its
    ''' records with key above 100, each followed by 2 or 4 values on the template lunch rule. The
    ''' old-schedules file is then appended unchanged. DaySlot and EmployeeSlot in ScheduleState
    ''' serve as loop variables and are left changed.
    ''' </summary>
    Private Sub AutoSaveDate()
        Dim w As BinaryWriter
        ' FileMode.Create truncates the schedules file, so the whole of DayHourCounts is written
        ' each time.
        Dim fs As New FileStream(ScheduleState.SchedulesFileName, FileMode.Create)
        w = New BinaryWriter(fs)
        w.Write(ScheduleState.TotalShifts)
        Dim h, j As Short
        Dim fs2 As FileStream
        Dim w2 As BinaryReader
        For ScheduleState.DaySlot = 1 To ScheduleState.DayHourCounts.GetUpperBound(0)
            ' Index 0 on the employee axis holds the group header, and groups whose header is 0
            ' are skipped entirely.
            If ScheduleState.DayHourCounts(ScheduleState.DaySlot, 0, 0) <> 0 Then
                w.Write(ScheduleState.DayHourCounts(ScheduleState.DaySlot, 0, 0))
                For ScheduleState.EmployeeSlot = 1 To ScheduleState.DayHourCounts.GetUpperBound(1)
                    If ScheduleState.DayHourCounts(ScheduleState.DaySlot, ScheduleState.EmployeeSlot, 0) > 100 Then
                        w.Write(ScheduleState.DayHourCounts(ScheduleState.DaySlot, ScheduleState.EmployeeSlot, 0))
                        If ScheduleState.DayHourCounts(ScheduleState.DaySlot, ScheduleState.EmployeeSlot, 4) = 0 Then
                            j = 2
                        Else
                            j = 4
                        End If
                        For h = 1 To j
                            w.Write(ScheduleState.DayHourCounts(ScheduleState.DaySlot, ScheduleState.EmployeeSlot, h))
                        Next h

                    End If
                Next
            End If
        Next
        ' From here relative paths resolve against StartFolder. The old-schedules file is opened by
        ' name only, and Schedules.bak is written there.
        ChDir(ScheduleState.StartFolder)
        If ScheduleState.OldSchedulesFile.Exists Then
            fs2 = New FileStream(ScheduleState.OldSchedulesFile.Name.ToString, FileMode.Open)
            w2 = New BinaryReader(fs2)
            ' The old file is copied one Int32 at a time until its end.
            Do Until fs2.Position = fs2.Length
                w.Write(w2.ReadInt32())
            Loop
            w2.Close()
            fs2.Close()
        End If
        w.Close()
        fs.Close()
        ' The backup is taken after the writer is closed, so it holds the complete file.
        System.IO.File.Copy(ScheduleState.SchedulesFileName, "Schedules.bak", True)
    End Sub

    Private Sub MenuItem23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem23.Click
        ShowBudgetGraph()
    End Sub

    ''' <summary>
    ''' The owned graph opens modeless, and its menu item (MenuItems(3) item 0) is disabled so the
    ''' menu cannot open a second one.
    ''' </summary>
    Private Sub ShowBudgetGraph()
        Dim BudgetGraph As New BudgetPieForm

        AddOwnedForm(BudgetGraph)
        CType(ScheduleState.MenuItems(3), MenuItem).MenuItems(0).Enabled = False
        BudgetGraph.Show()

    End Sub

    Private Sub PrintSchedule()
        ' The ordering dialog is modal here, so it completes before printing.
        Dim Ordering As New OrderingDialog
        Ordering.ShowDialog()
        Dim LastCell, CellCount As Short
        Dim Cells() As String
        Dim CellText As String = ""
        ScheduleState.ScheduleGrid.Focus()
        ' TextArray indexes the ten-column grid as 10*row + col, and RowCount is the last row, so
        ' LastCell is the final cell of that row.
        LastCell = 10 * ScheduleState.RowCount + 9
        ReDim Cells(LastCell)
        CellCount = 0
        For CellIndex As Short = 0 To LastCell
            ' From row 2 on, column 0 and column 1 are joined as "a, b" into one entry, and the
            ' loop skips column 1. Example: cells 20 and 21 form one entry, then 22 follows. Rows
            ' 0 and 1 give 10 entries each and later rows give 9, so RowCount = 3 yields 38.
            If Int(CellIndex / 10) * 10 = CellIndex And CellIndex > 11 Then
                CellText = ScheduleState.ScheduleGrid.get_TextArray(CellIndex) & ", " & ScheduleState.ScheduleGrid.get_TextArray(CellIndex + 1)
                Cells(CellCount) = CellText
                CellIndex += 1
            Else
                Cells(CellCount) = ScheduleState.ScheduleGrid.get_TextArray(CellIndex)
            End If
            CellCount += 1
        Next
        ' Trims Cells to the entries actually filled.
        ReDim Preserve Cells(CellCount - 1)
        SchedulePrinter.PrintWeekSchedule(Cells)
    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        Dim About As New SplashScreen
        About.Cursor = Cursors.Arrow
        About.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Builds one item per ShiftData column 1 to its upper bound, labelled with the number and
    ''' ShiftData(0, i). The choice is cleared, so button 8 does nothing until a shift is picked
    ''' again.
    ''' </summary>
    Private Sub LoadShiftMenu()
        Dim i As Short
        Dim ShiftMenu As New ContextMenu
        Dim ShiftItem As MenuItem
        ShiftIndex = 0
        For i = 1 To ScheduleState.ShiftData.GetUpperBound(1)
            ShiftItem = New MenuItem(i.ToString() & "  " & ScheduleState.ShiftData(0, i))
            ShiftMenu.MenuItems.Add(ShiftItem)
            AddHandler ShiftItem.Click, AddressOf ShiftMenuItem_Click
        Next
        ToolBar1.Buttons(8).DropDownMenu = ShiftMenu
        CheckedShift = Nothing
    End Sub

    Private Sub ShiftMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not CheckedShift Is Nothing Then
            CheckedShift.Checked = False
        End If
        CheckedShift = CType(sender, MenuItem)
        ' MenuItem.Index counts from 0, so adding 1 matches ShiftData's index, which starts at 1.
        ShiftIndex = CheckedShift.Index + 1
        ToolBar1.Buttons(8).ToolTipText = CheckedShift.Text
        CheckedShift.Checked = True
    End Sub

    Private Sub MenuItem24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem24.Click
        Dim Shifts As New ShiftsForm
        Shifts.ShowDialog(Me)
        ' Changed shifts also mark employees as changed, and the dropdown is rebuilt from the new
        ' ShiftData.
        If ScheduleState.ShiftsChanged Then
            ScheduleState.EmployeesChanged = True
            LoadShiftMenu()
        End If
    End Sub

    Private Sub MenuItem25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem25.Click
        ' Same employee and day-number checks as StartSchedule, here before showing the day
        ' schedule dialog.
        If ScheduleState.EmployeeCount <> 0 Then
            Dim CheckPrint As PrintDayForm
            If ScheduleState.SelectedRow <> CInt(Int(Now.ToOADate)) Then
                MsgBox("This trial version is now closing")
                Me.Close()
            Else
                CheckPrint = New PrintDayForm
                CheckPrint.ShowDialog(Me)
            End If
        Else
            MsgBox("You must add employees before you can print Day Schedules")
        End If
    End Sub

    Private Sub MenuItem21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem21.Click
        ' Runs only while GridChanged is set. The grid is refilled for the week date in cell 12 and the
        ' flag cleared. SchedulesChanged has the schedules written at exit.
        If ScheduleState.GridChanged Then
            ScheduleUtils.FillScheduleGrid(CDate(ScheduleState.ScheduleGrid.get_TextArray(12)), ScheduleState.ScheduleGrid.Rows)
            ScheduleState.GridChanged = False
            ScheduleState.SchedulesChanged = True
        End If
    End Sub

    Private Sub UseTemplateItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseTemplateItem.Click
        Dim dayCodes(6) As Integer
        Dim position As Short = 0
        Dim cell As Integer
        Dim dayIndex, column, row As Short
        Dim cellText, DayName As String
        Dim TemplateDialog As New OpenFileDialog()
        Dim value, valueCount As Integer
        Dim values As New ArrayList

        ' Templates are looked up under StartFolder, and that directory stays current after this
        ' handler.
        ChDir(ScheduleState.StartFolder)
        ScheduleState.TemplatesFolder = CurDir.ToString() & "\Templates"
        If Not System.IO.Directory.Exists(ScheduleState.TemplatesFolder) Then
            Directory.CreateDirectory(ScheduleState.TemplatesFolder)
        End If
        TemplateDialog.Filter = "bin files (*.bin)|*bin"
        TemplateDialog.InitialDirectory = ScheduleState.TemplatesFolder
        TemplateDialog.RestoreDirectory = True

        If TemplateDialog.ShowDialog() = DialogResult.OK Then
            Dim slot As Short
            Dim templateReader As BinaryReader
            Dim templateFile As New FileStream(TemplateDialog.FileName, FileMode.Open)
            templateReader = New BinaryReader(templateFile)

            ' All Int32 values are read into memory first and converted back from strings as they
            ' are used.
            Do Until templateFile.Position = templateFile.Length
                values.Add(templateReader.ReadInt32().ToString)
            Loop

            templateReader.Close()
            templateFile.Close()

            valueCount = values.Count
            ScheduleState.GridChanged = True
            position = 0
            ' dayCodes(position) holds the day code of grid column position + 2 for the week now shown.
            Do
                DayName = ScheduleState.ScheduleGrid.get_TextArray(position + 2)
                Select Case DayName

                    Case "Sunday"
                        dayCodes(position) = 10001

                    Case "Monday"
                        dayCodes(position) = 10002

                    Case "Tuesday"
                        dayCodes(position) = 10003

                    Case "Wednesday"
                        dayCodes(position) = 10004

                    Case "Thursday"
                        dayCodes(position) = 10005

                    Case "Friday"
                        dayCodes(position) = 10006

                    Case "Saturday"
                        dayCodes(position) = 10007

                End Select
                position += 1
            Loop Until position = 7
            position = 0
            ' Each value is a day code, an employee key or a slot value, told apart by size as
            ' described on SaveTemplate.
            Do Until position = valueCount
                value = CInt(values(position))
                If value > 10000 Then 'Date (title) downloaded
                    dayIndex = 0
                    ' dayIndex is the position of the day code in dayCodes, so column is the grid column.
                    ' Values land in whatever column that day has this week.
                    Do Until value = dayCodes(dayIndex) Or dayIndex = 7
                        dayIndex += 1
                    Loop
                    ' Day code positions start at 0 and grid columns at 2.
                    column = dayIndex + 2
                    position += 1

                ElseIf value > 100 Then 'Employee data downloaded
                    row = 2
                    ' Looks up the key in RowEmployeeIds rows 2 to RowCount. If no row has it,
                    ' values are skipped up to the next key. Reaching the last value ends the load
                    ' after recomputing totals.
                    Do Until value = ScheduleState.RowEmployeeIds(row) Or row = ScheduleState.RowCount
                        row += 1
                    Loop
                    If value <> ScheduleState.RowEmployeeIds(row) Then
                        Do 'while employee number is not the right one
                            position += 1
                            value = CInt(values(position))
                        Loop Until value > 100 Or position = valueCount - 1
                        If position = valueCount - 1 Then
                            ScheduleUtils.ComputeTotals()
                            ScheduleState.ScheduleGrid.Focus()
                            Exit Sub
                        End If

                    Else
                        ' The row is valid, so the next value starts this employee's slots for the
                        ' current column.
                        position += 1
                    End If

                Else
                    ' Same as 10 * row + day - 9 in SaveTemplate, since the day there is column -
                    ' 1. Example: row 2, column 2 gives 12.
                    cell = 10 * (row - 1) + column
                    ' Slot 1 is the start in quarter hours from midnight, and slot 2 the length.
                    ' Slots 3 and 4 are lunch start and length.
                    ScheduleState.CountTable(cell, 1) = value
                    position += 1
                    slot = 2
                    value = CInt(values(position))

                    ' Reads up to three more slot values, stopping at the next key so the outer
                    ' loop handles it. A record of start and length alone clears the old lunch.
                    Do Until value > 100 Or slot = 5
                        ScheduleState.CountTable(cell, slot) = value
                        slot += 1
                        position += 1
                        ' The last value may be a slot, so reading stops at the end of the list.
                        If position >= valueCount Then
                            Exit Do
                        End If

                        value = CInt(values(position))

                    Loop
                    If slot = 3 Then
                        ScheduleState.CountTable(cell, 3) = 0
                        ScheduleState.CountTable(cell, 4) = 0
                    End If
                    ' Slot values are quarter hours. Example: start 36, length 32, lunch start 48,
                    ' lunch length 2 give 8 hours in HourGrid and "9.0+8.0" in ShiftTable. The
                    ' cell shows 9:00 to 17:30, since the end includes lunch, followed by
                    ' "(L12:00-12:30)".
                    ScheduleState.HourGrid(column - 1, row) = ScheduleState.CountTable(cell, 2) / 4
                    ScheduleState.ShiftTable(1, cell) = Format(ScheduleState.CountTable(cell, 1) / 4, "0.0") & "+" & Format(ScheduleState.CountTable(cell, 2) / 4, "0.0")
                    cellText = Format(TimeSerial(0, ScheduleState.CountTable(cell, 1) * 15, 0), "h:mm t") & "-" & Format(TimeSerial(0, (ScheduleState.CountTable(cell, 1) + ScheduleState.CountTable(cell, 2) + ScheduleState.CountTable(cell, 4)) * 15, 0), "h:mm t")
                    If ScheduleState.CountTable(cell, 4) <> 0 Then
                        cellText = cellText & "  (L" & Format(TimeSerial(0, ScheduleState.CountTable(cell, 3) * 15, 0), "h:mm") & "-" & Format(TimeSerial(0, (ScheduleState.CountTable(cell, 3) + ScheduleState.CountTable(cell, 4)) * 15, 0), "h:mm") & ")"
                    End If
                    ScheduleState.ScheduleGrid.set_TextMatrix(row, column, cellText)
                End If
            Loop


            ' GridChanged set here is what lets the Save item run.
            ScheduleState.GridChanged = True
        End If
        ' Totals are recomputed even when the dialog is cancelled.
        ScheduleUtils.ComputeTotals()
        ScheduleState.ScheduleGrid.Focus()


    End Sub

    Private Sub MenuItem26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem26.Click
        Dim CoverageGraph As New CoverageGraphForm
        AddOwnedForm(CoverageGraph)
        ' Disables graph item 1 while the coverage graph is opened as an owned form.
        CType(ScheduleState.MenuItems(3), MenuItem).MenuItems(1).Enabled = False
        CoverageGraph.Show()
    End Sub

    Private Sub MenuItem27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem27.Click
        Dim PayrollByEmployeeForm As New PayrollBarChart
        AddOwnedForm(PayrollByEmployeeForm)
        ' Disables graph item 2 for the payroll chart, as the other graph handlers do.
        CType(ScheduleState.MenuItems(3), MenuItem).MenuItems(2).Enabled = False
        PayrollByEmployeeForm.Show()
    End Sub

    Private Sub ShowHelpFile()
        ' The help file is found by bare name, so it depends on the current directory, which
        ' AutoSaveDate and UseTemplateItem_Click change.
        Dim strHelp As String = "Belsarel.chm"

        If File.Exists(strHelp) Then

            Help.ShowHelp(Me, strHelp)
        Else
            MsgBox("Your help file is corrupted or missing")
        End If
    End Sub

    Private Sub MenuItem20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem20.Click
        ShowHelpFile()

    End Sub

    Private Sub MenuItem28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem28.Click
        ' Requires the old-schedules file in the current directory and TotalShifts above 20000,
        ' then the same day-number check as StartSchedule.
        If File.Exists(CurDir.ToString() & "\OldSchedules.dat") And ScheduleState.TotalShifts > 20000 Then
            Dim RecallOldSchedule As OldSchedulesDialog
            If ScheduleState.SelectedRow <> CInt(Int(Now.ToOADate)) Then
                MsgBox("This trial version is now closing")
                Me.Close()

            Else
                ' The recall item (MenuItems(0) item 1) is disabled while the modeless dialog is
                ' open.
                CType(ScheduleState.MenuItems(0), MenuItem).MenuItems(1).Enabled = False
                RecallOldSchedule = New OldSchedulesDialog
                AddOwnedForm(RecallOldSchedule)
                RecallOldSchedule.Show()
            End If
        Else
            MsgBox("There are no old Schedules")
        End If
    End Sub
    Private Sub MenuItem29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem29.Click
        Dim HoursChart As New HoursPieChart
        AddOwnedForm(HoursChart)
        ' Disables graph item 3 for the hours chart.
        CType(ScheduleState.MenuItems(3), MenuItem).MenuItems(3).Enabled = False
        HoursChart.Show()
    End Sub

#Region "Toolbar"

    Private Sub ShowEditBox()
        ' When the current row is off screen, TopRow moves to it before the edit box is placed.
        If Not ScheduleState.ScheduleGrid.get_RowIsVisible(ScheduleState.CurrentRow) Then
            ScheduleState.ScheduleGrid.TopRow = ScheduleState.CurrentRow

        End If


        Dim r As Point
        ' Cell coordinates in twips are divided by 15 to get pixels, then offset by the grid's
        ' location on the window.
        r = New Point(CInt(ScheduleState.ScheduleGrid.CellLeft / 15), CInt(ScheduleState.ScheduleGrid.CellTop / 15))
        ScheduleState.CellLocation = r
        ScheduleState.EditBox.Location = New Point(ScheduleState.CellLocation.X + ScheduleState.ScheduleGrid.Location.X, ScheduleState.CellLocation.Y + ScheduleState.ScheduleGrid.Location.Y)
        ScheduleState.EditBox.Visible = True
        If ScheduleState.ClockMode Then ScheduleState.ClockBox.Visible = True

    End Sub

    Private Sub MenuItem30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem30.Click
        Dim Ordering As New OrderingDialog
        ' Here the ordering dialog is modeless, unlike in PrintSchedule.
        Ordering.Show()
    End Sub

#End Region

    ''' <summary>
    ''' Disables the scheduling, operations, edit, graph, printing and old-schedule commands and
    ''' toolbar button 0, then sets ActiveYear to 0.
    ''' </summary>
    Private Sub TrialExpired()
        Me.MenuItem2.Enabled = False
        Me.MenuItem4.Enabled = False
        Me.OperationsMenu.Enabled = False
        Me.EditMenu.Enabled = False
        Me.GraphsMenu.Enabled = False
        Me.MenuItem25.Enabled = False
        Me.MenuItem28.Enabled = False
        ToolBar1.Buttons(0).Enabled = False
        ScheduleState.ActiveYear = 0

        MsgBox("Trial period is over")
    End Sub
End Class
