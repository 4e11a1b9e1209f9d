Public Class OptionsForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'declare variables
    Dim wkStart As Short
    ''' <summary>
    ''' Left at its default of 1 January, year 1, which is a Monday, so the Load loop adds Monday
    ''' through Saturday after Sunday.
    ''' </summary>
    Dim aDate As Date
    Dim sDay As String
    Dim sDate As String
    Dim fClick As Boolean = False
    Dim fInit As Boolean

    ''' <summary>
    ''' The list ends up Sunday to Saturday, so index n matches DayOfWeek value n. SettingValues(1)
    ''' holds that index plus 1 and must be 1 to 7. SettingValues(7) must be 0 to 3, for 12, 9, 6 or 3
    ''' months. An out-of-range value makes setting SelectedIndex throw.
    ''' </summary>
    Private Sub OptionsForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'get the first few days of the week for first day
        'of week list
        'sday receives sunday
        sDay = CType(System.DayOfWeek.Sunday, DayOfWeek).ToString
        'add the day of week to list box
        DayListBox.Items.Add(sDay)
        'set counter to 1
        wkStart = 1
        'do loop six more times
        Do

            'sday receives the name of the next day
            sDay = aDate.DayOfWeek.ToString
            'add the day of week to list box
            Me.DayListBox.Items.Add(sDay)
            'increment date by one to retrieve the next day
            aDate = aDate.AddDays(1)
            'increment counter
            wkStart = CType(wkStart + 1, Short)
        Loop Until wkStart > 6

        'set first day of week list box selection to user preference
        Me.DayListBox.SelectedIndex = (ScheduleState.SettingValues(1) - 1)
        'set default schedule orientation
        If ScheduleState.SettingValues(2) = 1 Then Me.rbLandscape.Checked = True Else Me.PortraitRadio.Checked = True
        'set purge after combo box selection to user preference
        Me.PurgeComboBox.SelectedIndex = ScheduleState.SettingValues(7)

        'allow changing the first day of week only when no schedule is open
        If ScheduleState.ScheduleWindow Is Nothing And ScheduleState.ShiftsDialog Is Nothing Then
            Me.DayListBox.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Sets SettingsChanged even when no value changed.
    ''' </summary>
    Private Sub writeOptionSettings()

        'mark the settings as modified
        ScheduleState.SettingsChanged = True

        'if the user is changing first day of week, then change moveable dates
        If ScheduleState.SettingValues(1) <> DayListBox.SelectedIndex + 1 Then
            ' Must stay ahead of the assignment to SettingValues(1) below, since the test compares
            ' against the old stored day.
            ScheduleState.SelectedRow = 20000
        End If


        'set user first day of week variable to value in list box
        'plus 1 because list box is zero relative
        ScheduleState.SettingValues(1) = DayListBox.SelectedIndex + 1
        'set days to purge variable
        ScheduleState.SettingValues(7) = PurgeComboBox.SelectedIndex
        'if user selected portrait
        If Me.PortraitRadio.Checked Then
            'set global to spreadsheet orientation
            ScheduleState.SettingValues(2) = 0
        Else
            'set global to spreadsheet orientation
            ScheduleState.SettingValues(2) = 1
        End If

    End Sub

    Private Sub OkButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OkButton.Click
        writeOptionSettings()
        'after setting preference variables, close the form
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without calling writeOptionSettings, so nothing is stored.
    ''' </summary>
    Private Sub Cncl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cncl.Click
        'on cancel button click close the form
        Me.Close()
    End Sub

End Class
