' Runs an administrator-only settings tool for the PCTimer program, keeping its options in an
' INI-style system.conf at the root of the drive it runs from. Form load checks rights and that
' the file can be read and written, handles the /exit and /unrock command-line switches, then
' fills the tab pages from the file, the Run registry key and a WMI list of local accounts. The
' user steps through the tabs: MainTabs_Selecting checks the time page and builds a summary on the
' last page. EnterButton then writes the values back through ConfigSave and, when users are
' checked, adds the Run value through RegSave. NowPCTimer mirrors whether that Run value exists
' and drives the unregister button and the status label.
Imports System.ComponentModel
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Data


Public Class Form1


    ''' <summary>
    ''' Checks the current Windows identity against the built-in Administrators role; Form1_Load
    ''' ends the process when this is false, before any write to the machine-wide Run key is
    ''' attempted.
    ''' </summary>
    Shared Function IsAdministrator() As Boolean
        Dim identity As System.Security.Principal.WindowsIdentity = System.Security.Principal.WindowsIdentity.GetCurrent()
        Dim principal As New System.Security.Principal.WindowsPrincipal(identity)
        Return principal.IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator)
    End Function

    ''' <summary>
    ''' GetDirectoryRoot gives the drive root, e.g. "C:\" for a program under C:\, so the file
    ''' becomes C:\.PCTimerSystem\system.conf; every profile read and write below uses this path.
    ''' </summary>
    Dim ConfPath = System.IO.Directory.GetDirectoryRoot(Application.StartupPath) + ".PCTimerSystem\system.conf" 'system.confへのパス
    ''' <summary>
    ''' MainTabs_Selecting reads this as the page being left and stores the new page at its end.
    ''' </summary>
    Dim NowTabIndex = 0             '現在選択されているタブのインデックス
    ''' <summary>
    ''' Loaded from TimerMain/UseSecond; stays -1 when that key is missing.
    ''' </summary>
    Dim UseSecond = -1              '利用時間（秒）
    ''' <summary>
    ''' True when the Run value PCTimerStartUp exists; set by Form1_Load, RegSave and
    ''' UnEnterB_Click, and used to enable the unregister button.
    ''' </summary>
    Dim NowPCTimer As Boolean = False 'PCTimerが有効かどうか

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The checks run in order (rights, file exists, ReadTest equals 1, WriteTest can be
        ' written), and each one ends the process with code 1 before the form is shown.
        If Not IsAdministrator() Then
            MsgBox("管理者権限で実行して下さい。", MsgBoxStyle.Critical, "PCTimer - 権限エラー")
            Environment.Exit(1)
        End If

        If Not System.IO.File.Exists(ConfPath) Then 'ファイルが存在せず、読み取れない場合
            MsgBox("system.confが見つかりません。再インストールして下さい。", MsgBoxStyle.Critical, "PCTimer管理ツール - 重大なエラー")
            Environment.Exit(1)
        End If

        ' The file must hold Test/ReadTest=1; a missing key yields the default -1 and counts as
        ' unreadable.
        If GetPrivateProfileInt("Test", "ReadTest", -1, ConfPath) <> 1 Then
            MsgBox("system.confが読み取れません。再インストールして下さい。", MsgBoxStyle.Critical, "PCTimer管理ツール - 重大なエラー")
            Environment.Exit(1)
        End If

        ' WritePrivateProfileString returns zero on failure, so a read-only or locked file stops
        ' here.
        If WritePrivateProfileString("Test", "WriteTest", 1, ConfPath) = 0 Then
            MsgBox("system.confに書き込めません。読み取り専用になっているか、他のアプリによって使用されています。", MsgBoxStyle.Critical, "PCTimer管理ツール - 重大なエラー")
            Environment.Exit(1)
        End If


        Dim CmdLine() As String = Environment.GetCommandLineArgs
        Dim key As RegistryKey
        If CmdLine.Length > 1 Then

            ' Confirms, then stops the running timer whose process ID is stored in
            ' NowData/NowProcessID; the Run value is left in place, so it starts again at next
            ' boot. Every branch exits, so the form never shows.
            If LCase(CmdLine(1)) = "/exit" Then
                If MsgBox("PCが再び起動されると再開されます。一時終了しますか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "PCTimer - 確認") = MsgBoxResult.No Then
                    Environment.Exit(0)
                Else
                    Try
                        Dim TimerProcess = Process.GetProcessById(GetPrivateProfileInt("NowData", "NowProcessID", 0, ConfPath))
                        ' The name check keeps a reused process ID belonging to another program
                        ' from being killed.
                        If String.Equals(TimerProcess.ProcessName, "PCTimer", StringComparison.OrdinalIgnoreCase) Then TimerProcess.Kill()
                        TimerProcess.Dispose()
                        Environment.Exit(0)
                    Catch ex As System.ArgumentException
                        Environment.Exit(1)
                    End Try
                End If
            End If

            If LCase(CmdLine(1)) = "/unrock" Then
                ' Called with no arguments, which the Optional parameters of UnEnterB_Click allow;
                ' it still asks for confirmation, and the form then loads normally.
                UnEnterB_Click()
            End If
        End If

        ' Opened read-only; only the presence of the value matters, not the path it holds.
        key = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run")
        If key Is Nothing Then : NowPCTimer = False
        Else
            If key.GetValue("PCTimerStartUp", Nothing) = Nothing Then
                NowPCTimer = False
            Else
                NowPCTimer = True
            End If
            key.Close()
        End If
        UnEnterB.Enabled = NowPCTimer
        If NowPCTimer Then
            LabelNow.Text = "現在、PCTimerは有効です。"
        Else
            LabelNow.Text = "現在、PCTimerは無効です。"
        End If

        UseSecond = GetPrivateProfileInt("TimerMain", "UseSecond", -1, ConfPath)
        ' SecondToTime splits the seconds, e.g. 7500 gives 2 hours and 5 minutes; a missing key
        ' (-1) gives 0 and 0 because \ truncates toward zero.
        UseTimeH.Value = SecondToTime(UseSecond, 0)
        UseTimeM.Value = SecondToTime(UseSecond, 1)

        Dim CanUseHs = GetPrivateProfileInt("CanUseTime", "CanUseHs", -1, ConfPath)
        Dim CanUseMs = GetPrivateProfileInt("CanUseTime", "CanUseMs", 0, ConfPath)
        Dim CanUseHe = GetPrivateProfileInt("CanUseTime", "CanUseHe", -1, ConfPath)
        Dim CanUseMe = GetPrivateProfileInt("CanUseTime", "CanUseMe", 0, ConfPath)

        ' -1 in CanUseHe means no end time; the end controls are greyed and given 21 as their
        ' shown hour.
        If CanUseHe = -1 Then
            CanEZone.Checked = False
            ZoneHe.Value = 21
            ZoneMe.Value = CanUseMe
            LabelE1.Enabled = False
            LabelE2.Enabled = False
            LabelE3.Enabled = False
            ZoneHe.Enabled = False
            ZoneMe.Enabled = False
        Else
            CanEZone.Checked = True
            ZoneHe.Value = CanUseHe
            ZoneMe.Value = CanUseMe
        End If

        ' -1 in CanUseHs means no blocked period at all, which also disables the end-time checkbox
        ' and controls; 20 is the shown start hour.
        If CanUseHs = -1 Then
            CanEZone.Enabled = False
            LabelE1.Enabled = False
            LabelE2.Enabled = False
            LabelE3.Enabled = False
            ZoneHe.Enabled = False
            ZoneMe.Enabled = False
            ZoneHs.Value = 20
            ZoneMs.Value = CanUseMs
            LabelS1.Enabled = False
            LabelS2.Enabled = False
            LabelS3.Enabled = False
            ZoneHs.Enabled = False
            ZoneMs.Enabled = False
            NoTimeZoneR.Checked = True
        Else
            ZoneHs.Value = CanUseHs
            ZoneMs.Value = CanUseMs
            YesTimeZoneR.Checked = True
        End If

        ' Pos 0 to 3 map to the four corners; a missing key gives 3, and any other number leaves
        ' the box text unchanged.
        Dim Pos = GetPrivateProfileInt("TimerMain", "Pos", 3, ConfPath)
        If Pos = 0 Then : PosCBox.Text = "左上"
        End If
        If Pos = 1 Then : PosCBox.Text = "右上"
        End If
        If Pos = 2 Then : PosCBox.Text = "左下"
        End If
        If Pos = 3 Then : PosCBox.Text = "右下"
        End If

        ' EndType 0 is shutdown, 1 logoff (the default), 2 shutdown with fast startup, 3
        ' hibernate. A stored 2 falls back to plain shutdown with the option disabled when
        ' CanHybrid is false.
        Dim EndType = GetPrivateProfileInt("TimerMain", "EndType", 1, ConfPath)
        If EndType = 0 Or EndType = 2 Then
            If EndType = 2 Then
                If Not CanHybrid() Then
                    EndType = 0
                    CanFastExit.Enabled = False
                Else
                    CanFastExit.Checked = True
                End If
            End If
            EndTypeCB.Text = "シャットダウン"
        Else
            CanFastExit.Enabled = False
        End If
        ' Not applies to the comparison first, so on a CanHybrid system any non-zero type checks
        ' the fast-start box; ConfigSave only turns that into 2 when shutdown is selected.
        If Not EndType = 0 And CanHybrid() Then : CanFastExit.Checked = True
        End If
        If EndType = 1 Then : EndTypeCB.Text = "ログオフ"
        End If
        If EndType = 3 Then : EndTypeCB.Text = "休止状態"
        End If

        ' The WMI locator is created late-bound from its ProgID and cast to SWbemLocator.
        Dim Locator = CType(CreateObject("WbemScripting.SWbemLocator"), WbemScripting.SWbemLocator)
        Dim cimv2 As WbemScripting.SWbemServices = Locator.ConnectServer(".")
        Dim Users = cimv2.ExecQuery("Select * From Win32_UserAccount")
        Dim User As Object
        For Each User In Users
            ' Names containing "$" and the defaultaccount, guest and administrator accounts are
            ' left out, case-insensitively; CanAllUser adds them back on demand.
            If LCase(User.Name) <> "defaultaccount" And InStr(User.Name, "$") = 0 And LCase(User.Name) <> "guest" And LCase(User.Name) <> "administrator" Then UserCLB.Items.Add(User.Name)
        Next

        Users = Nothing
        User = Nothing
        Locator = Nothing
        cimv2 = Nothing

        Dim i As Integer = 1
        ' A 255-space buffer for the API to fill; the saved list has the form name+name+ as
        ' written by ConfigSave.
        Dim UserList As String = New String(" "c, 255)
        If GetPrivateProfileString("User", "TimerUsers", Nothing, UserList, UserList.Length, ConfPath) <> 0 Then
            ' Example: "alice+bob+" yields alice (i goes 1 to 7) and bob (7 to 11); at 11 InStr
            ' returns 0, so 0-11 < 1 ends the loop. An empty entry such as "++" also ends it.
            Do
                If InStr(i, UserList, "+") - i < 1 Then Exit Do
                For Index = 0 To UserCLB.Items.Count - 1
                    ' Stored names that are not in the WMI list match nothing and are skipped.
                    If Mid(UserList, i, InStr(i, UserList, "+") - i) = UserCLB.Items.Item(Index) Then UserCLB.SetItemChecked(Index, True)
                Next
                i = InStr(i, UserList, "+") + 1
            Loop
        End If

    End Sub

    ''' <summary>
    ''' Writes every page back to system.conf with the same sections and -1 markers that Form1_Load
    ''' reads; nothing goes to the registry here.
    ''' </summary>
    Private Sub ConfigSave()
        Dim EndType As Short
        ' Only hours and minutes are kept, with seconds always 0, e.g. 2h5m stores 7500;
        ' LastUseTime gets the same value.
        WritePrivateProfileString("TimerMain", "UseSecond", TimeToSecond(UseTimeH.Value, UseTimeM.Value, 0), ConfPath)
        WritePrivateProfileString("NowData", "LastUseTime", TimeToSecond(UseTimeH.Value, UseTimeM.Value, 0), ConfPath)
        ' Inverse of the Load mapping; if no text matches, EndType keeps its default 0.
        If EndTypeCB.Text = "シャットダウン" And Not (CanFastExit.Checked) Then : EndType = 0
        End If
        If EndTypeCB.Text = "シャットダウン" And CanFastExit.Checked Then : EndType = 2
        End If
        If EndTypeCB.Text = "ログオフ" Then : EndType = 1
        End If
        If EndTypeCB.Text = "休止状態" Then : EndType = 3
        End If
        WritePrivateProfileString("TimerMain", "EndType", EndType, ConfPath)

        ' EndType is reused here as the corner index 0 to 3 for Pos.
        If PosCBox.Text = "左上" Then : EndType = 0
        End If
        If PosCBox.Text = "右上" Then : EndType = 1
        End If
        If PosCBox.Text = "左下" Then : EndType = 2
        End If
        If PosCBox.Text = "右下" Then : EndType = 3
        End If
        WritePrivateProfileString("TimerMain", "Pos", EndType, ConfPath)

        ' Each checked name is followed by "+", e.g. "alice+bob+", the format Form1_Load splits;
        ' no selection writes an empty string.
        Dim Users = ""
        For i = 0 To UserCLB.CheckedItems.Count - 1
            Users += (UserCLB.CheckedItems.Item(i) & "+")
        Next
        WritePrivateProfileString("User", "TimerUsers", Users, ConfPath)

        ' Only the hour fields carry the -1 "off" marker; the minute fields are always written
        ' with whatever the spin boxes hold.
        If NoTimeZoneR.Checked Then
            WritePrivateProfileString("CanUseTime", "CanUseHs", -1, ConfPath)
        Else
            WritePrivateProfileString("CanUseTime", "CanUseHs", ZoneHs.Value, ConfPath)
        End If
        WritePrivateProfileString("CanUseTime", "CanUseMs", ZoneMs.Value, ConfPath)
        If CanEZone.Checked Then
            WritePrivateProfileString("CanUseTime", "CanUseHe", ZoneHe.Value, ConfPath)
        Else
            WritePrivateProfileString("CanUseTime", "CanUseHe", -1, ConfPath)
        End If
        WritePrivateProfileString("CanUseTime", "CanUseMe", ZoneMe.Value, ConfPath)

    End Sub

    ''' <summary>
    ''' True only when the OS reports version 6.2 exactly, e.g. 6.1 or 10.0 gives false; this gates
    ''' the fast-startup shutdown option (EndType 2).
    ''' </summary>
    Private Function CanHybrid() As Boolean
        If Environment.OSVersion.Version.Major = 6 And Environment.OSVersion.Version.Minor = 2 Then
            Return True
        End If
        Return False
    End Function

    Function TimeToSecond(ByVal h As Integer, ByVal m As Short, ByVal s As Short) As Integer
        'Hours = 時
        'Minutes = 分
        'Seconds = 秒
        ' Example: 2, 5, 0 gives 7500.
        Return h * 3600 + m * 60 + s
    End Function

    ''' <summary>
    ''' Returns Object: an Integer part for types 0 to 2, a zero-padded string for 3 (7500 gives
    ''' "02:05:00"), and -1 for any other type. Parts of two or more digits are kept as they are,
    ''' e.g. 100 hours stays "100".
    ''' </summary>
    Function SecondToTime(ByVal Second As Integer, ByVal ReturnType As Short)  'セカンドからタイムを返す
        'ReturnType:0=時 1=分 2=秒 3=全ての情報をString (HH:MM:SS) 型で返す

        If ReturnType = 0 Then    '0の時
            Return Second \ 3600
        End If

        If ReturnType = 1 Then    '1の時
            Dim gh As Integer
            gh = Second \ 3600
            Return (Second - gh * 3600) \ 60
        End If

        If ReturnType = 2 Then    '2の時
            Dim gh As Integer
            Dim gm As Integer
            gh = Second \ 3600
            gm = (Second - gh * 3600) \ 60
            Return Second - gh * 3600 - gm * 60
        End If

        If ReturnType = 3 Then
            Dim s1 As String        '時
            Dim s2 As String        '分
            Dim s3 As String        '秒

            s1 = CStr(Second \ 3600)
            s2 = CStr((Second - CInt(s1) * 3600) \ 60)
            s3 = CStr((Second - CInt(s1) * 3600 - CInt(s2) * 60))

            If Len(s1) < 2 Then s1 = "0" + s1
            If Len(s2) < 2 Then s2 = "0" + s2
            If Len(s3) < 2 Then s3 = "0" + s3

            Return s1 + ":" + s2 + ":" + s3
        End If

        Return -1
    End Function

    ''' <summary>
    ''' Points the HKLM Run value at PCTimer.exe beside this tool so Windows starts it at logon. Any
    ''' exception is reported as a rights error and leaves NowPCTimer unchanged.
    ''' </summary>
    Private Sub RegSave()
        Try
            With Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run")
                .SetValue("PCTimerStartUp", Application.StartupPath + "\PCTimer.exe", RegistryValueKind.String)
                .Close()
                .Dispose()
            End With
            NowPCTimer = True
            MsgBox("登録が正常に終了しました。再起動後に有効になります。", MsgBoxStyle.Information, "PCTimer - 情報")
        Catch ex As Exception
            MsgBox("レジストリの書き込み権限がありません。管理者権限で起動して下さい。", MsgBoxStyle.Critical, "PCTimer - 権限エラー")
        End Try
    End Sub

    Private Sub InfoLink_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles InfoLink.LinkClicked
        Try
            ' A missing PCTimer.exe raises FileNotFoundException, which is shown as a reinstall
            ' error.
            Shell(Application.StartupPath + "\PCTimer.exe /info", AppWinStyle.MinimizedFocus)
        Catch ex As IO.FileNotFoundException
            MsgBox("PCTimer.exeが見つかりません。再インストールして下さい。", MsgBoxStyle.Critical, "PCTimer - 重大なエラー")
        End Try
    End Sub

    ''' <summary>
    ''' Fires before every tab change, including those made by TabBackB and NextTabB; the code
    ''' treats SelectedIndex as the page being entered and NowTabIndex as the page being left.
    ''' </summary>
    Private Sub MainTabs_Selecting(sender As Object, e As TabControlCancelEventArgs) Handles MainTabs.Selecting
        If NowTabIndex = 1 Then
            ' The daily time must be more than 5 minutes: 0h5m is rejected and 0h6m passes. On
            ' failure the move is cancelled, so the user stays on the time page and NowTabIndex keeps it.
            If UseTimeH.Value = 0 And UseTimeM.Value <= 5 Then
                System.Media.SystemSounds.Exclamation.Play()
                ErrorAlert.SetError(LabelErr, "最低でも６分以上の時間を指定してください。")
                MainTabs.SelectedIndex = NowTabIndex
                e.Cancel = True
                Exit Sub
            Else
                ErrorAlert.Clear()
            End If
        End If
        ' Page 0 refreshes the status from NowPCTimer, which RegSave or UnEnterB_Click may have
        ' changed since.
        If MainTabs.SelectedIndex = 0 Then
            UnEnterB.Enabled = NowPCTimer
            If NowPCTimer Then
                LabelNow.Text = "現在、PCTimerは有効です。"
            Else
                LabelNow.Text = "現在、PCTimerは無効です。"
            End If
        End If
        ' Page 3 rebuilds the summary from the controls, not from the file, so it shows choices
        ' not yet saved.
        If MainTabs.SelectedIndex = 3 Then
            Setting.Text = "PCを１日に使用できる時間：" & UseTimeH.Value & "時間" & UseTimeM.Value & "分" & vbCrLf
            Setting.Text += "使用不可時間帯の設定："
            If Not YesTimeZoneR.Checked Then
                Setting.Text += "設定なし" + vbCrLf
            Else
                If Not CanEZone.Checked Then
                    Setting.Text += ZoneHs.Value & "時" & ZoneMs.Value & "分以降の使用を禁止" & vbCrLf
                Else
                    Setting.Text += ZoneHs.Value & "時" & ZoneMs.Value & "分から" & ZoneHe.Value & "時" & ZoneMe.Value & "分の間の使用を禁止する。" & vbCrLf
                End If
            End If
            Setting.Text += "使用できなくなると強制的に" + EndTypeCB.Text + "を実行します。"
            If CanFastExit.Checked And EndTypeCB.Text = "シャットダウン" Then
                Setting.Text += vbCrLf + "（高速スタートアップを使用します。）"
            End If
            Setting.Text += vbCrLf
            Setting.Text += "対象ユーザー："
            If UserCLB.CheckedItems.Count <> 0 Then
                For i = 0 To UserCLB.CheckedItems.Count - 1
                    Setting.Text += UserCLB.CheckedItems.Item(i)
                    ' Puts a separator between names only, none after the last.
                    If Not i = UserCLB.CheckedItems.Count - 1 Then : Setting.Text += " , "
                    End If
                Next
            Else
                Setting.Text += "設定なし（PCに登録できません）"
            End If
            Setting.Text += vbCrLf
            Setting.Text += "表示位置：" + PosCBox.Text + vbCrLf
        End If

        ' Recorded only when the move is allowed, since the cancelled branch exits earlier.
        NowTabIndex = MainTabs.SelectedIndex

    End Sub

    ''' <summary>
    ''' The end-time controls follow the checkbox, while the YesTimeZoneR and NoTimeZoneR handlers
    ''' also set their enabled state.
    ''' </summary>
    Private Sub CanEZone_CheckedChanged(sender As Object, e As EventArgs) Handles CanEZone.CheckedChanged
        If CanEZone.Checked Then
            ZoneHe.Enabled = True
            ZoneMe.Enabled = True
            LabelE1.Enabled = True
            LabelE2.Enabled = True
            LabelE3.Enabled = True
        Else
            LabelE1.Enabled = False
            LabelE2.Enabled = False
            LabelE3.Enabled = False
            ZoneHe.Enabled = False
            ZoneMe.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Runs on every state change of the button, checked or unchecked, and disables every time-zone
    ''' control either way.
    ''' </summary>
    Private Sub NoTimeZoneR_CheckedChanged(sender As Object, e As EventArgs) Handles NoTimeZoneR.CheckedChanged
        CanEZone.Enabled = False
        LabelE1.Enabled = False
        LabelE2.Enabled = False
        LabelE3.Enabled = False
        ZoneHe.Enabled = False
        ZoneMe.Enabled = False
        LabelS1.Enabled = False
        LabelS2.Enabled = False
        LabelS3.Enabled = False
        ZoneHs.Enabled = False
        ZoneMs.Enabled = False
    End Sub
    ''' <summary>
    ''' Re-enables the end-time controls only if CanEZone is checked, matching
    ''' CanEZone_CheckedChanged.
    ''' </summary>
    Private Sub YesTimeZoneR_CheckedChanged(sender As Object, e As EventArgs) Handles YesTimeZoneR.CheckedChanged
        CanEZone.Enabled = True
        If CanEZone.Checked Then
            LabelE1.Enabled = True
            LabelE2.Enabled = True
            LabelE3.Enabled = True
            ZoneHe.Enabled = True
            ZoneMe.Enabled = True
        End If
        LabelS1.Enabled = True
        LabelS2.Enabled = True
        LabelS3.Enabled = True
        ZoneHs.Enabled = True
        ZoneMs.Enabled = True
    End Sub

    Private Sub EndTypeCB_SelectedIndexChanged(sender As Object, e As EventArgs) Handles EndTypeCB.SelectedIndexChanged
        ' Fast startup is offered only for shutdown on a CanHybrid system.
        If EndTypeCB.Text = "シャットダウン" And CanHybrid() Then
            CanFastExit.Enabled = True
        Else
            CanFastExit.Enabled = False
        End If
        If EndTypeCB.Text = "休止状態" Then
            MsgBox("お使いのPCで休止状態が使用できるか（有効にされているか）お確かめ下さい。" + vbCrLf +
                   "（デスクトップでAlt + F4を押し、電源メニューの一覧に休止状態の項目があれば使用できます。" +
                   "休止状態が使用できないPCで休止状態を設定するとPCを強制終了出来ません。）", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "PCTimer - 重要な情報")
        End If
    End Sub

    ''' <summary>
    ''' Checking adds the accounts that Form1_Load filtered out, using the opposite test, so each
    ''' check adds them again; unchecking removes all of them.
    ''' </summary>
    Private Sub CanAllUser_CheckedChanged(sender As Object, e As EventArgs) Handles CanAllUser.CheckedChanged

        Dim i As Integer

        If CanAllUser.Checked Then
            MsgBox("お使いのPCで無効に設定されているユーザーや、システムユーザーが含まれます。", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "PCTimer - 情報")
            Dim Locator = CType(CreateObject("WbemScripting.SWbemLocator"), WbemScripting.SWbemLocator)
            Dim cimv2 As WbemScripting.SWbemServices = Locator.ConnectServer(".")
            Dim Users = cimv2.ExecQuery("Select * From Win32_UserAccount")
            For Each User In Users
                If LCase(User.Name) = "defaultaccount" Or InStr(User.Name, "$") <> 0 Or LCase(User.Name) = "guest" Or LCase(User.Name) = "administrator" Then UserCLB.Items.Add(User.Name)
            Next
        Else
            i = 0
            ' i is the live index: it advances only when nothing is removed, because RemoveAt
            ' shifts later items down. The loop runs the original Count times, one step per item,
            ' so i never passes the end.
            For t = 0 To UserCLB.Items.Count - 1
                If LCase(UserCLB.Items.Item(i)) = "defaultaccount" Or InStr(UserCLB.Items.Item(i), "$") <> 0 Or LCase(UserCLB.Items.Item(i)) = "guest" Or LCase(UserCLB.Items.Item(i)) = "administrator" Then
                    UserCLB.Items.RemoveAt(i)
                Else
                    i = i + 1
                End If
            Next
        End If
    End Sub


    Private Sub TabBackB_Click(sender As Object, e As EventArgs) Handles TabBackB.Click
        ' The bounds 0 and 3 match the four pages; setting SelectedIndex still goes through
        ' MainTabs_Selecting, so the time check applies to these buttons too.
        If Not MainTabs.SelectedIndex = 0 Then MainTabs.SelectedIndex = MainTabs.SelectedIndex - 1
    End Sub

    Private Sub NextTabB_Click(sender As Object, e As EventArgs) Handles NextTabB.Click
        If MainTabs.SelectedIndex = 3 Then Exit Sub
        MainTabs.SelectedIndex = MainTabs.SelectedIndex + 1
    End Sub

    ''' <summary>
    ''' Settings are saved even when no user is checked; only registration in the Run key is skipped
    ''' then.
    ''' </summary>
    Private Sub EnterButton_Click(sender As Object, e As EventArgs) Handles EnterButton.Click
        If MsgBox("上記内容で登録します。" + vbCrLf + "本当によろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "PCTimer - 確認") = MsgBoxResult.No Then Exit Sub
        ConfigSave()
        If UserCLB.CheckedItems.Count = 0 Then MsgBox("ユーザーが選択されていないため設定を保存しました。" + vbCrLf + "※PCには登録されていません。", MsgBoxStyle.Information, "PCTimer - 情報") Else RegSave()
    End Sub

    ''' <summary>
    ''' Stops the running timer as the /exit path does, then deletes the Run value; the settings in
    ''' system.conf are kept.
    ''' </summary>
    Private Sub UnEnterB_Click(Optional ByVal sender As System.Object = Nothing, Optional ByVal e As System.EventArgs = Nothing) Handles UnEnterB.Click
        Dim key As RegistryKey
        If MsgBox("登録を解除します。本当によろしいですか？" + vbCrLf + "（設定データは保持されます）", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "PCTimer - 確認") = MsgBoxResult.No Then Exit Sub

        ' A missing process (ArgumentException) is ignored so that unregistering still goes ahead.
        Try
            Dim TimerProcess = Process.GetProcessById(GetPrivateProfileInt("NowData", "NowProcessID", 0, ConfPath))
            If String.Equals(TimerProcess.ProcessName, "PCTimer", StringComparison.OrdinalIgnoreCase) Then TimerProcess.Kill()
            TimerProcess.Dispose()
        Catch ex As System.ArgumentException
        End Try

        Try
            ' CreateSubKey opens the key writable, which DeleteValue needs; passing False to
            ' DeleteValue avoids an exception when the value is already gone.
            key = Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run")
            key.DeleteValue("PCTimerStartUp", False)
            key.Close()
            key.Dispose()
            NowPCTimer = False
            MsgBox("PCTimerが正常に解除されました。", MsgBoxStyle.Information, "PCTimer - 情報")
        Catch ex As Exception
            MsgBox("レジストリの書き込み権限がありません。管理者権限で起動して下さい。", MsgBoxStyle.Critical, "PCTimer - 権限エラー")
        End Try

        UnEnterB.Enabled = NowPCTimer
        If NowPCTimer Then
            LabelNow.Text = "現在、PCTimerは有効です。"
        Else
            LabelNow.Text = "現在、PCTimerは無効です。"
        End If
    End Sub

    Private Sub Form1_HelpButtonClicked(sender As Object, e As CancelEventArgs) Handles MyBase.HelpButtonClicked
        Try
            ' Opens the .chm through its file association; a missing file surfaces as
            ' Win32Exception.
            Process.Start(Application.StartupPath + "\PCTimerHelp.chm")
        Catch ex As System.ComponentModel.Win32Exception
            MsgBox("ヘルプファイルが見つかりません。再インストールして下さい。", MsgBoxStyle.Critical, "PCTimer - エラー")
        End Try
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            Process.Start(Application.StartupPath + "\PCTimerHelp.chm")
        Catch ex As System.ComponentModel.Win32Exception
            MsgBox("ヘルプファイルが見つかりません。再インストールして下さい。", MsgBoxStyle.Critical, "PCTimer - エラー")
        End Try
    End Sub

    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' A close requested by Application.Exit skips the prompt; answering No cancels the close.
        If Not e.CloseReason = CloseReason.ApplicationExitCall Then
            If MsgBox("登録されていない情報は破棄されます。終了しますか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "PCTimer - 終了") = MsgBoxResult.No Then e.Cancel = True
        End If
    End Sub

    Private Sub ExitB_Click(sender As Object, e As EventArgs) Handles ExitB.Click
        If MsgBox("登録されていない情報は破棄されます。終了しますか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "PCTimer - 終了") = MsgBoxResult.Yes Then
            ' Environment.Exit ends the process straight after this prompt.
            Environment.Exit(0)
        End If
    End Sub

End Class
