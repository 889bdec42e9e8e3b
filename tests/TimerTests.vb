''' <summary>
''' The timer's jobs (T1-T9 of the job list) and the rules they rest on, through its own Form1.
''' </summary>
Public Class TimerTests
    Inherits ConfTest

    <Fact>
    Sub T4_LoadTakesTheRemainingTimeTheEndTypeAndTheCorner()
        WriteConf("[TimerMain]", "UseSecond=7200", "EndType=3", "Pos=0", "[User]", "TimerUsers=a+root+", "[NowData]", "LastUseTime=1800")
        Using f As New PCTimer.Form1
            f.Show()
            Assert.Equal("00:30:00", f.sTimer.Text)
            Assert.Equal("Until it Hibernation:", f.Label1.Text)
            Assert.Equal(New Point(50, 50), f.Location)
            Assert.Equal(Process.GetCurrentProcess.Id, ReadConf("NowData", "NowProcessID"))
        End Using
    End Sub

    <Fact>
    Sub T7_AtZeroTheTimeIsSavedAndShutdownRunsAgainAndAgain()
        WriteConf("[TimerMain]", "UseSecond=7200", "EndType=1", "[User]", "TimerUsers=root+", "[NowData]", "LastUseTime=2")
        Dim timer = Start("PCTimer")
        For Each i In {1, 2}
            Dim line = timer.StandardOutput.ReadLineAsync()
            Assert.True(line.Wait(30000))
            Assert.Equal("shutdown.exe /l", line.Result)
        Next
        Assert.Equal(0, ReadConf("NowData", "LastUseTime"))
    End Sub

End Class
