Imports System.IO
Imports Microsoft.Win32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test writes its own system.conf and may change the Run value; what was there before is
''' put back afterwards.
''' </summary>
Public MustInherit Class ConfTest
    Implements IDisposable

    Protected Const ConfFile As String = "/.PCTimerSystem/system.conf"
    Protected Const RunKey As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"
    Private ReadOnly FoundConf As String = If(File.Exists(ConfFile), File.ReadAllText(ConfFile), Nothing)
    Private ReadOnly FoundRun As Object = RunValue()
    Private ReadOnly Helpers As New List(Of Process)

    ''' <summary>Writes system.conf: the read test, then the given lines.</summary>
    Protected Sub WriteConf(ParamArray lines() As String)
        Directory.CreateDirectory("/.PCTimerSystem")
        File.WriteAllText(ConfFile, "[Test]" & vbLf & "ReadTest=1" & vbLf & String.Join(vbLf, lines) & vbLf)
    End Sub

    Protected Function ReadConf(ByVal section As String, ByVal key As String) As Integer
        Return PCTimer.Profile.GetPrivateProfileInt(section, key, -99, ConfFile)
    End Function

    ''' <summary>The PCTimerStartUp Run value. Each call opens and closes the key, so that Mono reads
    ''' again what another process wrote; Mono writes a change out within 3 seconds.</summary>
    Protected Shared Function RunValue() As Object
        Using key = Registry.LocalMachine.CreateSubKey(RunKey)
            Return key.GetValue("PCTimerStartUp")
        End Using
    End Function

    Protected Shared Sub SetRunValue(ByVal value As String)
        Using key = Registry.LocalMachine.CreateSubKey(RunKey)
            If value Is Nothing Then key.DeleteValue("PCTimerStartUp", False) Else key.SetValue("PCTimerStartUp", value)
            key.Flush()
        End Using
    End Sub

    ''' <summary>
    ''' A shell function that waits up to 30 seconds for a visible window whose name matches, and
    ''' sets w to it. xdotool is called again each time, since one search ends with an X error when
    ''' a window closes under it. xdotool matches only names in ASCII here, since Mono writes the old
    ''' window name property in Latin-1.
    ''' </summary>
    Private Const FindWindow As String = "find() { for i in $(seq 150); do w=$(xdotool search --onlyvisible --name ""^$1\$"" 2>/dev/null | head -1); [ -n ""$w"" ] && return; sleep 0.2; done; return 1; }" & vbLf

    Protected Function RunScript(ByVal script As String) As Process
        Dim sh = Process.Start(New ProcessStartInfo("sh") With {.UseShellExecute = False, .RedirectStandardInput = True})
        sh.StandardInput.Write(FindWindow & script & vbLf)
        sh.StandardInput.Close()
        Helpers.Add(sh)
        Return sh
    End Function

    ''' <summary>Clicks the named buttons of the windows that open next, one after another.</summary>
    Protected Function Answer(ParamArray buttons() As String) As Process
        Return RunScript(String.Join(" && ", buttons.Select(Function(b) "find '" & b & "' && xdotool mousemove --window $w 5 5 click 1 && sleep 1")))
    End Function

    Protected Shared ReadOnly BinDir As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "bin"))

    ''' <summary>
    ''' Starts a program the README's way from bin/: the timer through the runtime named PCTimer,
    ''' with stubs/ on the PATH, the tool through mono.
    ''' </summary>
    Protected Function Start(ByVal program As String, Optional ByVal args As String = "", Optional ByVal asNobody As Boolean = False) As Process
        Dim command = If(program = "PCTimer", BinDir & "/PCTimer ", "mono ") & program & ".exe " & args
        If asNobody Then command = "runuser -u nobody -- " & command
        Dim si As New ProcessStartInfo(command.Split(" "c)(0), command.Substring(command.IndexOf(" "c) + 1)) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = BinDir}
        si.EnvironmentVariables("PATH") = BinDir & "/../stubs:" & si.EnvironmentVariables("PATH")
        Helpers.Add(Process.Start(si))
        Return Helpers.Last
    End Function

    ''' <summary>Starts the timer and waits until it has written its process id.</summary>
    Protected Function StartTimer() As Process
        Dim timer = Start("PCTimer")
        For i = 1 To 100
            If ReadConf("NowData", "NowProcessID") = timer.Id Then Return timer
            Threading.Thread.Sleep(200)
        Next
        Throw New TimeoutException("the timer did not start")
    End Function

    ''' <summary>Whether a window of that name opens within 30 seconds.</summary>
    Protected Function WindowOpens(ByVal name As String) As Boolean
        Dim search = RunScript("find '" & name & "'")
        search.WaitForExit()
        Return search.ExitCode = 0
    End Function

    ''' <summary>Whether a process runs whose command line matches.</summary>
    Protected Shared Function Running(ByVal pattern As String) As Boolean
        Dim pgrep = Process.Start(New ProcessStartInfo("pgrep", "-f """ & pattern & """") With {.UseShellExecute = False})
        pgrep.WaitForExit()
        Return pgrep.ExitCode = 0
    End Function

    ''' <summary>
    ''' Writes system.conf (Nothing deletes it), starts a program, clicks OK on the message it shows
    ''' and gives its exit code.
    ''' </summary>
    Protected Function ExitCodeAfterOK(ByVal conf As String, ByVal program As String, Optional ByVal args As String = "", Optional ByVal asNobody As Boolean = False) As Integer
        If conf Is Nothing Then File.Delete(ConfFile) Else File.WriteAllText(ConfFile, conf)
        Dim started = Start(program, args, asNobody)
        Assert.True(Clicked(Answer("OK")))
        Assert.True(started.WaitForExit(30000))
        Return started.ExitCode
    End Function

    ''' <summary>Whether Answer found and clicked all its buttons.</summary>
    Protected Shared Function Clicked(ByVal answer As Process) As Boolean
        Return answer.WaitForExit(60000) AndAlso answer.ExitCode = 0
    End Function

    ''' <summary>Calls a handler or other member of a form, private ones included.</summary>
    Protected Shared Function Invoke(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).Invoke(target, args)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Mono sends the closed forms' windows away only when it next handles messages.
        Application.DoEvents()
        For Each p In Helpers
            If Not p.HasExited Then p.Kill()
        Next
        If FoundConf Is Nothing Then File.Delete(ConfFile) Else File.WriteAllText(ConfFile, FoundConf)
        SetRunValue(FoundRun)
    End Sub
End Class
