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
    Private ReadOnly FoundRun As Object = Registry.LocalMachine.CreateSubKey(RunKey).GetValue("PCTimerStartUp")
    Private ReadOnly Helpers As New List(Of Process)

    ''' <summary>Writes system.conf: the read test, then the given lines.</summary>
    Protected Sub WriteConf(ParamArray lines() As String)
        Directory.CreateDirectory("/.PCTimerSystem")
        File.WriteAllText(ConfFile, "[Test]" & vbLf & "ReadTest=1" & vbLf & String.Join(vbLf, lines) & vbLf)
    End Sub

    Protected Function ReadConf(ByVal section As String, ByVal key As String) As Integer
        Return PCTimer.Profile.GetPrivateProfileInt(section, key, -99, ConfFile)
    End Function

    Protected Function RunValue() As Object
        Return Registry.LocalMachine.CreateSubKey(RunKey).GetValue("PCTimerStartUp")
    End Function

    Protected Sub SetRunValue(ByVal value As String)
        With Registry.LocalMachine.CreateSubKey(RunKey)
            If value Is Nothing Then .DeleteValue("PCTimerStartUp", False) Else .SetValue("PCTimerStartUp", value)
        End With
    End Sub

    ''' <summary>Clicks the named buttons of the windows that open next, one after another.</summary>
    Protected Function Answer(ParamArray buttons() As String) As Process
        Dim script = String.Join("; ", buttons.Select(Function(b) "w=$(timeout 30 xdotool search --sync --onlyvisible --name '^" & b & "$' | head -1); xdotool mousemove --window $w 5 5 click 1; sleep 1"))
        Helpers.Add(Process.Start(New ProcessStartInfo("sh", "-c """ & script & """") With {.UseShellExecute = False}))
        Return Helpers.Last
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
