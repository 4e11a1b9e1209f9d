Imports System.IO
Imports System.Security.Cryptography
''' <summary>
''' State shared by the main window, the schedule window and the dialogs. Arrays that are written
''' before any ReDim start at the sizes their first writers need.
''' </summary>
Module ScheduleState

    ''' <summary>
    ''' One employee as ParseEmployeeRecords splits it. ContactDetails joins the address, city,
    ''' state, zip code and phone fields; ListedName is the name as listed.
    ''' </summary>
    Public Structure EmployeeRecord
        Public LastName As String
        Public FirstName As String
        Public MiddleInitial As String
        ''' <summary>
        ''' Text that OldSchedulesDialog turns into a number with CInt and matches against the
        ''' employee keys in OldSchedules.dat, which run from 101 to 19999, so it must hold digits
        ''' in that range for the employee to show up under a past day.
        ''' </summary>
        Public EmployeeId As String
        Public Department As String
        Public Pay As String
        Public Availability As String
        Public ZipCode As String
        Public ContactDetails As String
        Public ListedName As String
    End Structure

#Region "Files"
    Public StartFolder As String
    Public TemplatesFolder As String
    Public SchedulesFileName As String = "Schedules.dat"
    Public EmployeesFile As New FileInfo("Employees.dat")
    ''' <summary>
    ''' Refers to the same relative file name that OldSchedulesDialog opens with FileMode.Open, so
    ''' that dialog cannot load when the file is not there.
    ''' </summary>
    Public OldSchedulesFile As New FileInfo("OldSchedules.dat")
    ' The employee file is encrypted with this fixed key and IV.
    Public Cipher As SymmetricAlgorithm = New RijndaelManaged
    Public KeyBytes() As Byte = {83, 99, 104, 101, 100, 117, 108, 101, 69, 109, 112, 108, 111, 121, 101, 101}
    Public InitVector() As Byte = {49, 53, 51, 57, 50, 48, 48, 52, 83, 104, 105, 102, 116, 115, 48, 49}
#End Region

#Region "Employees and departments"
    Public EmployeeFileText As String
    Public DetailsMode As String
    ''' <summary>
    ''' One comma-separated line per employee, used from index 1 on. Field 4 is the department, and
    ''' the department tests read it back to check that a reassignment reached the stored line as
    ''' well as the parsed record.
    ''' </summary>
    Public EmployeeLines() As String
    ''' <summary>
    ''' Filled from index 1 to EmployeeCount. OldSchedulesDialog walks exactly that range, so
    ''' element 0 is never treated as an employee.
    ''' </summary>
    Public EmployeeRecords() As EmployeeRecord
    Public RecordFields() As String
    Public EmployeeCount As Short
    Public LastEmployeeId As Short
    Public SelectedRecord As Short
    Public LastListed As Short
    Public ListedRecords() As Short
    Public EditedAvailability As String
    Public SalaryText As String
    ' (0) is the employee list's department filter, (1) the department of the employee last saved.
    Public DepartmentFilter(1) As String
    ''' <summary>
    ''' Slot 0 stays Nothing and departments fill slots 1 to 9, which is why the department dialog
    ''' refuses a tenth. When departments are deleted the array shrinks, down to the single empty
    ''' slot 0 when none are left.
    ''' </summary>
    Public DepartmentNames(9) As String
    ''' <summary>
    ''' Parallel by index to DepartmentNames: the tests read Kitchen's new budget of 900 at index 1,
    ''' which is where its name sits after Hall is deleted.
    ''' </summary>
    Public DepartmentBudgets(9) As Single
    Public DeletedDepartment As String
    ''' <summary>
    ''' The first index picks the text: 0 is the drop-down label and 1 is the grid cell text.
    ''' Presets sit at second index 1 up to its upper bound. ShiftsForm splits every such cell text
    ''' at its "+" when it loads, so each one must hold text. On OK it ReDims the array to (2,
    ''' count), and row 2 is left unwritten.
    ''' </summary>
    Public ShiftData(2, 9) As String
#End Region

#Region "Settings"
    Public SettingValues() As Short
    Public FirstDayOfWeek As FirstDayOfWeek
    Public AutoLunch As Boolean
    Public LunchOffset As Short
    Public LunchAfterHours As Single
    Public LunchMinutes As Short
#End Region

#Region "Schedules"
    Public DayHourCounts(40, 5, 4) As Integer
    Public TotalShifts As Integer
    Public DayTotal As Integer
    Public WeekTotal As Integer
    Public DaySlot As Integer
    Public EmployeeSlot As Integer
    Public ValueSlot As Integer
    Public SelectedRow As Integer
    Public ActiveYear As Integer
    Public ScheduleDate As Date
    Public ScheduleTitle As String
    Public DepartmentIndex As Short
    Public HourGrid(10, 60) As Single
    Public RowEmployeeIds(60) As Integer
    Public RowSalaries() As Single
    Public ShiftTable(,) As String
    Public CountTable(,) As Integer
    Public RowCount As Short
    Public CurrentCell As Short
    Public RowHeightTwips As Integer
    Public CurrentCol As Short
    Public CurrentRow As Short
    Public WeekHours As Single
    Public SalaryTotal As Single
    Public EnteredHours As Single
    Public EnteredText As String
    Public PrintSource As Short
#End Region

#Region "Windows"
    Public EmployeeListWindow As Form
    Public ScheduleWindow As Form
    Public ShiftsDialog As Form
    Public ScheduleGrid As AxMSFlexGridLib.AxMSFlexGrid
    Public EditBox As Control
    Public ClockBox As Control
    Public PayValueLabel As Label
    Public BudgetValueLabel As Label
    Public MainToolBar As ToolBar
    Public ToolBarButtons() As ToolBarButton
    Public ButtonImages(12) As Bitmap
    ''' <summary>
    ''' OldSchedulesDialog re-enables the second item under MenuItems(0) as that dialog closes.
    ''' </summary>
    Public MenuItems(6) As MenuItem
    Public CellSize As Size
    Public CellLocation As Point
    Public ScheduleWindowSize As Size
    Public ScheduleWindowLocation As Point
#End Region

#Region "Flags"
    Public CanClose As Boolean = True
    Public EmployeesChanged As Boolean
    Public SettingsChanged As Boolean
    Public SchedulesChanged As Boolean
    Public GridChanged As Boolean
    Public IsLoaded As Boolean
    Public ClockMode As Boolean
    Public ScheduleChosen As Boolean
    ''' <summary>
    ''' ShiftsForm clears it on load and sets it only when OK saves an edited preset list. After
    ''' that dialog closes, it tells whether ShiftData was rebuilt.
    ''' </summary>
    Public ShiftsChanged As Boolean
#End Region

End Module
