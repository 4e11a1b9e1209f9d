' Shows a splash window over the main form while that form is disabled. ShowSplash records the
' form, disables it, makes it the owner, shows the splash and starts Timer1; the first tick stops
' the timer, re-enables the form and closes the splash. CloseIfReady re-enables the form and
' closes only when Timer1 is off.
Imports System.Drawing.Printing
Imports System.Drawing.Text

Partial Public Class SplashScreen

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub


    Private Sub SplashScreen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        lblVersion.Text = lblVersion.Text & GetType(MainForm).Assembly.GetName().Version.ToString()
        ' The logo loads from a resource embedded in the assembly under this type's namespace.
        LogoPictureBox.Image = New Bitmap(Me.GetType(), "untitled.bmp")
        If Me.Cursor Is Cursors.Arrow Then
            lbldaysleft.Text = ScheduleState.ActiveYear.ToString & " days left"
            OkButton.Visible = True
        End If

    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        Me.Close()
    End Sub

    Public Sub CloseIfReady()

        If Timer1.Enabled = False Then
            aWin.Enabled = True
            Me.Close()
        End If


    End Sub
    Private aWin As MainForm
    Public Sub ShowSplash(ByVal argument As MainForm)
        aWin = argument
        aWin.Enabled = False
        Me.Owner = aWin
        Me.Show()
        Me.Refresh()
        Me.Timer1.Enabled = True

    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        aWin.Enabled = True
        Me.Hide()
        Me.Close()
    End Sub


End Class
