Public Class StartTests
    Inherits ProgramTest

    <Fact>
    Public Sub StartShowsMainWindowAndExitWritesSettingsAndSchedules()
        Dim run As New ProgramRun()
        Dim menus As New List(Of String)
        Dim newScheduleEnabled As Boolean = True
        run.PassTrialMessage()
        run.OnForm(Of MainForm)(Sub(m)
                                    For Each mi As MenuItem In m.MainMenu1.MenuItems
                                        menus.Add(mi.Text)
                                    Next
                                    Assert.Equal(10, m.ToolBar1.Buttons.Count)
                                    newScheduleEnabled = m.MenuItem2.Enabled
                                    m.MenuItem9.PerformClick()
                                End Sub)
        run.Run()
        Assert.Equal(New String() {"&File", "&Edit", "Operations", "Graphs", "&Tools", "&Window", "Help"}, menus.ToArray())
        Assert.False(newScheduleEnabled)
        Assert.True(File.Exists(Path.Combine(run.Folder, "Rbyte.ini")))
        Assert.True(File.Exists(Path.Combine(run.Folder, "Schedules.dat")))
    End Sub

End Class
