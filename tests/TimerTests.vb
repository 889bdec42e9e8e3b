Imports System.IO

''' <summary>
''' The timer's jobs (T1-T9 of the job list) and the rules they rest on, through its own Form1.
''' </summary>
Public Class TimerTests
    Inherits ConfTest

    ''' <summary>Writes a system.conf for root with the given lines, last in [NowData], and shows Form1.</summary>
    Private Function OpenTimer(ParamArray more() As String) As PCTimer.Form1
        ' [NowData] comes last, so the extra lines fall into it unless one of them opens another
        ' section, as T4 does with [TimerMain].
        WriteConf({"[TimerMain]", "UseSecond=7200", "[User]", "TimerUsers=root+", "[NowData]"}.Concat(more).ToArray)
        Dim f As New PCTimer.Form1
        f.Show()
        Return f
    End Function

    Private Shared Sub Tick(ByVal f As PCTimer.Form1)
        ' Invoking the tick handler runs exactly one second of countdown without waiting for the
        ' form's timer.
        Invoke(f, "TimerM_Tick", Nothing, EventArgs.Empty)
    End Sub

    <Fact>
    Sub T1_InfoShowsTheVersionDialogThenExits()
        ' The conf is deleted first: /info still shows the version dialog and exits 0.
        Assert.Equal(0, ExitCodeAfterOK(Nothing, "PCTimer", "/info"))
    End Sub

    <Fact>
    Sub T2_NoConfNoReadTestOrNoWriteGivesTheMessageAndExit1()
        Assert.Equal(1, ExitCodeAfterOK(Nothing, "PCTimer"))
        Assert.Equal(1, ExitCodeAfterOK("[Test]" & vbLf & "ReadTest=0", "PCTimer"))
        ' This file can be read by anyone but written only by root.
        Assert.Equal(1, ExitCodeAfterOK("[Test]" & vbLf & "ReadTest=1", "PCTimer", asNobody:=True))
    End Sub

    <Fact>
    Sub T3_OnlyANamedUserRunsTheTimer()
        ' None of these lets root run. "a+b+" leaves root out, "root" lacks its closing "+", and
        ' "++root+" starts with an empty name that stops the reading. Each time the timer exits 0
        ' without writing a process id, so ReadConf returns its default of -99.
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
        ' 1800 seconds shows as 00:30:00, EndType=3 as Hibernation, and Pos=0 as the top-left
        ' corner 50 pixels in. The process id written is this test's own, because the form runs
        ' in-process.
        Using f = OpenTimer("LastUseTime=1800", "[TimerMain]", "EndType=3", "Pos=0")
            Assert.Equal("00:30:00", f.sTimer.Text)
            Assert.Equal("Until it Hibernation:", f.Label1.Text)
            Assert.Equal(New Point(50, 50), f.Location)
            Assert.Equal(Process.GetCurrentProcess.Id, ReadConf("NowData", "NowProcessID"))
        End Using
    End Sub

    <Fact>
    Sub T5_EachSecondCountsDownAndAt300TheWarningShows()
        ' Starting from 302, one tick gives 301 (00:05:01) and the tray text in hours and minutes,
        ' with the form still not topmost. The next tick reaches 300, which brings the window to
        ' the front with a warning balloon.
        Using f = OpenTimer("LastUseTime=302")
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
        ' A start hour of now at minute 0 with no end hour forbids the present time. The first
        ' tick saves 1000 - 1 = 999 and shows an error balloon, and the next tick shows 59 of a
        ' 60-second grace.
        Using f = OpenTimer("LastUseTime=1000", "[CanUseTime]", "CanUseHs=" & Now.Hour, "CanUseMs=0")
            Tick(f)
            Assert.Equal(999, ReadConf("NowData", "LastUseTime"))
            Assert.Equal(ToolTipIcon.Error, f.TaskIcon.BalloonTipIcon)
            Tick(f)
            Assert.Equal("00:00:59", f.sTimer.Text)
        End Using
    End Sub

    <Fact>
    Sub T7_AtZeroTheTimeIsSavedAndShutdownRunsAgainAndAgain()
        ' EndType=1 makes the timer run "shutdown.exe /l", read here as lines of its output. From
        ' 2, two ticks reach 0, and reading the line twice shows the command is repeated at zero.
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
        WriteConf("[TimerMain]", "UseSecond=7200", "[User]", "TimerUsers=root+")
        ' A tray on the test's display, where the icon sits at (1010, 749) and its menu opens above.
        Dim tray = RunScript("exec trayer --edge bottom --align right --widthtype pixel --width 120 --height 32")
        ' The timer is started only after the tray's window, named panel, exists, so that its icon
        ' lands there.
        Assert.True(WindowOpens("panel"))
        Dim timer = StartTimer()
        ' A left click hides the window and a second one shows it; the menu's バージョン情報 opens the version dialog.
        ' Each step waits up to 30 seconds for the change before it goes on; a second click within Mono's
        ' double-click time (500 ms) of the first would be a double click.
        Assert.True(Clicked(RunScript("until30() { for i in $(seq 150); do eval ""$1"" && return; sleep 0.2; done; return 1; }; " &
                                      "find Form1 && xdotool mousemove 1010 749 click 1 && until30 '[ -z ""$(xdotool search --onlyvisible --name ^Form1$ 2>/dev/null)"" ]' && sleep 1 && " &
                                      "xdotool click 1 && find Form1 && xdotool click 3 && " &
                                      "until30 'xdotool search --onlyvisible --name . getwindowname %@ 2>/dev/null | grep -qF タスクトレイメニュー' && xdotool mousemove 874 740 click 1 && find OK")))
        Assert.True(Clicked(Answer("OK")))
        Assert.False(timer.HasExited)
        ' The tray goes first: under Mono, a test process whose own icon has sat in it never ends.
        tray.Kill()
        Using f = OpenTimer("LastUseTime=1000")
            ' Both menu handlers return with their dialog still open, so each dialog appears
            ' exactly once among the open forms.
            Invoke(f, "HelpItem_Click", Nothing, EventArgs.Empty)
            Invoke(f, "VerInfo_Click", Nothing, EventArgs.Empty)
            Assert.Single(Application.OpenForms.OfType(Of PCTimer.HelpDialog)).Close()
            Assert.Single(Application.OpenForms.OfType(Of PCTimer.InfoDialog)).Close()
            Tick(f)
            ' Each entry names a button handler and the argument it must start the tool with. The
            ' tool asks first, and No leaves the timer alone.
            For Each item In {"stopB:/exit", "UnlockB:/unrock"}
                Invoke(f, item.Split(":"c)(0) & "_Click", Nothing, EventArgs.Empty)
                Assert.True(WindowOpens("No"))
                Assert.True(Running("PCTimerConfig.exe " & item.Split(":"c)(1)))
                Assert.True(Clicked(Answer("No")))
            Next
            Process.Start("pkill", "-f ""PCTimerConfig.exe /unrock""").WaitForExit()
            ' The tick took 1000 to 999, and that value is on disk only because stop or unlock
            ' saved it; as T9 shows, a tick alone does not.
            Assert.Equal(999, ReadConf("NowData", "LastUseTime"))
            Dim tool = Path.Combine(Application.StartupPath, "PCTimerConfig.exe")
            ' With the tool moved aside, stop cannot start it and shows a message instead. Finally
            ' puts the file back even if an assertion fails.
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
        Using f = OpenTimer("LastUseTime=1000")
            Tick(f)
            ' A close by the user is cancelled without saving, so the time on disk stays 1000
            ' after a tick.
            Dim closing As New FormClosingEventArgs(CloseReason.UserClosing, False)
            Invoke(f, "ExitMain", f, closing)
            Assert.True(closing.Cancel)
            Assert.Equal(1000, ReadConf("NowData", "LastUseTime"))
            ' A close from the task manager is cancelled too, but it first saves 999 and shows a
            ' message.
            closing = New FormClosingEventArgs(CloseReason.TaskManagerClosing, False)
            Dim clicks = Answer("OK")
            Invoke(f, "ExitMain", f, closing)
            Assert.True(closing.Cancel)
            Assert.True(Clicked(clicks))
            Assert.Equal(999, ReadConf("NowData", "LastUseTime"))
        End Using
    End Sub

    <Fact>
    Sub SecondToTimeAndTimeToSecondInBothPrograms()
        ' Each program's Form1 is held as Object, so the same late-bound calls reach either one.
        For Each f As Object In {New PCTimer.Form1, New PCTimerConfig.Form1}
            ' 3725 seconds is 1 h 2 min 5 s: selectors 0, 1 and 2 give the parts, and 4 gives -1.
            ' Selector 3 gives padded text, and 360000 seconds shows as 100 hours, so hours are
            ' neither wrapped nor cut to two digits. TimeToSecond(2, 5, 0) is 7200 + 300 = 7500.
            Assert.Equal({1, 2, 5, -1}, {CInt(f.SecondToTime(3725, 0)), CInt(f.SecondToTime(3725, 1)), CInt(f.SecondToTime(3725, 2)), CInt(f.SecondToTime(3725, 4))})
            Assert.Equal("01:02:05", CStr(f.SecondToTime(3725, 3)))
            Assert.Equal("100:00:00", CStr(f.SecondToTime(360000, 3)))
            Assert.Equal(7500, CInt(f.TimeToSecond(2, 5, 0)))
            f.Dispose()
        Next
    End Sub

    <Fact>
    Sub TheFullAllowanceStampsTodayAndANewDayOrMonthRefills()
        ' With a stamp but no LastUseTime, the full 7200 seconds load and today's month and day
        ' are stamped.
        Using f = OpenTimer("StartCountUpM=1", "StartCountUpD=1")
            Assert.Equal("02:00:00", f.sTimer.Text)
            Assert.Equal({Now.Month, Now.Day}, {ReadConf("NowData", "StartCountUpM"), ReadConf("NowData", "StartCountUpD")})
        End Using
        ' Each stamp differs from today in its day or its month, picked so it can never equal
        ' today. Either one refills 100 seconds to 7200, and by the first tick the stamp is
        ' today's.
        For Each stamp In {(Now.Month, If(Now.Day = 1, 2, 1)), (If(Now.Month = 1, 2, 1), Now.Day)}
            Using f = OpenTimer("LastUseTime=100", "StartCountUpM=" & stamp.Item1, "StartCountUpD=" & stamp.Item2)
                Assert.Equal("02:00:00", f.sTimer.Text)
                Assert.Equal(7200, ReadConf("NowData", "LastUseTime"))
                Tick(f)
                Assert.Equal("01:59:59", f.sTimer.Text)
                Assert.Equal({Now.Month, Now.Day}, {ReadConf("NowData", "StartCountUpM"), ReadConf("NowData", "StartCountUpD")})
            End Using
        Next
    End Sub

    <Fact>
    Sub ForbiddenHoursWithoutEndHourAtTheStartHourBetweenAtTheEndHourAndOverMidnight()
        For i = 0 To 11
            ' Each case is worked out and run within one minute.
            If Now.Second > 57 Then Threading.Thread.Sleep(3000)
            Dim h = Now.Hour, m = Now.Minute
            ' Start hour and minute, end hour and minute, and whether now is forbidden. A case that
            ' needs an hour or minute out of range at this time of day is left out.
            Dim c = {(h - 1, 0, -1, 0, True), (h + 1, 0, -1, 0, False), (h, m, -1, 0, True),
                     (h, m, h + 1, 0, True), (h, m + 1, h + 1, 0, False), (h - 1, 0, h + 1, 0, True),
                     (h - 1, 0, h, m + 1, True), (h - 1, 0, h, m, False), (h, m + 1, h, m + 2, False),
                     (h - 1, 0, h - 2, 0, True), (h + 2, 0, h + 1, 0, True), (h, m, h - 1, 0, True)}(i)
            ' Cases that would need an hour outside 0-23, a minute above 59 or an end hour below
            ' -1 are skipped; -1 means no end. At 10:20, (9,0,8,0) runs over midnight and forbids
            ' now, (9,0,10,20) ends exactly now and allows it, and (9,0,10,21) forbids it.
            If c.Item1 < 0 Or c.Item1 > 23 Or c.Item2 > 59 Or c.Item3 < -1 Or c.Item3 > 23 Or c.Item4 > 59 Then Continue For
            Using f = OpenTimer("LastUseTime=1000", "[CanUseTime]", "CanUseHs=" & c.Item1, "CanUseMs=" & c.Item2, "CanUseHe=" & c.Item3, "CanUseMe=" & c.Item4)
                Tick(f)
                ' A forbidden time shows the error balloon on the first tick, and an allowed time
                ' shows some other icon.
                Assert.Equal(c.Item5, f.TaskIcon.BalloonTipIcon = ToolTipIcon.Error)
            End Using
        Next
    End Sub

End Class
