Imports System.IO

''' <summary>
''' The administrator's tool's jobs (C1-C11 of the job list) and the rules they rest on, through
''' its own Form1.
''' </summary>
Public Class ConfigTests
    Inherits ConfTest

    ''' <summary>Writes a system.conf with every setting and shows Form1.</summary>
    Private Function OpenTool() As PCTimerConfig.Form1
        ' UseSecond=7500 is 2 hours 5 minutes, EndType=1 and Pos=2 are the codes C4 expects to see
        ' shown as ログオフ and 左下, and each user in TimerUsers ends with "+".
        WriteConf("[TimerMain]", "UseSecond=7500", "EndType=1", "Pos=2", "[User]", "TimerUsers=nobody+root+",
                  "[CanUseTime]", "CanUseHs=20", "CanUseMs=30", "CanUseHe=22", "CanUseMe=15")
        ' Form1 runs inside the test process, so its controls and its private handlers can be
        ' reached directly.
        Dim f As New PCTimerConfig.Form1
        f.Show()
        Return f
    End Function

    <Fact>
    Sub C1_NoRightsOrNoUsableConfGivesTheMessageAndExit1()
        ' The tool refuses in three ways: run as nobody on a conf that only root may write, with
        ' no conf at all, or with a read test of 0. Each shows one message and exits with 1 after
        ' OK.
        Assert.Equal(1, ExitCodeAfterOK("[Test]" & vbLf & "ReadTest=1", "PCTimerConfig", asNobody:=True))
        Assert.Equal(1, ExitCodeAfterOK(Nothing, "PCTimerConfig"))
        Assert.Equal(1, ExitCodeAfterOK("[Test]" & vbLf & "ReadTest=0", "PCTimerConfig"))
    End Sub

    <Fact>
    Sub C2_ExitEndsTheRunningTimerAfterYesOnly()
        ' The answering script starts before the tool, so it is already waiting when the question
        ' opens. With No the tool still exits 0 but leaves the timer running.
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
        ' The timer is registered first, so the test can see /unrock remove the Run value.
        SetRunValue(BinDir & "\PCTimer.exe")
        Dim timer = StartTimer()
        ' Yes confirms the unlock and OK closes the message after it; then the tool's own window
        ' opens.
        Answer("Yes", "OK")
        Start("PCTimerConfig", "/unrock")
        Assert.True(WindowOpens("PCTimer")) ' the first page's tab
        Assert.True(timer.WaitForExit(5000))
        ' The Run value is read only after 4 seconds, because Mono writes out a registry change
        ' made by another process within 3.
        Threading.Thread.Sleep(4000)
        Assert.Null(RunValue())
    End Sub

    <Fact>
    Sub C4_LoadShowsSystemConfTheRegistrationAndTheAccounts()
        SetRunValue(Nothing)
        Using f = OpenTool()
            Assert.Equal("現在、PCTimerは無効です。", f.LabelNow.Text)
            ' 7500 seconds splits into 2 hours and 5 minutes. The span 20:30 to 22:15 comes from
            ' CanUseTime, and because it has an end, both the span switch and the end switch are
            ' on.
            Assert.Equal({2D, 5D, 20D, 30D, 22D, 15D}, {f.UseTimeH.Value, f.UseTimeM.Value, f.ZoneHs.Value, f.ZoneMs.Value, f.ZoneHe.Value, f.ZoneMe.Value})
            Assert.True(f.YesTimeZoneR.Checked And f.CanEZone.Checked)
            Assert.Equal("ログオフ", f.EndTypeCB.Text)
            Assert.Equal("左下", f.PosCBox.Text)
            ' Only the accounts named in TimerUsers are checked, but the list holds every account,
            ' daemon included.
            Assert.Equal({"nobody", "root"}, f.UserCLB.CheckedItems.Cast(Of String))
            Assert.Contains("daemon", f.UserCLB.Items.Cast(Of String))
        End Using
    End Sub

    <Fact>
    Sub C5_PagesMoveAndControlsFollowTheirSwitches()
        Using f = OpenTool()
            ' The handlers are private, so Invoke reaches them by reflection with click-like
            ' arguments.
            Invoke(f, "NextTabB_Click", Nothing, EventArgs.Empty)
            Assert.Equal(1, f.MainTabs.SelectedIndex)
            Invoke(f, "TabBackB_Click", Nothing, EventArgs.Empty)
            Assert.Equal(0, f.MainTabs.SelectedIndex)
            ' With no forbidden span, every span field is disabled, the end switch too. Turning
            ' the span back on enables the start and end fields, and clearing the end switch then
            ' disables only the end fields.
            f.NoTimeZoneR.Checked = True
            Assert.False(f.ZoneHs.Enabled Or f.CanEZone.Enabled Or f.ZoneHe.Enabled)
            f.YesTimeZoneR.Checked = True
            Assert.True(f.ZoneHs.Enabled And f.ZoneHe.Enabled)
            f.CanEZone.Checked = False
            Assert.False(f.ZoneHe.Enabled)
            ' Choosing hibernate and allowing all users each show a message, so two OKs are queued
            ' before either change is made.
            Dim clicks = Answer("OK", "OK")
            f.EndTypeCB.Text = "休止状態"
            f.CanAllUser.Checked = True
            Assert.True(Clicked(clicks))
        End Using
    End Sub

    <Fact>
    Sub C6_TheLastPageListsTheSettings()
        Using f = OpenTool()
            ' The last page builds its summary from the current controls: 7500 seconds as 2時間5分,
            ' the span 20:30 to 22:15, the end type, the users joined by " , " and the corner.
            ' Each line ends with CRLF.
            f.MainTabs.SelectedIndex = 3
            Assert.Equal("PCを１日に使用できる時間：2時間5分" & vbCrLf & "使用不可時間帯の設定：20時30分から22時15分の間の使用を禁止する。" & vbCrLf &
                         "使用できなくなると強制的にログオフを実行します。" & vbCrLf & "対象ユーザー：nobody , root" & vbCrLf & "表示位置：左下" & vbCrLf, f.Setting.Text)
        End Using
    End Sub

    <Fact>
    Sub C7_RegisterWritesSystemConfAndWithAUserTheRunValue()
        SetRunValue(Nothing)
        Using f = OpenTool()
            f.UseTimeH.Value = 1
            ' 1 hour 30 minutes is 5400 seconds. It is written both as the allowance and as the
            ' remaining time, and with no span the start hour is written as -1.
            f.UseTimeM.Value = 30
            f.NoTimeZoneR.Checked = True
            f.UserCLB.SetItemChecked(f.UserCLB.Items.IndexOf("nobody"), False)
            Dim clicks = Answer("Yes", "OK")
            Invoke(f, "EnterButton_Click", Nothing, EventArgs.Empty)
            Assert.True(Clicked(clicks))
            Assert.Equal({5400, 5400, -1}, {ReadConf("TimerMain", "UseSecond"), ReadConf("NowData", "LastUseTime"), ReadConf("CanUseTime", "CanUseHs")})
            Assert.Contains("TimerUsers=root+" & vbLf, File.ReadAllText(ConfFile))
            ' Registering with a user checked sets the Run value to PCTimer.exe beside the tool.
            Assert.Equal(Application.StartupPath & "\PCTimer.exe", RunValue())
            ' The Run value is cleared here so that the last check shows saving with no user
            ' checked does not write it.
            SetRunValue(Nothing)
            f.UserCLB.SetItemChecked(f.UserCLB.Items.IndexOf("root"), False)
            clicks = Answer("Yes", "OK")
            Invoke(f, "EnterButton_Click", Nothing, EventArgs.Empty)
            Assert.True(Clicked(clicks))
            ' With no user checked, TimerUsers is written empty.
            Assert.Contains("TimerUsers=" & vbLf, File.ReadAllText(ConfFile))
            Assert.Null(RunValue())
        End Using
    End Sub

    <Fact>
    Sub C8_UnregisterEndsTheTimerAndRemovesTheRunValue()
        SetRunValue(BinDir & "\PCTimer.exe")
        Using f = OpenTool()
            Assert.Equal("現在、PCTimerは有効です。", f.LabelNow.Text)
            Dim timer = StartTimer()
            Dim clicks = Answer("Yes", "OK")
            ' Unregistering ends the running timer and deletes the Run value, then switches the
            ' label and disables its own button.
            Invoke(f, "UnEnterB_Click", Nothing, EventArgs.Empty)
            Assert.True(Clicked(clicks))
            Assert.True(timer.WaitForExit(5000))
            Assert.Null(RunValue())
            Assert.Equal("現在、PCTimerは無効です。", f.LabelNow.Text)
            Assert.False(f.UnEnterB.Enabled)
        End Using
    End Sub

    <Fact>
    Sub C9_VersionLinkStartsTheTimersInfo()
        Using f = OpenTool()
            ' The link starts the timer with /info. pgrep finds that command line while the
            ' version dialog waits for OK.
            Invoke(f, "InfoLink_LinkClicked", Nothing, Nothing)
            Assert.True(WindowOpens("OK"))
            Assert.True(Running("PCTimer.exe /info"))
            Assert.True(Clicked(Answer("OK")))
        End Using
    End Sub

    <Fact>
    Sub C10_HelpLinkAndHelpButtonShowTheMessageWhenTheFileCannotOpen()
        Using f = OpenTool()
            Dim clicks = Answer("OK", "OK")
            ' Neither help entry can open its file here, so each shows one message, and the two
            ' queued OKs cover both.
            Invoke(f, "LinkLabel1_LinkClicked", Nothing, Nothing)
            Invoke(f, "Form1_HelpButtonClicked", Nothing, Nothing)
            Assert.True(Clicked(clicks))
        End Using
    End Sub

    <Fact>
    Sub C11_ExitButtonAndClosingAskFirst()
        WriteConf("[TimerMain]", "UseSecond=7200")
        Dim tool = Start("PCTimerConfig")
        ' The pattern matches any window name ending in "(&E)", the exit button's label. Clicking
        ' it asks first, and No keeps the tool running.
        Assert.True(Clicked(Answer(".*\(&E\)", "No")))
        Assert.False(tool.HasExited)
        Assert.True(Clicked(Answer(".*\(&E\)", "Yes")))
        Assert.True(tool.WaitForExit(30000))
        Assert.Equal(0, tool.ExitCode)
        Using f = OpenTool()
            Dim clicks = Answer("No")
            ' Closing the form asks the same question: No keeps it visible, Yes lets it close.
            f.Close()
            Assert.True(Clicked(clicks))
            Assert.True(f.Visible)
            clicks = Answer("Yes")
            f.Close()
            Assert.True(Clicked(clicks))
            Assert.False(f.Visible)
        End Using
    End Sub

    <Fact>
    Sub TimePageKeepsFiveMinutesOrLess()
        Using f = OpenTool()
            ' Each case gives hours, minutes and the page expected after Next. 0h5m (300 s) is
            ' refused and stays on page 1, while 0h6m (360 s) and 1h0m move on to page 2.
            For Each c In {(0, 5, 1), (0, 6, 2), (1, 0, 2)}
                f.MainTabs.SelectedIndex = 1
                f.UseTimeH.Value = c.Item1
                f.UseTimeM.Value = c.Item2
                Invoke(f, "NextTabB_Click", Nothing, EventArgs.Empty)
                Assert.Equal(c.Item3, f.MainTabs.SelectedIndex)
                ' The page shown is the one selected: the time fields stay on screen only when refused.
                Assert.Equal(c.Item3 = 1, f.UseTimeH.Visible)
                Assert.Equal(c.Item3 = 1, f.ErrorAlert.GetError(f.LabelErr) <> "")
            Next
        End Using
    End Sub

    <Fact>
    Sub ToolChecksUsersUpToAnUnendedOrEmptyName()
        ' "root" lacks its closing "+", so nothing is checked. In "nobody++root+" the empty name
        ' after nobody stops the reading, so root is left unchecked.
        For Each users In {"root", "nobody++root+"}
            WriteConf("[TimerMain]", "UseSecond=7200", "[User]", "TimerUsers=" & users)
            Using f As New PCTimerConfig.Form1
                f.Show()
                Assert.Equal(If(users = "root", {}, {"nobody"}), f.UserCLB.CheckedItems.Cast(Of String))
            End Using
        Next
    End Sub

    <Fact>
    Sub EndTypeAndPositionCodesWrittenByTheToolAreReadByTheTimer()
        Dim w = Screen.PrimaryScreen.Bounds.Width, h = Screen.PrimaryScreen.Bounds.Height
        ' Each case pairs an end type and a corner chosen in the tool with the label text and
        ' location the timer shows. The corners sit 50 pixels in from the left and top, 250 in
        ' from the right and 150 up from the bottom.
        For Each c In {("シャットダウン", "左上", "Shotdown", New Point(50, 50)), ("ログオフ", "右上", "LogOff", New Point(w - 250, 50)),
                       ("休止状態", "左下", "Hibernation", New Point(50, h - 150)), ("ログオフ", "右下", "LogOff", New Point(w - 250, h - 150))}
            Using tool = OpenTool()
                ' Choosing hibernate shows its warning.
                Dim clicks = If(c.Item1 = "休止状態", Answer("OK"), Nothing)
                tool.EndTypeCB.Text = c.Item1
                If clicks IsNot Nothing Then Assert.True(Clicked(clicks))
                tool.PosCBox.Text = c.Item2
                Invoke(tool, "ConfigSave")
            End Using
            ' A new timer form reads system.conf on load, so its label and position come from what
            ' ConfigSave just wrote.
            Using timer As New PCTimer.Form1
                timer.Show()
                Assert.Equal("Until it " & c.Item3 & ":", timer.Label1.Text)
                Assert.Equal(c.Item4, timer.Location)
            End Using
        Next
    End Sub

End Class
