' Loads settings and the encrypted employee file into the shared ScheduleState at startup, then
' shows the main form until it closes. It also saves employees, loads schedule data into the
' in-memory day grid, archives old schedule data and enables menus. LoadEmployees must run before
' RollOverSchedules, because it sizes DayHourCounts and fills the EmployeeRecords that schedule
' ids are matched against. Employee text is a "+"-separated list of employee lines, then a marker
' line with the last employee id, a department line and a shift line. SaveEmployees writes that
' layout and LoadEmployees reads it back, with lineIndex and shiftCount passing position and
' results between the parse helpers.
Imports System.IO
Imports System.Security.Cryptography
Module ScheduleStartup
    Dim Line1 As String
    ''' <summary>
    ''' Module-wide loop counter, used by LoadSettings, ParseEmployeeRecords and SaveEmployees.
    ''' </summary>
    Dim i As Int16
    ''' <summary>
    ''' Index into EmployeeLines of the record being parsed. ParseDepartments and ParseShifts read
    ''' the record at this index.
    ''' </summary>
    Dim lineIndex As Int16
    ''' <summary>
    ''' Set by ParseShifts to the number of shifts parsed. LoadEmployees then trims ShiftData to it,
    ''' and it stays 0 when the file has no shift record.
    ''' </summary>
    Dim shiftCount As Int16 = 0
    Private Seg(1) As String
    Private deptSeg(20) As String
    Private Bss(10) As String
    ''' <summary>
    ''' Allows LoadEmployees to restore Employees.bak only once per run, so a bad backup cannot
    ''' cause endless retries.
    ''' </summary>
    Dim blnBakEdits As Boolean = False
    ''' <summary>
    ''' Kept between iterations of the RollOverSchedules loop, so the values after an employee id
    ''' are stored only if that id matched a loaded employee.
    ''' </summary>
    Dim blnEmpFound As Boolean = False

    <STAThread()> _
    Public Sub Main()
        ' The current directory is captured here. Later file paths in this module are built from
        ' CurDir or are relative, so they all resolve against it.
        ScheduleState.StartFolder = CurDir().ToString
        ' Index 0 is unused. Settings 1 to 7 match the seven lines read after the header in
        ' LoadSettings.
        ReDim ScheduleState.SettingValues(7)
        LoadSettings()
        ' Settings load first. Employees load next, and the change flag is cleared so that loading
        ' alone does not trigger SaveEmployees.
        LoadEmployees()
        ScheduleState.EmployeesChanged = False
        Dim CustomFrom As New MainForm
        ' ShowDialog blocks, so Main returns only after the form is closed.
        CustomFrom.ShowDialog()
    End Sub

    Public Sub LoadSettings()
        Try
            ' Any failure in this block, such as a missing file, too few lines or a non-numeric
            ' value, goes to the Catch. There the file is deleted and every setting is reset.
            FileOpen(2, "Rbyte.ini", OpenMode.Input)
            ' If the header does not match, no lines are read and all settings stay 0. The range
            ' checks below then turn setting 1 into 2, setting 5 into 8 and setting 6 into 4.
            If LineInput(2) = "[Settings]" Then
                For i = 1 To ScheduleState.SettingValues.GetUpperBound(0)
                    Line1 = LineInput(2)
                    ' Only setting 4 may be negative, so its last two characters are tried first.
                    ' For "=-3", Right gives "-3", which is numeric. For "=5", Right gives "=5",
                    ' which is not numeric, so only the last character "5" is used.
                    If i = 4 Then
                        If IsNumeric(Right(Line1, 2)) Then
                            ScheduleState.SettingValues(i) = CInt(Right(Line1, 2))
                        Else
                            ScheduleState.SettingValues(i) = CInt(Right(Line1, 1))
                        End If
                    Else
                        ScheduleState.SettingValues(i) = CInt(Right(Line1, 1))
                    End If
                Next i
            End If
            FileClose(2)

            ' Out-of-range settings fall back to defaults. With the defaults 0, 8 and 4 the values
            ' below become LunchOffset 0, LunchAfterHours 7 and LunchMinutes 60.
            If ScheduleState.SettingValues(1) > 7 Or ScheduleState.SettingValues(1) < 1 Then 'first day of week
                ScheduleState.SettingValues(1) = 2
            End If
            If ScheduleState.SettingValues(2) > 1 Or ScheduleState.SettingValues(2) < 0 Then
                ScheduleState.SettingValues(2) = 1
            End If
            If ScheduleState.SettingValues(3) = 1 Then
                ScheduleState.AutoLunch = True
            Else
                ScheduleState.AutoLunch = False
            End If

            If ScheduleState.SettingValues(4) < -7 Or ScheduleState.SettingValues(4) > 7 Then
                ScheduleState.SettingValues(4) = 0
            End If
            If ScheduleState.SettingValues(5) < 0 Or ScheduleState.SettingValues(5) > 8 Then
                ScheduleState.SettingValues(5) = 8
            End If
            If ScheduleState.SettingValues(6) < 2 Or ScheduleState.SettingValues(6) > 4 Then
                ScheduleState.SettingValues(6) = 4
            End If
            If ScheduleState.SettingValues(7) < 0 Or ScheduleState.SettingValues(7) > 3 Then
                ScheduleState.SettingValues(7) = 0
            End If

            ' Worked example: settings 4, 5 and 6 of -2, 2 and 3 give LunchOffset -30 minutes,
            ' LunchAfterHours 5.5 and LunchMinutes 45.
            ScheduleState.LunchOffset = CShort(ScheduleState.SettingValues(4) * 15)
            ScheduleState.LunchAfterHours = (CSng(ScheduleState.SettingValues(5)) * 0.25 + 5)
            ScheduleState.LunchMinutes = CShort(ScheduleState.SettingValues(6)) * 15

        Catch
            ' The file is closed before it is deleted, because a failure after FileOpen leaves
            ' file number 2 open.
            If File.Exists(CurDir().ToString & "\Rbyte.ini") Then
                FileClose(2)
                File.Delete(CurDir().ToString & "\Rbyte.ini")
            End If
            ScheduleState.SettingValues(1) = 2 'first day of week
            ScheduleState.SettingValues(2) = 1
            ScheduleState.SettingValues(3) = 1
            ScheduleState.AutoLunch = True
            ScheduleState.SettingValues(4) = 0
            ScheduleState.SettingValues(5) = 8
            ScheduleState.SettingValues(6) = 4
            ScheduleState.SettingValues(7) = 0
            ScheduleState.LunchOffset = 0
            ScheduleState.LunchAfterHours = 7
            ScheduleState.LunchMinutes = 60
            ' Setting this flag marks the rebuilt defaults as changed.
            ScheduleState.SettingsChanged = True
        End Try

    End Sub

    Public Sub LoadEmployees()
        Dim P As Int16
        Dim t1 As Integer = 0
        ScheduleState.EmployeeCount = 0

        Dim fs As FileStream = Nothing
        Try
            Dim cs As CryptoStream
            ' A decryption or read failure jumps to the Catch, which can restore the backup and
            ' call this method again.
            fs = ScheduleState.EmployeesFile.Open(FileMode.Open)
            Dim sr As StreamReader
            Dim Decrypt As ICryptoTransform = ScheduleState.Cipher.CreateDecryptor(ScheduleState.KeyBytes, ScheduleState.InitVector)
            cs = New CryptoStream(fs, Decrypt, CryptoStreamMode.Read)
            sr = New StreamReader(cs)
            ScheduleState.EmployeeFileText = sr.ReadToEnd
            sr.Close()

            ' Very short or empty text is treated as having no employees. Only the department list
            ' is reset, and EmployeeCount stays 0.
            If ScheduleState.EmployeeFileText.Length > 8 Then
                Do
                    t1 = ScheduleState.EmployeeFileText.IndexOf("+", t1)
                    If t1 <> -1 Then
                        ScheduleState.EmployeeCount = ScheduleState.EmployeeCount + 1
                        t1 += "+".Length
                    End If
                Loop While t1 <> -1
                ReDim ScheduleState.EmployeeLines(ScheduleState.EmployeeCount)
                ' The saved text starts with "+", so element 0 is always an empty string and
                ' records start at index 1.
                ScheduleState.EmployeeLines = Split(ScheduleState.EmployeeFileText, "+")
                lineIndex = ScheduleState.EmployeeLines.GetUpperBound(0) + 1
                P = 0
                ' The saved order is employees, marker, departments, shifts. Walking backwards
                ' from the last element therefore parses the shift and department records first,
                ' then stops on the marker. Index 0 and the eight-step limit bound the walk on
                ' unexpected input.
                Do
                    lineIndex -= 1
                    If Mid(ScheduleState.EmployeeLines(lineIndex), 1, 4) = "Depa" Then
                        ParseDepartments()
                    End If
                    If Mid(ScheduleState.EmployeeLines(lineIndex), 1, 5) = "Shift" Then
                        ParseShifts()
                    End If
                    P += 1
                Loop Until Mid(ScheduleState.EmployeeLines(lineIndex), 1, 9) = "GDixRybte" Or lineIndex = 0 Or P = 8

                ' The marker line is "GDixRybte,<id>", so field 1 holds the last employee id. That
                ' id is kept only when it is numeric.
                Seg = Split(ScheduleState.EmployeeLines(lineIndex), ",")
                If IsNumeric(Seg(1)) Then ScheduleState.LastEmployeeId = CInt(Seg(1))

                ' The employees sit at 1..lineIndex-1. Trimming to EmployeeCount drops the marker and
                ' the records after it.
                ScheduleState.EmployeeCount = lineIndex - 1
                ReDim Preserve ScheduleState.EmployeeLines(ScheduleState.EmployeeCount)
                ReDim Preserve ScheduleState.ShiftData(2, shiftCount)
                ReDim ScheduleState.EmployeeRecords(ScheduleState.EmployeeCount)
                ReDim ScheduleState.ListedRecords(ScheduleState.EmployeeCount)
                ' DayHourCounts holds 40 day slots and 4 values per employee. Its employee
                ' dimension is EmployeeCount+5, capped at 60. For example, 12 employees give
                ' (40,17,4) and 70 employees give (40,60,4).
                If (ScheduleState.EmployeeCount + 5) > 60 Then
                    ReDim ScheduleState.DayHourCounts(40, 60, 4)
                Else
                    ReDim ScheduleState.DayHourCounts(40, ScheduleState.EmployeeCount + 5, 4)
                End If
                ' Sorting puts the empty element 0 first, so the employees at 1..EmployeeCount end
                ' up ordered by their leading last-name field.
                Array.Sort(ScheduleState.EmployeeLines)
                ParseEmployeeRecords()

                ' The decrypted text is discarded once it has been split. SaveEmployees rebuilds
                ' it from EmployeeLines.
                ScheduleState.EmployeeFileText = ""

            Else
                ReDim ScheduleState.DepartmentNames(0)
            End If

        Catch
            ' A file that failed to decrypt is still open and is closed before it is replaced.
            If Not fs Is Nothing Then fs.Close()
            ' The first failure restores Employees.bak over Employees.dat and retries through the
            ' call below the If.
            If File.Exists("Employees.bak") And blnBakEdits = False Then
                If File.Exists("Employees.dat") Then File.Delete("Employees.dat")
                File.Copy("Employees.bak", "Employees.dat")
                blnBakEdits = True
            Else
                ' When neither data file nor backup exists, the dependent schedule files, the
                ' deletion log and the Templates folder are removed, so the program starts with no
                ' data.
                If Not File.Exists("Employees.bak") And Not File.Exists("Employees.dat") Then
                    If File.Exists(ScheduleState.SchedulesFileName) Then File.Delete(ScheduleState.SchedulesFileName)
                    If File.Exists("Schedules.bak") Then File.Delete("Schedules.bak")
                    If File.Exists("OldSchedules.dat") Then File.Delete("OldSchedules.dat")
                    If File.Exists("RbyteDelLog.txt") Then File.Delete("RbyteDelLog.txt")
                    If Directory.Exists(CurDir().ToString & "\Templates") Then Directory.Delete(CurDir().ToString & "\Templates", True)
                End If

                ' Empty arrays with upper bound 0 are made, so later loops that start at index 1
                ' do nothing. Ids resume from 102.
                ScheduleState.DepartmentNames = New String(0) {}
                ScheduleState.ShiftData = New String(2, 0) {}
                ScheduleState.LastEmployeeId = 102
                Exit Sub
            End If
            LoadEmployees()
        End Try

    End Sub

    ''' <summary>
    ''' Each employee line must have at least 18 comma fields. A shorter line throws, which stops
    ''' parsing at that record and leaves later records empty.
    ''' </summary>
    Public Function ParseEmployeeRecords() As Object
        Try
            For i = 1 To ScheduleState.EmployeeCount
                ScheduleState.RecordFields = Split(ScheduleState.EmployeeLines(i), ",")
                ScheduleState.EmployeeRecords(i).LastName = ScheduleState.RecordFields(0)
                ScheduleState.EmployeeRecords(i).FirstName = ScheduleState.RecordFields(1)
                ScheduleState.EmployeeRecords(i).MiddleInitial = ScheduleState.RecordFields(2)
                ScheduleState.EmployeeRecords(i).EmployeeId = ScheduleState.RecordFields(3)
                ScheduleState.EmployeeRecords(i).Department = ScheduleState.RecordFields(4)
                ScheduleState.EmployeeRecords(i).Pay = ScheduleState.RecordFields(5)
                ScheduleState.EmployeeRecords(i).Availability = ScheduleState.RecordFields(6)
                ScheduleState.EmployeeRecords(i).ZipCode = ScheduleState.RecordFields(7)
                ' ContactDetails holds three lines separated by carriage returns. The first is
                ' field 8. The second is fields 9, 10 and 11 joined with spaces. The third is
                ' field 17, with field 16 in parentheses before it when present.
                ScheduleState.EmployeeRecords(i).ContactDetails = ScheduleState.RecordFields(8) & Chr(13)
                ScheduleState.EmployeeRecords(i).ContactDetails += ScheduleState.RecordFields(9) & " "
                ScheduleState.EmployeeRecords(i).ContactDetails += ScheduleState.RecordFields(10) & " "
                ScheduleState.EmployeeRecords(i).ContactDetails += ScheduleState.RecordFields(11) & Chr(13)
                If ScheduleState.RecordFields(16) <> "" Then
                    ScheduleState.EmployeeRecords(i).ContactDetails += "(" & ScheduleState.RecordFields(16) & ") "
                End If
                ScheduleState.EmployeeRecords(i).ContactDetails += ScheduleState.RecordFields(17)

                ' ListedName takes the form "Last,First M".
                ScheduleState.EmployeeRecords(i).ListedName = ScheduleState.EmployeeRecords(i).LastName & "," & ScheduleState.EmployeeRecords(i).FirstName & " " & ScheduleState.EmployeeRecords(i).MiddleInitial
            Next
        Catch
            Return Nothing
        End Try

    End Function

    Public Sub ArchiveOldSchedules()
        Dim Line1 As Int32
        Dim blnArchiveEmpty As Boolean
        Dim blnKeepSchedules As Boolean = False
        blnArchiveEmpty = False
        Dim checkInt As Int32
        Dim strArchives As String
        Dim fmode As System.IO.FileMode
        Dim objArchivesBw As System.IO.BinaryWriter
        Dim fsArchives As System.IO.FileStream
        Dim objBr As System.IO.BinaryReader
        Dim fs1 As System.IO.FileStream
        Dim objBw As System.IO.BinaryWriter
        Dim fs2 As System.IO.FileStream

        ' Weekday gives today's 1-based position in the week, so going back that many days plus 6
        ' lands on the first day of the previous week. For example, on day 3 of the week it goes
        ' back 9 days. Subtracting 21 moves the cut-off three more weeks earlier.
        Dim checkDate As Date = DateAdd(DateInterval.Day, -1 * (Weekday(Now, ScheduleState.FirstDayOfWeek) + 6), Now.Date)
        checkInt = CInt(checkDate.ToOADate)
        checkInt -= 21

        ' TotalShifts holds the lowest date serial known in the schedules. Archiving runs only
        ' when that date is on or before the cut-off and the data file exists.
        If ScheduleState.TotalShifts <= checkInt And File.Exists(CurDir().ToString & "\Muppet.Dat") Then

            ScheduleState.SchedulesChanged = True
            ' Once archiving has run, everything kept is after the cut-off, so this becomes the
            ' new lowest bound.
            ScheduleState.TotalShifts = checkInt + 1

            strArchives = CurDir.ToString & "\archives.dat"
            If File.Exists(strArchives) Then
                ' Append adds to an existing archive file instead of overwriting it.
                fmode = FileMode.Append
            Else
                fmode = FileMode.Create
            End If

            fs1 = New System.IO.FileStream(CurDir.ToString & "\Muppet.Dat", System.IO.FileMode.Open)
            objBr = New System.IO.BinaryReader(fs1)
            fsArchives = New System.IO.FileStream(strArchives, fmode)
            objArchivesBw = New System.IO.BinaryWriter(fsArchives)
            fs2 = New System.IO.FileStream(CurDir.ToString & "\Muppet2.Dat", System.IO.FileMode.OpenOrCreate)
            objBw = New System.IO.BinaryWriter(fs2)

            ' Values above 20000 are date serials, each followed by its smaller values. A date
            ' after the cut-off goes with its values to Muppet2.Dat, and an older one goes to
            ' archives.dat. A date of the other kind ends an inner loop and is read again.
            Do While fs1.Position <> fs1.Length
                Line1 = objBr.ReadInt32
                Select Case Line1
                    Case Is > checkInt
                        objBw.Write(Line1)
                        If Line1 < ScheduleState.TotalShifts Then ScheduleState.TotalShifts = Line1
                        Do Until fs1.Position = fs1.Length Or Line1 <= checkInt And Line1 >= 20000
                            Line1 = objBr.ReadInt32
                            If Line1 > checkInt Or Line1 < 20000 Then objBw.Write(Line1)
                        Loop
                        ' Moving back 4 bytes, one Int32, puts the old date back so the outer loop
                        ' reads it and sends it down the archive branch.
                        If Line1 <= checkInt And Line1 >= 20000 Then fs1.Position -= 4
                    Case 20000 To checkInt
                        objArchivesBw.Write(Line1)
                        Do Until fs1.Position = fs1.Length Or Line1 > checkInt
                            Line1 = objBr.ReadInt32
                            If Line1 <= checkInt Then objArchivesBw.Write(Line1)
                        Loop
                        If Line1 > checkInt Then fs1.Position -= 4
                End Select
            Loop
            ' The lengths are read before the streams close. An empty keep file means every date
            ' was archived.
            If fs2.Length <> 0 Then blnKeepSchedules = True

            objBw.Close()
            fs2.Close()
            If fsArchives.Length = 0 Then blnArchiveEmpty = True
            objArchivesBw.Close()
            fsArchives.Close()
            objBr.Close()
            fs1.Close()

            ' The source is replaced by the kept data, or removed entirely when nothing was kept.
            File.Delete(CurDir.ToString & "\Muppet.Dat")
            If blnKeepSchedules = True Then
                Rename(CurDir.ToString & "\Muppet2.Dat", CurDir.ToString & "\Muppet.Dat")
            Else
                File.Delete(CurDir.ToString & "\Muppet2.Dat")
            End If

            If blnArchiveEmpty = True Then
                File.Delete(strArchives)
            End If
        End If

    End Sub

    ''' <summary>
    ''' DepartmentNames and DepartmentBudgets must already be at least as large as the pair count.
    ''' They are trimmed afterward.
    ''' </summary>
    Private Sub ParseDepartments()
        Dim seg0 As Int16 = 0
        deptSeg = Split(ScheduleState.EmployeeLines(lineIndex), ",")

        ' After "Depa" the fields come in name, budget pairs. For example, "Depa,Front,120,Back,x"
        ' gives Front with budget 120 and Back with budget 0, because "x" is not numeric.
        For cntr0 As Int16 = 1 To deptSeg.GetUpperBound(0) - 1 Step 2
            seg0 += 1
            ScheduleState.DepartmentNames(seg0) = deptSeg(cntr0)
            If IsNumeric(deptSeg(cntr0 + 1)) Then
                ScheduleState.DepartmentBudgets(seg0) = CSng(deptSeg(cntr0 + 1))
            Else
                ScheduleState.DepartmentBudgets(seg0) = 0
            End If
        Next
        deptSeg = Nothing
        ReDim Preserve ScheduleState.DepartmentNames(seg0)
        ReDim Preserve ScheduleState.DepartmentBudgets(seg0)
    End Sub

    Private Sub ParseShifts()
        ' ShiftData must already have room for up to 9 shifts in its second dimension.
        ' LoadEmployees trims it afterward using shiftCount.
        Bss = Split(ScheduleState.EmployeeLines(lineIndex), ",")
        Dim timesa1 As Single
        Dim timesa2 As Single
        Dim sh1 As Int16
        Dim shiftMax As Int16 = Bss.GetUpperBound(0)

        shiftCount = 1
        Do
            ' Each field is four digits: two for the start and two for the length, both counted in
            ' quarter hours. For example, "3232" gives a start of 8.0 hours and a length of 8.0
            ' hours. The minutes are 480, so row 0 becomes "8:00 A + 8.0hrs" and row 1 becomes
            ' "8.0+8.0".
            timesa1 = CSng(Mid(Bss(shiftCount), 1, 2)) / 4
            timesa2 = CSng(Mid(Bss(shiftCount), 3, 2)) / 4
            sh1 = timesa1 * 60
            ScheduleState.ShiftData(0, shiftCount) = Format(TimeSerial(0, sh1, 0), "h:mm t + ") & Format(timesa2, "0.0hrs")
            ScheduleState.ShiftData(1, shiftCount) = Format(timesa1, "0.0") & "+" & Format(timesa2, "0.0")
            shiftCount += 1
        Loop Until shiftCount = 10 Or shiftCount > shiftMax
        shiftCount -= 1
        Bss = Nothing
    End Sub

    Public Sub SaveEmployees()
        ' Writes only when EmployeesChanged is set, and clears it. Main clears it before the form opens.
        If ScheduleState.EmployeesChanged Then
            Dim cs As CryptoStream
            Dim strSaveString As String
            Dim fs As FileStream
            Dim sh1t As Int16
            Dim lngTimeDate As Short()
            Dim Encrypt As ICryptoTransform = ScheduleState.Cipher.CreateEncryptor(ScheduleState.KeyBytes, ScheduleState.InitVector)
            ' The file is written to a temporary name first. Employees.dat and Employees.bak are
            ' replaced only after encryption has finished.
            fs = New FileStream("mum1.txt", FileMode.Create)
            cs = New CryptoStream(fs, Encrypt, CryptoStreamMode.Write)
            Dim sr As New StreamWriter(cs)

            lngTimeDate = New Short(2) {}

            ScheduleState.EmployeesChanged = False
            ScheduleState.EmployeeFileText = ""

            For i = 1 To ScheduleState.EmployeeCount
                ' This rebuilds the exact "+"-separated layout that LoadEmployees splits.
                ' Employees come first, then the marker with LastEmployeeId, then departments,
                ' then shifts.
                ScheduleState.EmployeeFileText += "+" & ScheduleState.EmployeeLines(i)
            Next
            ScheduleState.EmployeeFileText += "+GDixRybte," & ScheduleState.LastEmployeeId.ToString
            strSaveString = "+Depa"
            For i = 1 To ScheduleState.DepartmentNames.GetUpperBound(0)
                strSaveString &= "," & ScheduleState.DepartmentNames(i) & "," & ScheduleState.DepartmentBudgets(i)
            Next
            ScheduleState.EmployeeFileText += strSaveString
            ' When no shifts exist, the "Shift" record is left out. LoadEmployees then leaves
            ' shiftCount at 0.
            If ScheduleState.ShiftData.GetUpperBound(1) > 0 Then
                strSaveString = "+Shift"
                For i = 1 To ScheduleState.ShiftData.GetUpperBound(1)
                    sh1t = ScheduleState.ShiftData(1, i).IndexOf("+")
                    ' This reverses ParseShifts. For "8.0+8.0", the "+" sits at position 3, both
                    ' halves times 4 give 32, and the stored field is "3232".
                    lngTimeDate(0) = CSng(Left(ScheduleState.ShiftData(1, i), sh1t)) * 4
                    lngTimeDate(1) = CSng(Right(ScheduleState.ShiftData(1, i), ScheduleState.ShiftData(1, i).Length - sh1t - 1)) * 4
                    strSaveString &= "," & Format(lngTimeDate(0), "00") & Format(lngTimeDate(1), "00")
                Next
                ScheduleState.EmployeeFileText += strSaveString
            End If

            sr.Write(ScheduleState.EmployeeFileText)
            sr.Flush()
            ' FlushFinalBlock writes the last padded cipher block. Without it, the file would be
            ' cut short and fail to decrypt on the next load.
            cs.FlushFinalBlock()

            sr.Close()

            If ScheduleState.EmployeesFile.Exists Then
                ScheduleState.EmployeesFile.Delete()
            End If

            If File.Exists("Employees.bak") Then
                File.Delete("Employees.bak")
            End If
            ' The same encrypted output becomes both the backup and the live file. That backup is
            ' what LoadEmployees restores after a failed read.
            File.Copy("mum1.txt", "Employees.bak")

            If File.Exists("Employees.dat") Then
                File.Delete("Employees.dat")
            End If
            Rename("mum1.txt", "Employees.dat")
        End If

    End Sub

    Public Sub RollOverSchedules()
        Dim objBr As BinaryReader
        Dim objBw As BinaryWriter
        Dim lowDate As Int32
        Dim fsSched As FileStream
        Dim fsOld As FileStream
        Dim intVal As Int32
        Dim blnLastOpen As Boolean
        Dim empCtr As Int16

        Try
            ' The first Int32 is the stored lowest date. After it, values of 20000 or more are
            ' date serials, 101 up to just below 20000 are employee ids, and 100 or less are
            ' values belonging to the preceding id.
            fsSched = New FileStream(ScheduleState.SchedulesFileName, FileMode.Open)
            objBr = New BinaryReader(fsSched)
            blnLastOpen = True
            ScheduleState.DaySlot = 0
            ' 80000 is a value above every date handled here. It means no old date has been found
            ' yet.
            lowDate = 80000
            fsOld = New FileStream("OldSchedules.dat", FileMode.Create)
            objBw = New BinaryWriter(fsOld)
            ScheduleState.TotalShifts = objBr.ReadInt32
            ' DayTotal is the date serial of the first day of the current week, with the time
            ' removed. WeekTotal adds 35 days. If the week starts on serial 45000, dates 45000
            ' through 45035 are loaded.
            ScheduleState.DayTotal = CInt(Int(DateAdd("d", 1 - Weekday(Now, CType(ScheduleState.SettingValues(1), FirstDayOfWeek)), Now).ToOADate))
            ScheduleState.WeekTotal = ScheduleState.DayTotal + 35
            ' A file holding only the header has no schedule data. The empty old-data file is
            ' removed.
            If fsSched.Position = fsSched.Length Then
                fsSched.Close()
                objBr.Close()
                fsOld.Close()
                objBw.Close()
                File.Delete(CurDir().ToString & "\OldSchedules.dat")
                ScheduleState.SelectedRow = CInt(Int(Now.ToOADate))
                Exit Sub
            End If
            ' intVal always holds the next value not yet handled. Each branch leaves the following
            ' value in it before the loop tests the stream position.
            intVal = objBr.ReadInt32

            Do
                Select Case intVal
                    ' Dates from the start of this week through 35 days later are loaded into
                    ' DayHourCounts(date, employee, value). Indices must stay inside the bounds
                    ' set in LoadEmployees: 40 dates, EmployeeCount+5 (at most 60) employees, 4
                    ' values.
                    Case ScheduleState.DayTotal To ScheduleState.WeekTotal
                        ScheduleState.EmployeeSlot = 0
                        ScheduleState.ValueSlot = 0
                        ScheduleState.DaySlot += 1
                        ScheduleState.DayHourCounts(ScheduleState.DaySlot, ScheduleState.EmployeeSlot, ScheduleState.ValueSlot) = intVal
                        intVal = objBr.ReadInt32
                    Case 20000 To ScheduleState.DayTotal - 1
                        If intVal < lowDate Then lowDate = intVal
                        Do Until intVal >= ScheduleState.DayTotal Or fsSched.Position = fsSched.Length
                            objBw.Write(intVal)
                            intVal = objBr.ReadInt32
                            If intVal > 20000 And intVal < lowDate Then lowDate = intVal
                        Loop
                        ' When the stream ends on a plain value that was just written to the old
                        ' file, blnLastOpen stops the code after the loop from also storing it in
                        ' the grid.
                        If fsSched.Position = fsSched.Length And intVal < 20000 Then
                            objBw.Write(intVal)
                            blnLastOpen = False
                        End If
                    Case Is > ScheduleState.WeekTotal
                        If fsSched.Position <> fsSched.Length Then
                            objBw.Write(intVal)
                            intVal = objBr.ReadInt32
                        End If
                        Do Until intVal > 20000 Or fsSched.Position = fsSched.Length
                            objBw.Write(intVal)
                            intVal = objBr.ReadInt32
                        Loop
                        If fsSched.Position = fsSched.Length And intVal < 20000 Then
                            objBw.Write(intVal)
                            blnLastOpen = False
                        End If
                    Case Is > 100
                        ' Employee ids that match no loaded employee are dropped, together with
                        ' the values that follow them.
                        blnEmpFound = False
                        For empCtr = 1 To ScheduleState.EmployeeCount
                            If intVal = ScheduleState.EmployeeRecords(empCtr).EmployeeId Then
                                blnEmpFound = True
                                Exit For
                            End If
                        Next
                        ScheduleState.ValueSlot = 0
                        If blnEmpFound Then
                            ScheduleState.EmployeeSlot += 1
                            ScheduleState.DayHourCounts(ScheduleState.DaySlot, ScheduleState.EmployeeSlot, ScheduleState.ValueSlot) = intVal
                        End If
                        intVal = objBr.ReadInt32
                    Case Else
                        If blnEmpFound Then
                            ScheduleState.ValueSlot += 1
                            ScheduleState.DayHourCounts(ScheduleState.DaySlot, ScheduleState.EmployeeSlot, ScheduleState.ValueSlot) = intVal
                        End If
                        intVal = objBr.ReadInt32
                End Select
            Loop While fsSched.Position <> fsSched.Length

            ' The last value read is still pending when the loop ends. It is stored after the
            ' current value slot unless a copy branch has already written it out.
            If blnLastOpen And intVal < 100 Then
                ScheduleState.DayHourCounts(ScheduleState.DaySlot, ScheduleState.EmployeeSlot, ScheduleState.ValueSlot + 1) = intVal
            End If
            ' TotalShifts becomes the lowest date moved to OldSchedules.dat, when at least one
            ' date was moved.
            If Not lowDate = ScheduleState.TotalShifts And Not lowDate = 80000 Then
                ScheduleState.TotalShifts = lowDate
            End If
            objBr.Close()
            fsSched.Close()
            If fsOld.Length = 0 Then
                objBw.Close()
                fsOld.Close()
                File.Delete(CurDir().ToString & "\OldSchedules.dat")
            Else
                objBw.Close()
                fsOld.Close()
            End If
        Catch ex As Exception
            ' The files of a failed read are closed first, so the retry can create OldSchedules.dat
            ' again.
            If Not fsSched Is Nothing Then fsSched.Close()
            If Not fsOld Is Nothing Then fsOld.Close()
            ' The first failure retries from the backup file with a cleared grid. A second failure
            ' gives up, and TotalShifts falls back to the start of the current week.
            If ScheduleState.SchedulesFileName = "Schedules.dat" Then
                ScheduleState.SchedulesFileName = "Schedules.bak"
                Array.Clear(ScheduleState.DayHourCounts, 0, ScheduleState.DayHourCounts.Length)
                RollOverSchedules()
            Else
                ScheduleState.SchedulesFileName = "Schedules.dat"
                ScheduleState.TotalShifts = ScheduleState.DayTotal
                Exit Sub
            End If
            ' A successful load from the backup is flagged as a schedule change.
            ScheduleState.SchedulesChanged = True
        End Try
        ' Both success paths switch back to the main file name and select today's date serial.
        ScheduleState.SchedulesFileName = "Schedules.dat"
        ScheduleState.SelectedRow = CInt(Int(Now.ToOADate))
    End Sub

    Public Sub EnableMenuItems()

        ' Enables items 2 to 4 of the first menu. The loop assumes those indices exist.
        Dim ctr As Int16 = 2
        Do
            ScheduleState.MenuItems(0).MenuItems(ctr).Enabled = True
            ctr += 1
        Loop Until ctr > 4

        ScheduleState.MenuItems(4).MenuItems(0).Enabled = True
        ScheduleState.MenuItems(4).MenuItems(1).Enabled = True
        ScheduleState.MenuItems(3).MenuItems(1).Enabled = True
        ScheduleState.MenuItems(3).MenuItems(2).Enabled = True
        ScheduleState.MenuItems(3).MenuItems(3).Enabled = True

        ' The first item of the first menu and toolbar button 0 are disabled, while toolbar
        ' buttons 1 to 8 are enabled.
        ScheduleState.MenuItems(0).MenuItems(0).Enabled = False
        ScheduleState.MenuItems(1).Enabled = True
        ScheduleState.MainToolBar.Buttons(0).Enabled = False
        ctr = 1
        Do
            ScheduleState.MainToolBar.Buttons(ctr).Enabled = True
            ctr += 1
        Loop Until ctr > 8

    End Sub

End Module
