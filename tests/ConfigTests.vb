''' <summary>
''' The administrator's tool's jobs (C1-C11 of the job list) and the rules they rest on, through
''' its own Form1.
''' </summary>
Public Class ConfigTests
    Inherits ConfTest

    <Fact>
    Sub C4_LoadShowsSystemConfTheRegistrationAndTheAccounts()
        WriteConf("[TimerMain]", "UseSecond=7500", "EndType=1", "Pos=2", "[User]", "TimerUsers=nobody+root+",
                  "[CanUseTime]", "CanUseHs=20", "CanUseMs=30", "CanUseHe=22", "CanUseMe=15")
        SetRunValue(Nothing)
        Using f As New PCTimerConfig.Form1
            f.Show()
            Assert.Equal("現在、PCTimerは無効です。", f.LabelNow.Text)
            Assert.Equal({2D, 5D, 20D, 30D, 22D, 15D}, {f.UseTimeH.Value, f.UseTimeM.Value, f.ZoneHs.Value, f.ZoneMs.Value, f.ZoneHe.Value, f.ZoneMe.Value})
            Assert.True(f.YesTimeZoneR.Checked And f.CanEZone.Checked)
            Assert.Equal("ログオフ", f.EndTypeCB.Text)
            Assert.Equal("左下", f.PosCBox.Text)
            Assert.Equal({"nobody", "root"}, f.UserCLB.CheckedItems.Cast(Of String))
            Assert.Contains("daemon", f.UserCLB.Items.Cast(Of String))
        End Using
    End Sub

    <Fact>
    Sub C2_ExitEndsTheRunningTimerAfterYesOnly()
        WriteConf("[TimerMain]", "UseSecond=7200", "[User]", "TimerUsers=root+")
        Dim timer = StartTimer()
        Answer("No")
        Dim tool = Start("PCTimerConfig", "/exit")
        Assert.True(tool.WaitForExit(30000))
        Assert.Equal(0, tool.ExitCode)
        Assert.False(timer.HasExited)
        Answer("Yes")
        tool = Start("PCTimerConfig", "/exit")
        Assert.True(tool.WaitForExit(30000))
        Assert.Equal(0, tool.ExitCode)
        Assert.True(timer.WaitForExit(5000))
    End Sub

    <Fact>
    Sub C3_UnrockUnregistersEndsTheTimerThenOpensTheTool()
        WriteConf("[TimerMain]", "UseSecond=7200", "[User]", "TimerUsers=root+")
        SetRunValue(BinDir & "\PCTimer.exe")
        Dim timer = StartTimer()
        Answer("Yes", "OK")
        Start("PCTimerConfig", "/unrock")
        Assert.True(WindowOpens("PCTimer")) ' the first page's tab
        Assert.True(timer.WaitForExit(5000))
        Threading.Thread.Sleep(4000)
        Assert.Null(RunValue())
    End Sub

    <Fact>
    Sub C10_HelpLinkAndHelpButtonShowTheMessageWhenTheFileCannotOpen()
        WriteConf("[TimerMain]", "UseSecond=7200")
        Using f As New PCTimerConfig.Form1
            f.Show()
            Dim clicks = Answer("OK", "OK")
            Invoke(f, "LinkLabel1_LinkClicked", Nothing, Nothing)
            Invoke(f, "Form1_HelpButtonClicked", Nothing, Nothing)
            Assert.True(Clicked(clicks))
        End Using
    End Sub

End Class
