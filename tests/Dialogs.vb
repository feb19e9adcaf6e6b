''' <summary>
''' Answers the modal dialogs that a handler opens, and records the URLs that the program hands to
''' the desktop (Process.Start under Mono runs xdg-open from PATH; a script here stands in for it).
''' </summary>
Public Module Dialogs

    Private ReadOnly LaunchLog As String = Path.Combine(Path.GetTempPath(), "evnelor-launch-" & Guid.NewGuid().ToString("N"))

    Sub New()
        Dim Folder As String = LaunchLog & ".bin"
        Directory.CreateDirectory(Folder)
        File.WriteAllText(Path.Combine(Folder, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> '" & LaunchLog & "'" & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(Folder, "xdg-open")).WaitForExit()
        Environment.SetEnvironmentVariable("PATH", Folder & ":" & Environment.GetEnvironmentVariable("PATH"))
    End Sub

    ''' <summary>
    ''' The URLs launched since the last call, waiting up to 5 s for the launcher to write one.
    ''' </summary>
    Public Function Launched() As String()
        Dim Deadline As Date = Now.AddSeconds(5)
        Do Until File.Exists(LaunchLog) OrElse Now > Deadline
            Threading.Thread.Sleep(20)
        Loop
        Threading.Thread.Sleep(100)
        If Not File.Exists(LaunchLog) Then Return New String() {}
        Dim Lines As String() = File.ReadAllLines(LaunchLog)
        File.Delete(LaunchLog)
        Return Lines
    End Function

    Public Sub ForgetLaunches()
        File.Delete(LaunchLog)
    End Sub

    ''' <summary>
    ''' Runs Action; when a form of type T is shown meanwhile (a modal dialog that Action opens),
    ''' runs Reply on it from the dialog's own message loop.
    ''' </summary>
    Public Sub Answer(Of T As Form)(ByVal Reply As Action(Of T), ByVal Action As Action)
        Answer(Function(F) TypeOf F Is T, Sub(F) Reply(CType(F, T)), Action)
    End Sub

    ''' <summary>
    ''' Runs Action and closes the message box that it shows.
    ''' </summary>
    Public Sub CloseMessageBox(ByVal Action As Action)
        Answer(Function(F) F.GetType().Name = "MessageBoxForm", Sub(F) F.Close(), Action)
    End Sub

    Private Sub Answer(ByVal Match As Func(Of Form, Boolean), ByVal Reply As Action(Of Form), ByVal Action As Action)
        Dim Answered As Boolean = False
        Dim Timer As New Timer With {.Interval = 50}
        AddHandler Timer.Tick,
            Sub()
                For Each F As Form In Application.OpenForms
                    If F.Visible AndAlso Match(F) Then
                        Timer.Stop()
                        Answered = True
                        Reply(F)
                        Exit For
                    End If
                Next
            End Sub
        Timer.Start()
        Action()
        Timer.Dispose()
        Assert.True(Answered, "the dialog was not shown")
    End Sub

    ''' <summary>
    ''' Runs a private method of a form, such as an event handler.
    ''' </summary>
    Public Sub Handler(ByVal Target As Object, ByVal Name As String, ByVal ParamArray Args() As Object)
        Target.GetType().GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Target, Args)
    End Sub
End Module
