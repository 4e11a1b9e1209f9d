Imports System.Reflection

Public Class GraphTests
    Inherits ProgramTest

    ''' <summary>
    ''' Reads a private instance field by name; if the chart has no such field, GetField returns
    ''' Nothing and the call throws instead of failing an assertion.
    ''' </summary>
    Private Shared Function Field(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target)
    End Function

    ''' <summary>Paints the chart as the window would and returns the picture.</summary>
    Private Shared Function Paint(ByVal chart As Form) As Bitmap
        ' Sized to the client area, so a pixel read from it, such as (170, 110) on the budget pie,
        ' is in client coordinates and must lie inside the area or GetPixel throws.
        Dim picture As New Bitmap(chart.ClientSize.Width, chart.ClientSize.Height)
        Using g As Graphics = Graphics.FromImage(picture)
            ' A new Bitmap starts fully transparent, so it is cleared to white to give the
            ' background a window would show.
            g.Clear(Color.White)
            ' OnPaint is protected, so it is invoked by reflection with the bitmap's Graphics; the
            ' chart's own drawing code runs and draws into the picture instead of onto the screen.
            chart.GetType().GetMethod("OnPaint", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(chart, New Object() {New PaintEventArgs(g, chart.ClientRectangle)})
        End Using
        Return picture
    End Function

    ''' <summary>A right-click on the chart: its context menu pops up.</summary>
    Private Shared Function PopUp(ByVal menu As ContextMenu) As String()
        ' Invoking the protected OnPopup raises the Popup event, so any handler that fills or
        ' changes the items runs just as it does on a right-click.
        GetType(Menu).Assembly.GetType("System.Windows.Forms.ContextMenu").GetMethod("OnPopup", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(menu, New Object() {EventArgs.Empty})
        Return menu.MenuItems.Cast(Of MenuItem)().Select(Function(i) i.Text).ToArray()
    End Function

    <Fact>
    Public Sub EachGraphDrawsFromTheDataAndThePayrollAndHoursChartsSort()
        Dim run As New ProgramRun()
        Dim earlier As HashSet(Of String) = Printed.Before()
        Dim shares() As String = Nothing, budgetColor As Color
        Dim coverage() As Short = Nothing
        Dim payNames() As String = Nothing, sortedPayNames() As String = Nothing
        Dim payMenu() As String = Nothing
        Dim hoursMenus As New List(Of String())
        Dim hours() As Single = Nothing, sortedDays() As String = Nothing
        ' These calls only queue steps. Nothing runs until run.Run, and then each step waits for
        ' its window before acting, in the order queued.
        run.PassTrialMessage()
        ' Budgets of 500 and 1500 total 2000, which gives the 25.0% and 75.0% shares asserted
        ' below.
        AddDepartments(run, {"Bar", "Kitchen"}, {"500", "1500"})
        AddEmployees(run, "Adams,Ann,Bar,12.50", "Brown,Bob,Kitchen,450.00S", "Cole,Cid,Bar,10.00")
        run.OnForm(Of MainForm)(Sub(m) m.MenuItem23.PerformClick())
        run.OnForm(Of BudgetPieForm)(Sub(f)
                                         budgetColor = Paint(f).GetPixel(170, 110)
                                         shares = CType(Field(f, "dept"), String())
                                         ' LastOpen skips disabled windows, so if the chart keeps
                                         ' the main window disabled, the next MainForm step is
                                         ' reached only once the chart closes.
                                         f.Close()
                                     End Sub)
        OpenSchedule(run, "All", 1)
        run.OnForm(Of MainForm)(Sub(m)
                                    Dim s As SchedulerForm = CType(m.ActiveMdiChild, SchedulerForm)
                                    ' Column 2 is the Monday, where Adams and Cole both work, and
                                    ' column 3 has Adams alone; this gives the 16 and 8 hours
                                    ' checked on the hours chart.
                                    EnterShift(s, 2, 2, "9+8")
                                    EnterShift(s, 2, 3, "9+8")
                                    EnterShift(s, 4, 2, "13+8")
                                    ClickCell(s, 2, 2)
                                    m.MenuItem26.PerformClick()
                                End Sub)
        run.OnForm(Of CoverageGraphForm)(Sub(f)
                                             Paint(f)
                                             ' farr holds one count per quarter hour of the day.
                                             ' Index 53 is 1 because Adams is at lunch while Cole
                                             ' has started, and index 60 is 2 with both on duty.
                                             coverage = CType(Field(f, "farr"), Short())
                                             f.Close()
                                         End Sub)
        run.OnForm(Of MainForm)(Sub(m) m.MenuItem27.PerformClick())
        run.OnForm(Of PayrollBarChart)(Sub(f)
                                           Paint(f)
                                           ' ToArray keeps a copy of the unsorted order, even if
                                           ' sorting later rearranges the same array in place.
                                           payNames = CType(Field(f, "nameTitle"), String()).ToArray()
                                           payMenu = PopUp(f.ctmPrint)
                                           ' Item 1 sorts by pay, highest first: Brown's 450.00
                                           ' comes ahead of Adams's 12.50 and Cole's 10.00.
                                           f.ctmPrint.MenuItems(1).PerformClick()
                                           sortedPayNames = CType(Field(f, "nameTitle"), String())
                                           f.ctmPrint.MenuItems(0).PerformClick()
                                           f.Close()
                                       End Sub)
        run.OnForm(Of MainForm)(Sub(m) m.MenuItem29.PerformClick())
        run.OnForm(Of HoursPieChart)(Sub(f)
                                         Paint(f)
                                         hoursMenus.Add(PopUp(f.ChartMenu))
                                         ' Only the second popup's items are asserted, which
                                         ' checks that showing the menu again leaves the same two
                                         ' items.
                                         hoursMenus.Add(PopUp(f.ChartMenu))
                                         hours = CType(Field(f, "dayHours"), Single()).ToArray()
                                         ' Item 1 sorts by hours, so the Monday with 16 hours
                                         ' comes first.
                                         f.ChartMenu.MenuItems(1).PerformClick()
                                         sortedDays = CType(Field(f, "dayNames"), String())
                                         f.ChartMenu.MenuItems(0).PerformClick()
                                         f.Close()
                                     End Sub)
        run.OnForm(Of SchedulerForm)(Sub(s) s.Close())
        run.OnMessage("Do you want to save changes to the Schedule?", DialogResult.No)
        run.ExitProgram()
        run.Run()

        Assert.Equal({"0.0%", "75.0%", "25.0%"}, shares)
        Assert.Equal(Color.RoyalBlue.ToArgb(), budgetColor.ToArgb())
        ' Adams on duty in quarter hours 36 to 71 less the lunch 52 to 55, Cole 52 to 87 less 68 to 71.
        Assert.Equal({0S, 1S, 1S, 2S, 1S, 1S, 0S}, {coverage(35), coverage(36), coverage(53), coverage(60), coverage(69), coverage(87), coverage(88)})
        Assert.Equal({"Adams,A", "Brown,B", "Cole,C"}, payNames)
        Assert.Equal({"Print grayscale", "Sort by pay"}, payMenu)
        Assert.Equal({"Brown,B", "Adams,A", "Cole,C"}, sortedPayNames)
        Assert.Equal({"Print HatchStyle", "Sort by Hours"}, hoursMenus(1))
        Assert.Equal({16.0F, 8.0F, 0.0F}, hours.Take(3).ToArray())
        Assert.StartsWith("Monday", sortedDays(0))
        ' Waits for at least two new jobs and returns them in write order, so the payroll print
        ' comes before the hours chart's.
        Dim prints() As String = Printed.Since(earlier, 2)
        Assert.Matches("Brown,B +\$450\.00", prints(0))
        Assert.Matches("Monday.*16\.00", prints(1))
        Assert.Contains("Total hours: 24.00", prints(1))
    End Sub

End Class
