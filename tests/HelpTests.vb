''' <summary>
''' Two scripted runs. One fills in the ordering dialog, reads the total it computes and checks the
''' printed invoice. The other points Mono's help viewer at a shell script that appends its
''' arguments to viewed.txt, and sees a missing help file reported. It then copies the .chm files
''' from the test assembly's folder into the run's folder, expects two successful opens, and reads
''' the version and days left from the About window.
''' </summary>
Public Class HelpTests
    Inherits ProgramTest

    <Fact>
    Public Sub OrderingInvoiceComputesTheTotalAndPrints()
        Dim run As New ProgramRun()
        Dim earlier As HashSet(Of String) = Printed.Before()
        Dim total As String = ""
        run.PassTrialMessage()
        run.OnForm(Of MainForm)(Sub(m) m.MenuItem30.PerformClick())
        run.OnForm(Of OrderingDialog)(Sub(o)
                                          o.TextBox1.Text = "Corner Cafe"
                                          o.TextBox8.Focus()
                                          ' Focus goes into the quantity box and out again, as
                                          ' tabbing would, so any handler run on leaving it has
                                          ' updated Label2 before Label2 is read.
                                          o.TextBox8.Text = "3"
                                          o.Button1.Focus()
                                          total = o.Label2.Text
                                          o.Button1.PerformClick()
                                          o.Close()
                                      End Sub)
        run.ExitProgram()
        run.Run()
        Assert.Equal("$147.00", total)
        ' Mono draws a printer's hundredths of an inch as points, so the right-hand column with the
        ' total falls off the page; the rest of the invoice is there.
        Dim invoice As String = Printed.Since(earlier, 1).Single()
        Assert.Contains("Corner Cafe", invoice)
        Assert.Matches("3 +\S+ 1\.0 license", invoice)
    End Sub

    <Fact>
    Public Sub HelpOpensInTheViewerAndAboutShowsVersionAndDaysLeft()
        Dim run As New ProgramRun()
        Dim about() As String = Nothing
        ' A viewer that notes what it was asked to open.
        File.WriteAllText("viewer", "#!/bin/sh" & vbLf & "echo ""$@"" >> viewed.txt" & vbLf)
        ' WriteAllText creates the script without execute permission, and the viewer must be
        ' runnable.
        Diagnostics.Process.Start("chmod", "+x viewer").WaitForExit()
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", Path.GetFullPath("viewer"))
        run.PassTrialMessage()
        run.OnForm(Of MainForm)(Sub(m) m.MenuItem20.PerformClick())
        ' The fresh folder holds no .chm yet, so the first Help click is refused with this
        ' message.
        run.OnMessage("Your help file is corrupted or missing")
        run.OnForm(Of MainForm)(Sub(m)
                                    For Each help As String In Directory.GetFiles(Path.GetDirectoryName(GetType(HelpTests).Assembly.Location), "*.chm")
                                        File.Copy(help, Path.GetFileName(help))
                                    Next
                                    m.MenuItem20.PerformClick()
                                    ProgramRun.PressButton(m, 9)
                                    m.MenuItem7.PerformClick()
                                End Sub)
        run.OnForm(Of SplashScreen)(Sub(s)
                                        about = {s.lblVersion.Text, s.lbldaysleft.Text}
                                        s.OkButton.PerformClick()
                                    End Sub)
        run.ExitProgram()
        run.Run()
        ' The viewer runs as a separate process, so time is left for it to append before
        ' viewed.txt is read.
        Threading.Thread.Sleep(1000)
        Dim viewed() As String = File.ReadAllLines("viewed.txt")
        Assert.Equal(2, viewed.Length)
        Assert.All(viewed, Sub(v) Assert.EndsWith(".chm", v))
        Assert.Equal({"Version: 1.0.0.0", "0 days left"}, about)
    End Sub

End Class
