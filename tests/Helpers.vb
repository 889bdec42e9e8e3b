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

    ''' <summary>Clicks the named buttons of the windows that open next, one after another.</summary>
    Protected Function Answer(ParamArray buttons() As String) As Process
        Dim script = String.Join(" && ", buttons.Select(Function(b) "w=$(timeout 30 xdotool search --sync --onlyvisible --name '^" & b & "$' | head -1) && [ -n ""$w"" ] && xdotool mousemove --window $w 5 5 click 1 && sleep 1"))
        Helpers.Add(Process.Start(New ProcessStartInfo("sh", "-c """ & script & """") With {.UseShellExecute = False}))
        Return Helpers.Last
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

    ''' <summary>
    ''' Whether a window of that name opens within 30 seconds. xdotool matches only names in ASCII
    ''' here, since Mono writes the old window name property in Latin-1.
    ''' </summary>
    Protected Shared Function WindowOpens(ByVal name As String) As Boolean
        Dim search = Process.Start(New ProcessStartInfo("timeout", "30 xdotool search --sync --onlyvisible --name ^" & name & "$") With {.UseShellExecute = False})
        search.WaitForExit()
        Return search.ExitCode = 0
    End Function

    ''' <summary>Whether a process runs whose command line matches.</summary>
    Protected Shared Function Running(ByVal pattern As String) As Boolean
        Dim pgrep = Process.Start(New ProcessStartInfo("pgrep", "-f """ & pattern & """") With {.UseShellExecute = False})
        pgrep.WaitForExit()
        Return pgrep.ExitCode = 0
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
        For Each p In Helpers
            If Not p.HasExited Then p.Kill()
        Next
        If FoundConf Is Nothing Then File.Delete(ConfFile) Else File.WriteAllText(ConfFile, FoundConf)
        SetRunValue(FoundRun)
    End Sub
End Class
