''' <summary>
''' Drives the whole program through a ProgramRun: a form handler answers the open box after a
''' delay, then queues a handler for the main window that records its state and clicks MenuItem9.
''' Captured values are asserted only after Run returns, along with the two files expected in the
''' run folder.
''' </summary>
Public Class StartTests
    Inherits ProgramTest

    <Fact>
    Public Sub StartShowsMainWindowAndExitWritesSettingsAndSchedules()
        Dim run As New ProgramRun()
        Dim menus As New List(Of String)
        Dim newScheduleEnabled As Boolean = True
        Dim splashLeft As Boolean = True
        ' Answered after the splash's 1600 ms timer has fired while the box is open.
        run.OnMessage("Trial period is over", DialogResult.None)
        run.OnForm(Of Form)(Sub(box)
                                ' Two seconds outlasts the 1600 ms timer, so the splash has acted
                                ' before OK is set.
                                Dim answerAt As DateTime = DateTime.Now.AddSeconds(2)
                                Do While DateTime.Now < answerAt
                                    ' DoEvents keeps messages pumping so the timer can fire during
                                    ' this wait.
                                    Application.DoEvents()
                                Loop
                                box.DialogResult = DialogResult.OK
                                ' Queued only now: the splash's timer enables the main window.
                                run.OnForm(Of MainForm)(Sub(m)
                                                            ' True here means a splash screen was still visible
                                                            ' when the main window appeared.
                                                            splashLeft = Application.OpenForms.OfType(Of SplashScreen)().Any(Function(f) f.Visible)
                                                            For Each mi As MenuItem In m.MainMenu1.MenuItems
                                                                If mi.Visible Then menus.Add(mi.Text)
                                                            Next
                                                            Assert.Equal(10, m.ToolBar1.Buttons.Count)
                                                            newScheduleEnabled = m.MenuItem2.Enabled
                                                            m.MenuItem9.PerformClick()
                                                        End Sub)
                            End Sub)
        run.Run()
        Assert.Equal(New String() {"&File", "&Edit", "Operations", "Graphs", "&Tools", "Help"}, menus.ToArray())
        Assert.False(splashLeft)
        Assert.False(newScheduleEnabled)
        Assert.True(File.Exists(Path.Combine(run.Folder, "Rbyte.ini")))
        Assert.True(File.Exists(Path.Combine(run.Folder, "Schedules.dat")))
    End Sub

End Class
