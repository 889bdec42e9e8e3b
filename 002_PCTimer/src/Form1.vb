' Runs a per-user countdown of allowed computer time and, when it runs out or the clock enters a
' forbidden window, logs off, shuts down or hibernates the machine through shutdown.exe. All state
' lives in an INI-style file at the root of the drive the program starts from, read and written
' with the Win32 private-profile calls. On load, LoadJobs checks the file and exits unless the
' user is listed; it then restores the remaining time and resets it on a new day before the timer
' starts. Each tick repeats the day check, counts down, warns at 300, tests the forbidden window
' and calls OutComputer at zero. ZoneCount records that the remaining time is already saved, so
' later saves are skipped.
Option Explicit On

Imports System.IO.Directory
Imports System.Array
Imports System.Diagnostics.Process
Imports System.IO
Imports System.Threading
Imports System.Media
Imports System.Diagnostics

Public Class Form1

    ''' <summary>
    ''' Remaining time in timer units. It is -1 until LoadJobs reads it from the file, and it is
    ''' replaced by a 60-unit grace countdown once a forbidden window is entered.
    ''' </summary>
    Dim UseSecond As Integer = -1
    ''' <summary>
    ''' Set once the balance has been saved, either on entering a forbidden window or by
    ''' OutComputer. Every save of LastUseTime checks it, so the grace countdown never overwrites
    ''' the stored daily balance.
    ''' </summary>
    Dim ZoneCount As Boolean = False
    ''' <summary>
    ''' GetDirectoryRoot yields the drive root with its trailing backslash, so a start path on C:
    ''' gives C:\.PCTimerSystem\system.conf.
    ''' </summary>
    Public ConfPath = GetDirectoryRoot(Application.StartupPath) & ".PCTimerSystem\system.conf"

    ''' <summary>
    ''' Bounds of the time window in which use is refused. A StartH of -1 turns the check off, and
    ''' an ExitH of -1 leaves the window open to the end of the day.
    ''' </summary>
    Public Structure CanUse
        Public Shared StartH = -1
        Public Shared StartM = 0
        Public Shared ExitH = -1
        Public Shared ExitM = 0
    End Structure

    ''' <summary>
    ''' Holds the end action from TimerMain EndType and its labels for the balloons and Label1;
    ''' values outside 0 to 3 keep the LogOff labels.
    ''' </summary>
    Public Structure EndType
        Public Shared Type = 1
        Public Shared JaName = "ログオフ"
        Public Shared EnName = "LogOff"
    End Structure

    ''' <summary>
    ''' Month and day on which the current daily count began, compared on load and on each tick to
    ''' detect a new day.
    ''' </summary>
    Private Structure NowDate
        Public Shared Month = Nothing
        Public Shared Day = Nothing
    End Structure

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call LoadJobs()
        ' LoadJobs has already set UseSecond, so the first display shows the restored balance.
        sTimer.Text = SecondToTime(UseSecond, 3)
        TimerM.Enabled = True
    End Sub

    Private Sub LoadJobs()
        Dim LaunchOption() As String = Environment.GetCommandLineArgs()
        ' /info shows the version dialog modally and quits before any config check.
        If LaunchOption.Length > 1 Then
            If LCase(LaunchOption(1)) = "/info" Then
                Call InfoDialog.ShowDialog(Me)
                Environment.Exit(0)
            End If
        End If
        If Not File.Exists(ConfPath) Then
            MsgBox("System.confが見つかりません。" & vbCrLf & "管理者に報告し本ソフトを再インストールして下さい。" & vbCrLf & "強制終了します。", MsgBoxStyle.Critical, "PCTimer : 重大なエラー")
            Environment.Exit(1)
        End If
        ' ReadTest must hold 1; a missing key yields the default -1 and fails.
        If GetPrivateProfileInt("Test", "ReadTest", -1, ConfPath) <> 1 Then
            MsgBox("system.confが読み取れません。再インストールして下さい。", MsgBoxStyle.Critical, "PCTimer管理ツール - 重大なエラー")
            Environment.Exit(1)
        End If
        ' WritePrivateProfileString returns zero on failure, so this confirms write access before
        ' any state is saved.
        If WritePrivateProfileString("Test", "WriteTest", 1, ConfPath) = 0 Then
            MsgBox("system.confに書き込めません。読み取り専用になっているか、他のアプリによって使用されています。", MsgBoxStyle.Critical, "PCTimer管理ツール - 重大なエラー")
            Environment.Exit(1)
        End If
        Dim UserList As String
        Dim NameStart As Integer
        ' 255-space buffer that the API fills; a longer list is truncated.
        UserList = New String(" ", 255)
        GetPrivateProfileString("User", "TimerUsers", Nothing, UserList, UserList.Length, ConfPath)
        NameStart = 1
        Dim Found As Boolean = False
        ' TimerUsers is a run of names, each ending in '+'. For 'alice+bob+' and user bob, the
        ' first pass finds '+' at 6 and compares 'alice'; NameStart becomes 7, '+' is at 10, and
        ' 'bob' matches. The loop stops when no '+' remains (InStr returns 0, so the difference
        ' goes negative) or at an empty name, so a last name without '+' is never matched.
        Do
            If InStr(NameStart, UserList, "+") - NameStart < 1 Then
                Exit Do
            End If
            If Mid(UserList, NameStart, InStr(NameStart, UserList, "+") - NameStart) = Environment.UserName Then
                Found = True
                Exit Do
            End If
            NameStart = InStr(NameStart, UserList, "+") + 1
        Loop While True
        ' Users not in the list get no timer; the process exits quietly with code 0.
        If Found = False Then Environment.Exit(0)
        WritePrivateProfileString("NowData", "NowProcessID", Process.GetCurrentProcess.Id, ConfPath)
        CanUse.StartH = GetPrivateProfileInt("CanUseTime", "CanUseHs", -1, ConfPath)
        CanUse.StartM = GetPrivateProfileInt("CanUseTime", "CanUseMs", 0, ConfPath)
        CanUse.ExitH = GetPrivateProfileInt("CanUseTime", "CanUseHe", -1, ConfPath)
        CanUse.ExitM = GetPrivateProfileInt("CanUseTime", "CanUseMe", 0, ConfPath)
        ' LastUseTime falls back to the full daily allowance in TimerMain UseSecond. If both are
        ' missing the result is -1 and the program exits.
        UseSecond = GetPrivateProfileInt("NowData", "LastUseTime", GetPrivateProfileInt("TimerMain", "UseSecond", -1, ConfPath), ConfPath)
        If UseSecond = -1 Then
            Environment.Exit(1)
        End If
        ' A balance equal to the full allowance is taken as a fresh day, so today is recorded as
        ' the count start date.
        If UseSecond = GetPrivateProfileInt("TimerMain", "UseSecond", -1, ConfPath) Then
            WritePrivateProfileString("NowData", "StartCountUpM", Now.Month.ToString, ConfPath)
            WritePrivateProfileString("NowData", "StartCountUpD", Now.Day.ToString, ConfPath)
        End If
        NowDate.Month = GetPrivateProfileInt("NowData", "StartCountUpM", Now.Month, ConfPath)
        NowDate.Day = GetPrivateProfileInt("NowData", "StartCountUpD", Now.Day, ConfPath)
        ' Any change of month or day resets the balance to the full allowance and stores it. The
        ' start date is not rewritten here; the first tick sees the same mismatch, resets again
        ' and records today's date.
        If Now.Month <> NowDate.Month Then
            UseSecond = GetPrivateProfileInt("TimerMain", "UseSecond", -1, ConfPath)
            If UseSecond = -1 Then Environment.Exit(1)
            WritePrivateProfileString("NowData", "LastUseTime", UseSecond, ConfPath)
        ElseIf Now.Day <> NowDate.Day And Now.Month = NowDate.Month Then
            UseSecond = GetPrivateProfileInt("TimerMain", "UseSecond", -1, ConfPath)
            If UseSecond = -1 Then Environment.Exit(1)
            WritePrivateProfileString("NowData", "LastUseTime", UseSecond, ConfPath)
        End If
        EndType.Type = GetPrivateProfileInt("TimerMain", "EndType", 1, ConfPath)
        ' 0 and 2 both get the shutdown labels, but OutComputer passes /s for 0 and /hybrid for 2.
        If EndType.Type = 0 Or EndType.Type = 2 Then
            EndType.JaName = "シャットダウン"
            EndType.EnName = "Shotdown"
        ElseIf EndType.Type = 1 Then
            EndType.JaName = "ログオフ"
            EndType.EnName = "LogOff"
        ElseIf EndType.Type = 3 Then
            EndType.JaName = "休止状態に"
            EndType.EnName = "Hibernation"
        End If
        ' Pos picks a corner: 0 top-left, 1 top-right, 2 bottom-left and 3 bottom-right, with
        ' out-of-range values becoming 3. On a 1920x1080 screen, 3 places the form at (1670, 930).
        Dim Place As Integer = GetPrivateProfileInt("TimerMain", "Pos", 3, ConfPath)
        If Place < 0 Or Place > 3 Then Place = 3
        If Place = 0 Then Location = New Point(50, 50)
        If Place = 1 Then Location = New Point(My.Computer.Screen.Bounds.Width - 250, 50)
        If Place = 2 Then Location = New Point(50, My.Computer.Screen.Bounds.Height - 150)
        If Place = 3 Then Location = New Point(My.Computer.Screen.Bounds.Width - 250, My.Computer.Screen.Bounds.Height - 150)
        Label1.Text = "Until it " & EndType.EnName & ":"
        ' Manual start position keeps the Location set above.
        StartPosition = FormStartPosition.Manual
        WindowState = FormWindowState.Normal
        Refresh()
        TaskIcon.Visible = True
    End Sub

    ''' <summary>
    ''' Closes from Task Manager, from the user and with no reason are cancelled, so the form stays
    ''' up. A Windows shutdown saves the balance and ends the process with Environment.Exit. Other
    ''' close reasons are not cancelled.
    ''' </summary>
    Private Sub ExitMain(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If e.CloseReason = CloseReason.TaskManagerClosing Then
            e.Cancel = True
            If ZoneCount = False Then
                WritePrivateProfileString("NowData", "LastUseTime", UseSecond, ConfPath)
            End If
            MsgBox("本ソフトを終了する場合は、タスクトレイアイコンを右クリックし、[解除]を押して下さい。", MsgBoxStyle.Information, "PCTimer : 情報")
        ElseIf e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
        ElseIf e.CloseReason = CloseReason.WindowsShutDown Then
            e.Cancel = True
            If ZoneCount = False Then
                WritePrivateProfileString("NowData", "LastUseTime", UseSecond, ConfPath)
            End If
            Environment.Exit(0)
        ElseIf e.CloseReason = CloseReason.None Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Example: 1, 30, 15 gives 5415.
    ''' </summary>
    Function TimeToSecond(ByVal h As Integer, ByVal m As Short, ByVal s As Short) As Integer
        TimeToSecond = h * 3600 + m * 60 + s
    End Function

    ''' <summary>
    ''' ReturnType 0, 1 and 2 return the hours, the minutes within the hour and the seconds within
    ''' the minute as numbers; 3 returns a zero-padded H:M:S string; any other value returns -1.
    ''' Integer division does the split: 3725 gives 1, 2 and 5, or '01:02:05'. Hours of 100 or more
    ''' are not cut to two digits.
    ''' </summary>
    Function SecondToTime(ByVal Second As Integer, ByVal ReturnType As Short)
        Dim s1, s2, s3 As String
        If ReturnType = 0 Then
            SecondToTime = Second \ 3600
        ElseIf ReturnType = 1 Then
            SecondToTime = (Second - ((Second \ 3600) * 3600)) \ 60
        ElseIf ReturnType = 2 Then
            SecondToTime = Second - ((Second \ 3600) * 3600) - (((Second - ((Second \ 3600) * 3600)) \ 60) * 60)
        ElseIf ReturnType = 3 Then
            s1 = Second \ 3600
            s2 = (Second - ((Second \ 3600) * 3600)) \ 60
            s3 = Second - ((Second \ 3600) * 3600) - (((Second - ((Second \ 3600) * 3600)) \ 60) * 60)
            If Len(s1) < 2 Then s1 = "0" & s1
            If Len(s2) < 2 Then s2 = "0" & s2
            If Len(s3) < 2 Then s3 = "0" & s3
            SecondToTime = s1 & ":" & s2 & ":" & s3
        Else
            SecondToTime = -1
        End If
    End Function

    ''' <summary>
    ''' Repeats LoadJobs' day-change reset and also records today as the start date, so the reset
    ''' fires once per new day.
    ''' </summary>
    Private Sub TimerM_Tick(sender As Object, e As EventArgs) Handles TimerM.Tick
        If Now.Month <> NowDate.Month Then
            UseSecond = GetPrivateProfileInt("TimerMain", "UseSecond", -1, ConfPath)
            If UseSecond = -1 Then Environment.Exit(1)
            WritePrivateProfileString("NowData", "LastUseTime", UseSecond, ConfPath)
            WritePrivateProfileString("NowData", "StartCountUpM", Now.Month.ToString, ConfPath)
            WritePrivateProfileString("NowData", "StartCountUpD", Now.Day.ToString, ConfPath)
            NowDate.Month = GetPrivateProfileInt("NowData", "StartCountUpM", Now.Month, ConfPath)
            NowDate.Day = GetPrivateProfileInt("NowData", "StartCountUpD", Now.Day, ConfPath)
        ElseIf Now.Day <> NowDate.Day And Now.Month = NowDate.Month Then
            UseSecond = GetPrivateProfileInt("TimerMain", "UseSecond", -1, ConfPath)
            If UseSecond = -1 Then Environment.Exit(1)
            WritePrivateProfileString("NowData", "LastUseTime", UseSecond, ConfPath)
            WritePrivateProfileString("NowData", "StartCountUpM", Now.Month.ToString, ConfPath)
            WritePrivateProfileString("NowData", "StartCountUpD", Now.Day.ToString, ConfPath)
            NowDate.Month = GetPrivateProfileInt("NowData", "StartCountUpM", Now.Month, ConfPath)
            NowDate.Day = GetPrivateProfileInt("NowData", "StartCountUpD", Now.Day, ConfPath)
        End If
        ' One unit comes off per tick; this counter is the balance that is shown and saved.
        UseSecond = UseSecond - 1
        sTimer.Text = SecondToTime(UseSecond, 3)
        TaskIcon.Text = "あと" & SecondToTime(UseSecond, 0) & "時間" & SecondToTime(UseSecond, 1) & "分使用できます。"
        ' OutComputer never returns, so nothing after it runs once the balance reaches zero.
        If UseSecond <= 0 Then Call OutComputer()
        ' The counter drops by exactly one per tick, so this warning fires once on reaching 300,
        ' and never if the session starts at or below 300.
        If UseSecond = 300 Then
            SystemSounds.Exclamation.Play()
            TaskIcon.BalloonTipText = "５分後にこのコンピュータを" & EndType.JaName & "します。" & vbCrLf & "直ちに作業内容を保存し、中止して下さい。"
            TaskIcon.BalloonTipTitle = "残り使用時間あと５分です。作業を中止して下さい。"
            TaskIcon.BalloonTipIcon = ToolTipIcon.Warning
            TaskIcon.ShowBalloonTip(3000)
            Me.Visible = True
            TopMost = True
        End If
        ' When ExitH is -1, everything from StartH:StartM to the end of the day is forbidden.
        ' Otherwise three tests cover the window, which runs over midnight when its start is later
        ' than its end. The first covers the hours strictly between. The second covers the start
        ' hour from StartM on. The third covers the exit hour before ExitM, and from StartM on when
        ' the window starts and ends in that hour.
        If CanUse.StartH <> -1 Then
            ' Negative minutes from the file are treated as 0.
            If CanUse.StartM < 0 Then CanUse.StartM = 0
            If CanUse.ExitM < 0 Then CanUse.ExitM = 0
            If CanUse.ExitH = -1 Then
                If CanUse.StartH < Now.Hour Then
                    TaskIcon.BalloonTipText = CanUse.StartH & "時" & CanUse.StartM & "分以降"
                    ZoneCount = True
                End If
                If CanUse.StartH = Now.Hour And CanUse.StartM <= Now.Minute Then
                    TaskIcon.BalloonTipText = CanUse.StartH & "時" & CanUse.StartM & "分以降"
                    ZoneCount = True
                End If
            Else
                ' The window wraps past midnight when its start minute-of-day exceeds its end:
                ' 22:00 to 6:00 gives 1320 > 360.
                Dim OverMidnight As Boolean = CanUse.StartH * 60 + CanUse.StartM > CanUse.ExitH * 60 + CanUse.ExitM
                ' And binds tighter than Or here. At 23:10 in a 22:00 to 6:00 window, the first
                ' pair fails because 6 > 23 is false, but OverMidnight together with 22 < 23
                ' matches.
                If CanUse.StartH < Now.Hour And CanUse.ExitH > Now.Hour Or OverMidnight And (CanUse.StartH < Now.Hour Or CanUse.ExitH > Now.Hour) Then
                    TaskIcon.BalloonTipText = CanUse.StartH & "時" & CanUse.StartM & "分から" & CanUse.ExitH & "時" & CanUse.ExitM & "分の間"
                    ZoneCount = True
                End If
                If CanUse.StartH = Now.Hour And (Now.Hour < CanUse.ExitH Or OverMidnight) And CanUse.StartM <= Now.Minute Then
                    TaskIcon.BalloonTipText = CanUse.StartH & "時" & CanUse.StartM & "分から" & CanUse.ExitH & "時" & CanUse.ExitM & "分の間"
                    ZoneCount = True
                End If
                ' For a 9:30 to 9:45 window at 9:40, ExitH equals the hour, 45 > 40 and 30 <= 40,
                ' so it matches.
                If CanUse.ExitH = Now.Hour And CanUse.ExitM > Now.Minute And (CanUse.StartH < Now.Hour Or CanUse.StartM <= Now.Minute Or OverMidnight) Then
                    TaskIcon.BalloonTipText = CanUse.StartH & "時" & CanUse.StartM & "分から" & CanUse.ExitH & "時" & CanUse.ExitM & "分の間"
                    ZoneCount = True
                End If
            End If
            ' Saves the balance before replacing it with a 60-unit grace count. Setting StartH to
            ' -1 stops the window test from repeating for the rest of this run; the countdown then
            ' reaches zero and calls OutComputer.
            If ZoneCount Then
                Me.Visible = True
                TopMost = True
                SystemSounds.Exclamation.Play()
                TaskIcon.BalloonTipTitle = "この時間にはコンピュータは利用できません。"
                TaskIcon.BalloonTipText = TaskIcon.BalloonTipText & "の使用は禁止されています。１分後にコンピュータを" & EndType.JaName & "します。"
                TaskIcon.BalloonTipIcon = ToolTipIcon.Error
                TaskIcon.ShowBalloonTip(3000)
                WritePrivateProfileString("NowData", "LastUseTime", UseSecond, ConfPath)
                UseSecond = 60
                CanUse.StartH = -1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves the balance unless it is already saved, then marks it saved so the closing and button
    ''' handlers skip their saves.
    ''' </summary>
    Private Sub OutComputer()
        If ZoneCount = False Then
            WritePrivateProfileString("NowData", "LastUseTime", UseSecond, ConfPath)
        End If
        ZoneCount = True
        Dim si As New ProcessStartInfo
        si.FileName = "shutdown.exe"
        ' Values outside 0 to 3 leave Arguments unset.
        If EndType.Type = 0 Then si.Arguments = "/s /f /t 0"
        If EndType.Type = 1 Then si.Arguments = "/l"
        If EndType.Type = 2 Then si.Arguments = "/hybrid /f /t 0"
        If EndType.Type = 3 Then si.Arguments = "/h"
        si.WindowStyle = ProcessWindowStyle.Minimized
        Dim SleepCount As Integer = 0
        ' Starts shutdown.exe at once and again after every 6000 one-millisecond sleeps, blocking
        ' the UI thread for good. Sleeps can run longer than 1 ms, so the repeats come about six
        ' seconds apart or more.
        Do While True
            If SleepCount = 0 Then Process.Start(si)
            SleepCount = SleepCount + 1
            If SleepCount = 6000 Then
                SleepCount = 0
            End If
            Thread.Sleep(1)
        Loop
    End Sub

    Private Sub HideLink_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        Hide()
    End Sub

    ''' <summary>
    ''' A left click toggles the form; the tray icon stays visible either way.
    ''' </summary>
    Private Sub TaskIcon_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TaskIcon.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If Me.Visible = False Then
                Show()
                Activate()
            Else
                Me.Hide()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens modeless here, unlike the modal dialog on the /info start path.
    ''' </summary>
    Private Sub VerInfo_Click(sender As Object, e As EventArgs) Handles VerInfo.Click
        Call InfoDialog.Show(Me)
    End Sub

    Private Sub HelpItem_Click(sender As Object, e As EventArgs) Handles HelpItem.Click
        Call HelpView()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Call HelpView()
    End Sub

    Private Sub HelpView()
        Call HelpDialog.Show(Me)
    End Sub

    ''' <summary>
    ''' Saves the balance, then starts PCTimerConfig.exe from the program folder with its unlock
    ''' argument. On Error Resume Next drops any start failure silently.
    ''' </summary>
    Private Sub UnlockB_Click(sender As Object, e As EventArgs) Handles UnlockB.Click
        If ZoneCount = False Then
            WritePrivateProfileString("NowData", "LastUseTime", UseSecond, ConfPath)
        End If
        If Not System.IO.File.Exists(Application.StartupPath & "\PCTimerConfig.exe") Then
            MsgBox("PCTimerConfig.exeが見つかりません。再インストールして下さい。", MsgBoxStyle.Critical, "PCTimer - 重大なエラー")
            Exit Sub
        End If
        On Error Resume Next
        Process.Start(Application.StartupPath & "\PCTimerConfig.exe", "/unrock")
    End Sub

    ''' <summary>
    ''' Same save-and-launch sequence as UnlockB_Click, with /exit; it does not close this form
    ''' itself.
    ''' </summary>
    Private Sub stopB_Click(sender As Object, e As EventArgs) Handles stopB.Click
        If ZoneCount = False Then
            WritePrivateProfileString("NowData", "LastUseTime", UseSecond, ConfPath)
        End If
        If Not System.IO.File.Exists(Application.StartupPath & "\PCTimerConfig.exe") Then
            MsgBox("PCTimerConfig.exeが見つかりません。再インストールして下さい。", MsgBoxStyle.Critical, "PCTimer - 重大なエラー")
            Exit Sub
        End If
        On Error Resume Next
        Process.Start(Application.StartupPath & "\PCTimerConfig.exe", "/exit")
    End Sub

End Class
