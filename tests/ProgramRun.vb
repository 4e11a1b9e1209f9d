Imports System.Reflection

''' <summary>
''' Starts the program at ScheduleStartup.Main in a folder of its own and plays a script against
''' it as a user would: each step waits for its window to be open, then acts on it. The steps run
''' on the test's thread, inside the program's own message loops and modal dialogs.
''' </summary>
Public Class ProgramRun
    Public ReadOnly Folder As String
    ''' <summary>Texts of the message boxes the program showed, in order.</summary>
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly steps As New Queue(Of KeyValuePair(Of Func(Of Form), Action(Of Form)))
    Private WithEvents pump As Timer
    Private failure As Exception
    Private acting As Boolean
    Private settling As Form
    Private closing As Boolean
    Private deadline As DateTime
    Private Shared runs As Integer
    Private Shared ReadOnly BoxType As Type = GetType(MessageBox).GetNestedType("MessageBoxForm", BindingFlags.NonPublic)

    ''' <summary>
    ''' Runs in the current folder, which ProgramTest makes fresh for each test: the program takes
    ''' its file paths from the folder it starts in. A second run there is a restart.
    ''' </summary>
    Public Sub New()
        Folder = Directory.GetCurrentDirectory()
    End Sub

    ''' <summary>Waits for an open window of type T, then acts on it.</summary>
    Public Sub OnForm(Of T As Form)(ByVal act As Action(Of T))
        steps.Enqueue(New KeyValuePair(Of Func(Of Form), Action(Of Form))(
            Function() LastOpen(Function(f) TypeOf f Is T),
            Sub(f) act(CType(f, T))))
    End Sub

    ''' <summary>Waits for a message box whose text holds the given text, then answers it.</summary>
    Public Sub OnMessage(ByVal text As String, Optional ByVal answer As DialogResult = DialogResult.OK)
        steps.Enqueue(New KeyValuePair(Of Func(Of Form), Action(Of Form))(
            Function() LastOpen(Function(f) f.GetType() Is BoxType AndAlso BoxText(f).Contains(text)),
            Sub(f) f.DialogResult = answer))
    End Sub

    ''' <summary>
    ''' Waits for one of Mono's common dialogs (file, print), types the file name into it if one is
    ''' given and presses its Save, Open, Print or OK button.
    ''' </summary>
    Public Sub OnCommonDialog(Optional ByVal fileName As String = Nothing)
        steps.Enqueue(New KeyValuePair(Of Func(Of Form), Action(Of Form))(
            Function() LastOpen(Function(f) f.GetType().Name = "DialogForm"),
            Sub(f)
                For Each c As Control In AllControls(f)
                    If fileName IsNot Nothing AndAlso TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then c.Text = fileName
                Next
                For Each c As Control In AllControls(f)
                    If TypeOf c Is Button AndAlso {"Save", "Open", "Print", "OK"}.Contains(c.Text.Replace("&", "")) Then
                        CType(c, Button).PerformClick()
                        Exit For
                    End If
                Next
            End Sub))
    End Sub

    Private Shared Function AllControls(ByVal parent As Control) As List(Of Control)
        Dim found As New List(Of Control)
        For Each c As Control In parent.Controls
            found.Add(c)
            found.AddRange(AllControls(c))
        Next
        Return found
    End Function

    ''' <summary>The start's own first steps: the trial message, then the main window.</summary>
    Public Sub PassTrialMessage()
        OnMessage("Trial period is over")
    End Sub

    ''' <summary>File > Exit.</summary>
    Public Sub ExitProgram()
        OnForm(Of MainForm)(Sub(m) m.MenuItem9.PerformClick())
    End Sub

    ''' <summary>Runs Sub Main with the script and returns when the program has ended.</summary>
    Public Sub Run(Optional ByVal seconds As Integer = 60)
        If runs > 0 Then ResetModules()
        runs += 1
        deadline = DateTime.Now.AddSeconds(seconds)
        AddHandler Application.ThreadException, AddressOf ProgramFailed
        pump = New Timer()
        pump.Interval = 50
        pump.Start()
        Try
            ScheduleStartup.Main()
        Finally
            pump.Stop()
            RemoveHandler Application.ThreadException, AddressOf ProgramFailed
        End Try
        If failure IsNot Nothing Then Throw New Exception("The run failed; messages: " & String.Join(" | ", Messages), failure)
        Assert.True(steps.Count = 0, steps.Count & " steps were not reached; messages: " & String.Join(" | ", Messages))
    End Sub

    ''' <summary>
    ''' Puts the program's modules back as they are when the process starts, so that a second run
    ''' is a restart.
    ''' </summary>
    Private Shared Sub ResetModules()
        For Each t As Type In GetType(MainForm).Assembly.GetTypes()
            If t.IsDefined(GetType(CompilerServices.StandardModuleAttribute), False) Then
                For Each f As FieldInfo In t.GetFields(BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic)
                    If Not f.IsLiteral And Not f.IsInitOnly Then f.SetValue(Nothing, If(f.FieldType.IsValueType, Activator.CreateInstance(f.FieldType), Nothing))
                Next
                If t.TypeInitializer IsNot Nothing Then t.TypeInitializer.Invoke(Nothing, Nothing)
            End If
        Next
    End Sub

    Private Sub pump_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles pump.Tick
        For Each f As Form In Application.OpenForms
            If f.GetType() Is BoxType AndAlso f.Tag Is Nothing Then
                f.Tag = "seen"
                Messages.Add(BoxText(f))
            End If
        Next
        If failure IsNot Nothing Then
            EndAfterFailure()
            Return
        End If
        If acting Then Return
        If DateTime.Now > deadline Then
            Dim open As New List(Of String)
            For Each f As Form In Application.OpenForms
                open.Add(f.GetType().Name & " " & f.Text & If(f.Visible, "", " (hidden)") & If(f.Enabled, "", " (disabled)"))
            Next
            Fail(New TimeoutException("Timed out with " & steps.Count & " steps left; open: " & String.Join(", ", open)))
            Return
        End If
        If steps.Count = 0 Then Return
        Dim target As Form = steps.Peek().Key.Invoke()
        ' A window is acted on once it has stayed open for a tick, when its Load has run.
        If target Is Nothing Or target IsNot settling Then
            settling = target
            Return
        End If
        settling = Nothing
        Dim act As Action(Of Form) = steps.Dequeue().Value
        acting = True
        ' Posted, so that a step that opens a modal window returns this tick and the next step
        ' runs inside that window's loop.
        target.BeginInvoke(New MethodInvoker(Sub()
                                                 acting = False
                                                 Try
                                                     act(target)
                                                 Catch ex As Exception
                                                     Fail(ex)
                                                 End Try
                                             End Sub))
    End Sub

    Private Sub ProgramFailed(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)
        Fail(e.Exception)
    End Sub

    ''' <summary>Keeps the first failure; the next ticks end the program.</summary>
    Private Sub Fail(ByVal ex As Exception)
        If failure Is Nothing Then failure = ex
    End Sub

    ''' <summary>
    ''' Ends the program after a failure: message boxes are answered No, dialogs cancelled and the
    ''' main window closed.
    ''' </summary>
    Private Sub EndAfterFailure()
        ScheduleState.CanClose = True
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
            If f.GetType() Is BoxType Then
                f.DialogResult = DialogResult.No
            ElseIf TypeOf f Is MainForm Then
                If Not closing Then f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                closing = True
            ElseIf f.Modal Then
                f.DialogResult = DialogResult.Cancel
            End If
        Next
    End Sub

    Private Shared Function LastOpen(ByVal test As Func(Of Form, Boolean)) As Form
        Dim found As Form = Nothing
        For Each f As Form In Application.OpenForms
            If f.Visible AndAlso f.Enabled AndAlso f.IsHandleCreated AndAlso test(f) Then found = f
        Next
        Return found
    End Function

    Private Shared Function BoxText(ByVal box As Form) As String
        Return CStr(BoxType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
    End Function

    ''' <summary>Presses a main-toolbar button as a click on it would.</summary>
    Public Shared Sub PressButton(ByVal main As MainForm, ByVal index As Integer)
        Dim bar As ToolBar = main.ToolBar1
        GetType(ToolBar).GetMethod("OnButtonClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(bar, New Object() {New ToolBarButtonClickEventArgs(bar.Buttons(index))})
    End Sub
End Class

''' <summary>
''' Base of the test classes: each test starts in a fresh folder. The move comes before the test
''' method first touches the program, whose file names resolve against the folder it starts in.
''' </summary>
Public MustInherit Class ProgramTest
    Protected Sub New()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "empsched-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Directory.SetCurrentDirectory(folder)
    End Sub
End Class
