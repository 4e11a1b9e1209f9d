Imports System.Reflection

Public Class WindowTests
    Inherits ProgramTest

    <Fact>
    Public Sub WindowMenuListsTheOpenSchedule()
        Dim run As New ProgramRun()
        Dim visible As Boolean
        Dim listed() As String = Nothing
        ' Mono fills an MdiList menu as it draws it open.
        Dim title As String = ""
        run.PassTrialMessage()
        AddEmployees(run, "Adams,Ann,,12.50")
        OpenSchedule(run, "All", 1)
        run.OnForm(Of MainForm)(Sub(m)
                                    title = m.ActiveMdiChild.Text
                                    visible = m.MenuItem3.Visible
                                    GetType(MenuItem).GetMethod("PopulateWindowMenu", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(m.MenuItem3, Nothing)
                                    listed = m.MenuItem3.MenuItems.Cast(Of MenuItem)().Select(Function(i) i.Text).ToArray()
                                    m.ActiveMdiChild.Close()
                                End Sub)
        run.ExitProgram()
        run.Run()
        Assert.True(visible)
        Assert.StartsWith("All ", title)
        Assert.Contains(listed, Function(t) t.EndsWith(title))
    End Sub

End Class
