Imports System.IO

''' <summary>
''' The timer's jobs (T1-T9 of the job list) and the rules they rest on, through its own Form1.
''' </summary>
Public Class TimerTests
    Inherits ConfTest

    ''' <summary>Writes a system.conf for root with the given remaining time and shows Form1.</summary>
    Private Function OpenTimer(ByVal lastUseTime As Integer, ParamArray more() As String) As PCTimer.Form1
        WriteConf({"[TimerMain]", "UseSecond=7200", "[User]", "TimerUsers=root+", "[NowData]", "LastUseTime=" & lastUseTime}.Concat(more).ToArray)
        Dim f As New PCTimer.Form1
        f.Show()
        Return f
    End Function

    Private Shared Sub Tick(ByVal f As PCTimer.Form1)
        Invoke(f, "TimerM_Tick", Nothing, EventArgs.Empty)
    End Sub

    <Fact>
    Sub T1_InfoShowsTheVersionDialogThenExits()
        File.Delete(ConfFile)
        Dim clicks = Answer("OK")
        Dim timer = Start("PCTimer", "/info")
        Assert.True(timer.WaitForExit(30000))
        Assert.True(Clicked(clicks))
        Assert.Equal(0, timer.ExitCode)
    End Sub

    <Fact>
    Sub T2_NoConfNoReadTestOrNoWriteGivesTheMessageAndExit1()
        For Each conf In {Nothing, "[Test]" & vbLf & "ReadTest=0", "[Test]" & vbLf & "ReadTest=1"}
            If conf Is Nothing Then File.Delete(ConfFile) Else File.WriteAllText(ConfFile, conf)
            Dim clicks = Answer("OK")
            ' The last file can be read by anyone but written only by root.
            Dim timer = Start("PCTimer", asNobody:=conf IsNot Nothing AndAlso conf.EndsWith("1"))
            Assert.True(timer.WaitForExit(30000))
            Assert.True(Clicked(clicks))
            Assert.Equal(1, timer.ExitCode)
        Next
    End Sub

    <Fact>
    Sub T3_OnlyANamedUserRunsTheTimer()
        For Each users In {"a+b+", "root", "++root+"}
            WriteConf("[TimerMain]", "UseSecond=7200", "[User]", "TimerUsers=" & users)
            Dim timer = Start("PCTimer")
            Assert.True(timer.WaitForExit(30000))
            Assert.Equal(0, timer.ExitCode)
            Assert.Equal(-99, ReadConf("NowData", "NowProcessID"))
        Next
        WriteConf("[TimerMain]", "UseSecond=7200", "[User]", "TimerUsers=a+root+")
        Assert.False(StartTimer().HasExited)
    End Sub

    <Fact>
    Sub T4_LoadTakesTheRemainingTimeTheEndTypeAndTheCorner()
        Using f = OpenTimer(1800, "[TimerMain]", "EndType=3", "Pos=0")
            Assert.Equal("00:30:00", f.sTimer.Text)
            Assert.Equal("Until it Hibernation:", f.Label1.Text)
            Assert.Equal(New Point(50, 50), f.Location)
            Assert.Equal(Process.GetCurrentProcess.Id, ReadConf("NowData", "NowProcessID"))
        End Using
    End Sub

    <Fact>
    Sub T5_EachSecondCountsDownAndAt300TheWarningShows()
        Using f = OpenTimer(302)
            Tick(f)
            Assert.Equal("00:05:01", f.sTimer.Text)
            Assert.Equal("あと0時間5分使用できます。", f.TaskIcon.Text)
            Assert.False(f.TopMost)
            Tick(f)
            Assert.True(f.TopMost And f.Visible)
            Assert.Equal(ToolTipIcon.Warning, f.TaskIcon.BalloonTipIcon)
        End Using
    End Sub

    <Fact>
    Sub T6_ForbiddenHoursSaveTheTimeAndStartA60SecondGrace()
        Using f = OpenTimer(1000, "[CanUseTime]", "CanUseHs=" & Now.Hour, "CanUseMs=0")
            Tick(f)
            Assert.Equal(999, ReadConf("NowData", "LastUseTime"))
            Assert.Equal(ToolTipIcon.Error, f.TaskIcon.BalloonTipIcon)
            Tick(f)
            Assert.Equal("00:00:59", f.sTimer.Text)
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

    <Fact>
    Sub T8_TrayClickAndMenu()
        Using f = OpenTimer(1000)
            Dim left As New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)
            Invoke(f, "NotifyIcon_Click", f.TaskIcon, left)
            Assert.False(f.Visible)
            Invoke(f, "NotifyIcon_Click", f.TaskIcon, left)
            Assert.True(f.Visible)
            Invoke(f, "UnrockItem_Click", Nothing, EventArgs.Empty)
            Invoke(f, "VerInfo_Click", Nothing, EventArgs.Empty)
            Assert.Single(Application.OpenForms.OfType(Of PCTimer.HelpDialog)).Close()
            Assert.Single(Application.OpenForms.OfType(Of PCTimer.InfoDialog)).Close()
            Tick(f)
            For Each item In {"stopB:/exit", "UnlockB:/unrock"}
                Invoke(f, item.Split(":"c)(0) & "_Click", Nothing, EventArgs.Empty)
                Assert.True(WindowOpens("No"))
                Assert.True(Running("PCTimerConfig.exe " & item.Split(":"c)(1)))
                Assert.True(Clicked(Answer("No")))
            Next
            Process.Start("pkill", "-f ""PCTimerConfig.exe /unrock""").WaitForExit()
            Assert.Equal(999, ReadConf("NowData", "LastUseTime"))
            Dim tool = Path.Combine(Application.StartupPath, "PCTimerConfig.exe")
            File.Move(tool, tool & ".moved")
            Try
                Dim clicks = Answer("OK")
                Invoke(f, "stopB_Click", Nothing, EventArgs.Empty)
                Assert.True(Clicked(clicks))
            Finally
                File.Move(tool & ".moved", tool)
            End Try
        End Using
    End Sub

    <Fact>
    Sub T9_AUserCloseIsRefusedATaskManagerCloseSavesAndTells()
        Using f = OpenTimer(1000)
            Tick(f)
            Dim closing As New FormClosingEventArgs(CloseReason.UserClosing, False)
            Invoke(f, "ExitMain", f, closing)
            Assert.True(closing.Cancel)
            Assert.Equal(1000, ReadConf("NowData", "LastUseTime"))
            closing = New FormClosingEventArgs(CloseReason.TaskManagerClosing, False)
            Dim clicks = Answer("OK")
            Invoke(f, "ExitMain", f, closing)
            Assert.True(closing.Cancel)
            Assert.True(Clicked(clicks))
            Assert.Equal(999, ReadConf("NowData", "LastUseTime"))
        End Using
    End Sub

End Class
