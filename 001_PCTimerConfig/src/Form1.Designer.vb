<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.MainTabs = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.LabelNow = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.InfoLink = New System.Windows.Forms.LinkLabel()
        Me.UnEnterB = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.LabelE3 = New System.Windows.Forms.Label()
        Me.LabelS3 = New System.Windows.Forms.Label()
        Me.LabelE2 = New System.Windows.Forms.Label()
        Me.LabelE1 = New System.Windows.Forms.Label()
        Me.ZoneMe = New System.Windows.Forms.NumericUpDown()
        Me.ZoneHe = New System.Windows.Forms.NumericUpDown()
        Me.CanEZone = New System.Windows.Forms.CheckBox()
        Me.LabelS2 = New System.Windows.Forms.Label()
        Me.LabelS1 = New System.Windows.Forms.Label()
        Me.ZoneMs = New System.Windows.Forms.NumericUpDown()
        Me.ZoneHs = New System.Windows.Forms.NumericUpDown()
        Me.YesTimeZoneR = New System.Windows.Forms.RadioButton()
        Me.NoTimeZoneR = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LabelErr = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.UseTimeM = New System.Windows.Forms.NumericUpDown()
        Me.UseTimeH = New System.Windows.Forms.NumericUpDown()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.PosCBox = New System.Windows.Forms.ComboBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.CanFastExit = New System.Windows.Forms.CheckBox()
        Me.EndTypeCB = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.CanAllUser = New System.Windows.Forms.CheckBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.UserCLB = New System.Windows.Forms.CheckedListBox()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.EnterButton = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Setting = New System.Windows.Forms.TextBox()
        Me.TabBackB = New System.Windows.Forms.Button()
        Me.NextTabB = New System.Windows.Forms.Button()
        Me.ExitB = New System.Windows.Forms.Button()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.ErrorAlert = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.MainTabs.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.ZoneMe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ZoneHe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ZoneMs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ZoneHs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.UseTimeM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UseTimeH, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.ErrorAlert, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainTabs
        '
        Me.MainTabs.Controls.Add(Me.TabPage1)
        Me.MainTabs.Controls.Add(Me.TabPage2)
        Me.MainTabs.Controls.Add(Me.TabPage3)
        Me.MainTabs.Controls.Add(Me.TabPage4)
        Me.MainTabs.Location = New System.Drawing.Point(12, 1)
        Me.MainTabs.Name = "MainTabs"
        Me.MainTabs.SelectedIndex = 0
        Me.MainTabs.Size = New System.Drawing.Size(443, 308)
        Me.MainTabs.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.LabelNow)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.InfoLink)
        Me.TabPage1.Controls.Add(Me.UnEnterB)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.PictureBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(435, 279)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "PCTimer"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'LabelNow
        '
        Me.LabelNow.AutoSize = True
        Me.LabelNow.ForeColor = System.Drawing.Color.Red
        Me.LabelNow.Location = New System.Drawing.Point(114, 259)
        Me.LabelNow.Name = "LabelNow"
        Me.LabelNow.Size = New System.Drawing.Size(182, 15)
        Me.LabelNow.TabIndex = 7
        Me.LabelNow.Text = "現在、PCTimerは****です。"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(117, 179)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(170, 30)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "プロジェクトバージョン : 1.0.0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ソフトウェアバージョン : 1.0.0"
        '
        'InfoLink
        '
        Me.InfoLink.AutoSize = True
        Me.InfoLink.Location = New System.Drawing.Point(147, 152)
        Me.InfoLink.Name = "InfoLink"
        Me.InfoLink.Size = New System.Drawing.Size(107, 15)
        Me.InfoLink.TabIndex = 5
        Me.InfoLink.TabStop = True
        Me.InfoLink.Text = "バージョン情報(&I)"
        '
        'UnEnterB
        '
        Me.UnEnterB.Location = New System.Drawing.Point(111, 225)
        Me.UnEnterB.Name = "UnEnterB"
        Me.UnEnterB.Size = New System.Drawing.Size(187, 31)
        Me.UnEnterB.TabIndex = 3
        Me.UnEnterB.Text = "PCTimerの解除(&U)"
        Me.UnEnterB.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(43, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(364, 75)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "PCTimerは簡単にPCの使用時間や時間帯を制限できます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "本管理ツールではPCTimerを" & _
    "設定します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "[次へ(N)>]を押すと次のステップへ、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "[<戻る(B)]を押すと前のステップに戻り" & _
    "ます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "詳細なヘルプは[ヘルプ(&H)]をクリックして下さい。"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("メイリオ", 13.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(54, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(233, 36)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "PCTimerへようこそ"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.pctrimer
        Me.PictureBox1.Location = New System.Drawing.Point(16, 14)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(126, 128)
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Controls.Add(Me.GroupBox1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(435, 279)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "時間設定"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.LabelE3)
        Me.GroupBox2.Controls.Add(Me.LabelS3)
        Me.GroupBox2.Controls.Add(Me.LabelE2)
        Me.GroupBox2.Controls.Add(Me.LabelE1)
        Me.GroupBox2.Controls.Add(Me.ZoneMe)
        Me.GroupBox2.Controls.Add(Me.ZoneHe)
        Me.GroupBox2.Controls.Add(Me.CanEZone)
        Me.GroupBox2.Controls.Add(Me.LabelS2)
        Me.GroupBox2.Controls.Add(Me.LabelS1)
        Me.GroupBox2.Controls.Add(Me.ZoneMs)
        Me.GroupBox2.Controls.Add(Me.ZoneHs)
        Me.GroupBox2.Controls.Add(Me.YesTimeZoneR)
        Me.GroupBox2.Controls.Add(Me.NoTimeZoneR)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 110)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(406, 163)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "時間帯の制限"
        '
        'LabelE3
        '
        Me.LabelE3.AutoSize = True
        Me.LabelE3.Location = New System.Drawing.Point(48, 101)
        Me.LabelE3.Name = "LabelE3"
        Me.LabelE3.Size = New System.Drawing.Size(22, 15)
        Me.LabelE3.TabIndex = 21
        Me.LabelE3.Text = "～"
        '
        'LabelS3
        '
        Me.LabelS3.AutoSize = True
        Me.LabelS3.Location = New System.Drawing.Point(266, 132)
        Me.LabelS3.Name = "LabelS3"
        Me.LabelS3.Size = New System.Drawing.Size(124, 15)
        Me.LabelS3.TabIndex = 20
        Me.LabelS3.Text = "の使用を禁止する。"
        '
        'LabelE2
        '
        Me.LabelE2.AutoSize = True
        Me.LabelE2.Location = New System.Drawing.Point(251, 101)
        Me.LabelE2.Name = "LabelE2"
        Me.LabelE2.Size = New System.Drawing.Size(49, 15)
        Me.LabelE2.TabIndex = 19
        Me.LabelE2.Text = "分の間"
        '
        'LabelE1
        '
        Me.LabelE1.AutoSize = True
        Me.LabelE1.Location = New System.Drawing.Point(140, 101)
        Me.LabelE1.Name = "LabelE1"
        Me.LabelE1.Size = New System.Drawing.Size(22, 15)
        Me.LabelE1.TabIndex = 18
        Me.LabelE1.Text = "時"
        '
        'ZoneMe
        '
        Me.ZoneMe.Location = New System.Drawing.Point(183, 99)
        Me.ZoneMe.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.ZoneMe.Name = "ZoneMe"
        Me.ZoneMe.Size = New System.Drawing.Size(59, 22)
        Me.ZoneMe.TabIndex = 17
        '
        'ZoneHe
        '
        Me.ZoneHe.Location = New System.Drawing.Point(75, 99)
        Me.ZoneHe.Maximum = New Decimal(New Integer() {23, 0, 0, 0})
        Me.ZoneHe.Name = "ZoneHe"
        Me.ZoneHe.Size = New System.Drawing.Size(59, 22)
        Me.ZoneHe.TabIndex = 16
        Me.ZoneHe.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'CanEZone
        '
        Me.CanEZone.AutoSize = True
        Me.CanEZone.Location = New System.Drawing.Point(24, 101)
        Me.CanEZone.Name = "CanEZone"
        Me.CanEZone.Size = New System.Drawing.Size(18, 17)
        Me.CanEZone.TabIndex = 15
        Me.CanEZone.UseVisualStyleBackColor = True
        '
        'LabelS2
        '
        Me.LabelS2.AutoSize = True
        Me.LabelS2.Location = New System.Drawing.Point(200, 62)
        Me.LabelS2.Name = "LabelS2"
        Me.LabelS2.Size = New System.Drawing.Size(52, 15)
        Me.LabelS2.TabIndex = 14
        Me.LabelS2.Text = "分以降"
        '
        'LabelS1
        '
        Me.LabelS1.AutoSize = True
        Me.LabelS1.Location = New System.Drawing.Point(89, 62)
        Me.LabelS1.Name = "LabelS1"
        Me.LabelS1.Size = New System.Drawing.Size(22, 15)
        Me.LabelS1.TabIndex = 13
        Me.LabelS1.Text = "時"
        '
        'ZoneMs
        '
        Me.ZoneMs.Location = New System.Drawing.Point(132, 60)
        Me.ZoneMs.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.ZoneMs.Name = "ZoneMs"
        Me.ZoneMs.Size = New System.Drawing.Size(59, 22)
        Me.ZoneMs.TabIndex = 12
        '
        'ZoneHs
        '
        Me.ZoneHs.Location = New System.Drawing.Point(24, 60)
        Me.ZoneHs.Maximum = New Decimal(New Integer() {23, 0, 0, 0})
        Me.ZoneHs.Name = "ZoneHs"
        Me.ZoneHs.Size = New System.Drawing.Size(59, 22)
        Me.ZoneHs.TabIndex = 11
        Me.ZoneHs.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'YesTimeZoneR
        '
        Me.YesTimeZoneR.AutoSize = True
        Me.YesTimeZoneR.Checked = True
        Me.YesTimeZoneR.Location = New System.Drawing.Point(135, 25)
        Me.YesTimeZoneR.Name = "YesTimeZoneR"
        Me.YesTimeZoneR.Size = New System.Drawing.Size(82, 19)
        Me.YesTimeZoneR.TabIndex = 1
        Me.YesTimeZoneR.TabStop = True
        Me.YesTimeZoneR.Text = "設定する"
        Me.YesTimeZoneR.UseVisualStyleBackColor = True
        '
        'NoTimeZoneR
        '
        Me.NoTimeZoneR.AutoSize = True
        Me.NoTimeZoneR.Location = New System.Drawing.Point(7, 25)
        Me.NoTimeZoneR.Name = "NoTimeZoneR"
        Me.NoTimeZoneR.Size = New System.Drawing.Size(94, 19)
        Me.NoTimeZoneR.TabIndex = 0
        Me.NoTimeZoneR.Text = "設定しない"
        Me.NoTimeZoneR.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LabelErr)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.UseTimeM)
        Me.GroupBox1.Controls.Add(Me.UseTimeH)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(411, 98)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "時間制限"
        '
        'LabelErr
        '
        Me.LabelErr.AutoSize = True
        Me.LabelErr.Location = New System.Drawing.Point(203, 47)
        Me.LabelErr.Name = "LabelErr"
        Me.LabelErr.Size = New System.Drawing.Size(22, 15)
        Me.LabelErr.TabIndex = 10
        Me.LabelErr.Text = "分"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(92, 47)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(37, 15)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "時間"
        '
        'UseTimeM
        '
        Me.UseTimeM.Location = New System.Drawing.Point(135, 45)
        Me.UseTimeM.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.UseTimeM.Name = "UseTimeM"
        Me.UseTimeM.Size = New System.Drawing.Size(59, 22)
        Me.UseTimeM.TabIndex = 8
        '
        'UseTimeH
        '
        Me.UseTimeH.Location = New System.Drawing.Point(27, 45)
        Me.UseTimeH.Maximum = New Decimal(New Integer() {23, 0, 0, 0})
        Me.UseTimeH.Name = "UseTimeH"
        Me.UseTimeH.Size = New System.Drawing.Size(59, 22)
        Me.UseTimeH.TabIndex = 7
        Me.UseTimeH.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 27)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(188, 15)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "・１日に使用できる時間の最大"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox7)
        Me.TabPage3.Controls.Add(Me.GroupBox4)
        Me.TabPage3.Controls.Add(Me.GroupBox3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 25)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(435, 279)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "ユーザー設定"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label5)
        Me.GroupBox7.Controls.Add(Me.PosCBox)
        Me.GroupBox7.Location = New System.Drawing.Point(298, 6)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(117, 165)
        Me.GroupBox7.TabIndex = 3
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "表示位置"
        '
        'Label5
        '
        Me.Label5.AutoEllipsis = True
        Me.Label5.Location = New System.Drawing.Point(13, 80)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(98, 72)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "PCTimerのウインドウ表示位置を指定できます。"
        '
        'PosCBox
        '
        Me.PosCBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PosCBox.FormattingEnabled = True
        Me.PosCBox.Items.AddRange(New Object() {"右上", "右下", "左上", "左下"})
        Me.PosCBox.Location = New System.Drawing.Point(16, 37)
        Me.PosCBox.Name = "PosCBox"
        Me.PosCBox.Size = New System.Drawing.Size(82, 23)
        Me.PosCBox.TabIndex = 2
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.CanFastExit)
        Me.GroupBox4.Controls.Add(Me.EndTypeCB)
        Me.GroupBox4.Controls.Add(Me.Label14)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 177)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(411, 96)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "終了方法"
        '
        'CanFastExit
        '
        Me.CanFastExit.AutoSize = True
        Me.CanFastExit.Location = New System.Drawing.Point(188, 51)
        Me.CanFastExit.Name = "CanFastExit"
        Me.CanFastExit.Size = New System.Drawing.Size(209, 19)
        Me.CanFastExit.TabIndex = 2
        Me.CanFastExit.Text = "高速スタートアップを利用する。"
        Me.CanFastExit.UseVisualStyleBackColor = True
        '
        'EndTypeCB
        '
        Me.EndTypeCB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.EndTypeCB.FormattingEnabled = True
        Me.EndTypeCB.Items.AddRange(New Object() {"シャットダウン", "ログオフ", "休止状態"})
        Me.EndTypeCB.Location = New System.Drawing.Point(9, 49)
        Me.EndTypeCB.Name = "EndTypeCB"
        Me.EndTypeCB.Size = New System.Drawing.Size(155, 23)
        Me.EndTypeCB.TabIndex = 1
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(6, 18)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(272, 15)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "PCを強制終了させる手段を選択して下さい。"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CanAllUser)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.UserCLB)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(286, 165)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "ユーザーの選択"
        '
        'CanAllUser
        '
        Me.CanAllUser.AutoSize = True
        Me.CanAllUser.Location = New System.Drawing.Point(6, 133)
        Me.CanAllUser.Name = "CanAllUser"
        Me.CanAllUser.Size = New System.Drawing.Size(201, 19)
        Me.CanAllUser.TabIndex = 3
        Me.CanAllUser.Text = "すべてのユーザーを表示する。"
        Me.CanAllUser.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoEllipsis = True
        Me.Label13.Location = New System.Drawing.Point(197, 21)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(83, 92)
        Me.Label13.TabIndex = 2
        Me.Label13.Text = "制限対象のユーザーにチェックを入れて下さい。"
        '
        'UserCLB
        '
        Me.UserCLB.FormattingEnabled = True
        Me.UserCLB.Location = New System.Drawing.Point(6, 21)
        Me.UserCLB.Name = "UserCLB"
        Me.UserCLB.Size = New System.Drawing.Size(185, 106)
        Me.UserCLB.Sorted = True
        Me.UserCLB.TabIndex = 1
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.GroupBox6)
        Me.TabPage4.Location = New System.Drawing.Point(4, 25)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(435, 279)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "最終確認"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.EnterButton)
        Me.GroupBox6.Controls.Add(Me.Label16)
        Me.GroupBox6.Controls.Add(Me.Setting)
        Me.GroupBox6.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(423, 267)
        Me.GroupBox6.TabIndex = 1
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "最終確認"
        '
        'EnterButton
        '
        Me.EnterButton.Location = New System.Drawing.Point(116, 208)
        Me.EnterButton.Name = "EnterButton"
        Me.EnterButton.Size = New System.Drawing.Size(187, 31)
        Me.EnterButton.TabIndex = 4
        Me.EnterButton.Text = "登録(&R)"
        Me.EnterButton.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(13, 166)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(243, 30)
        Me.Label16.TabIndex = 1
        Me.Label16.Text = "上記内容でPCに登録します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "よろしければ、[登録(&R)]を押して下さい。"
        '
        'Setting
        '
        Me.Setting.Location = New System.Drawing.Point(16, 21)
        Me.Setting.Multiline = True
        Me.Setting.Name = "Setting"
        Me.Setting.ReadOnly = True
        Me.Setting.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Setting.Size = New System.Drawing.Size(385, 129)
        Me.Setting.TabIndex = 0
        '
        'TabBackB
        '
        Me.TabBackB.Location = New System.Drawing.Point(116, 315)
        Me.TabBackB.Name = "TabBackB"
        Me.TabBackB.Size = New System.Drawing.Size(97, 25)
        Me.TabBackB.TabIndex = 1
        Me.TabBackB.Text = "＜戻る(&B)"
        Me.TabBackB.UseVisualStyleBackColor = True
        '
        'NextTabB
        '
        Me.NextTabB.Location = New System.Drawing.Point(228, 315)
        Me.NextTabB.Name = "NextTabB"
        Me.NextTabB.Size = New System.Drawing.Size(97, 25)
        Me.NextTabB.TabIndex = 2
        Me.NextTabB.Text = "次へ(&N)>"
        Me.NextTabB.UseVisualStyleBackColor = True
        '
        'ExitB
        '
        Me.ExitB.Location = New System.Drawing.Point(354, 315)
        Me.ExitB.Name = "ExitB"
        Me.ExitB.Size = New System.Drawing.Size(97, 25)
        Me.ExitB.TabIndex = 3
        Me.ExitB.Text = "終了(&E)"
        Me.ExitB.UseVisualStyleBackColor = True
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(13, 320)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(62, 15)
        Me.LinkLabel1.TabIndex = 4
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "ヘルプ(&H)"
        '
        'ErrorAlert
        '
        Me.ErrorAlert.ContainerControl = Me
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(467, 349)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.ExitB)
        Me.Controls.Add(Me.NextTabB)
        Me.Controls.Add(Me.TabBackB)
        Me.Controls.Add(Me.MainTabs)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.Text = "PCTimer管理ツール"
        Me.MainTabs.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.ZoneMe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZoneHe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZoneMs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ZoneHs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.UseTimeM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UseTimeH, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.ErrorAlert, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MainTabs As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabBackB As System.Windows.Forms.Button
    Friend WithEvents NextTabB As System.Windows.Forms.Button
    Friend WithEvents ExitB As System.Windows.Forms.Button
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents InfoLink As System.Windows.Forms.LinkLabel
    Friend WithEvents UnEnterB As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LabelNow As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LabelErr As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents UseTimeM As System.Windows.Forms.NumericUpDown
    Friend WithEvents UseTimeH As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents LabelS3 As System.Windows.Forms.Label
    Friend WithEvents LabelE2 As System.Windows.Forms.Label
    Friend WithEvents LabelE1 As System.Windows.Forms.Label
    Friend WithEvents ZoneMe As System.Windows.Forms.NumericUpDown
    Friend WithEvents ZoneHe As System.Windows.Forms.NumericUpDown
    Friend WithEvents CanEZone As System.Windows.Forms.CheckBox
    Friend WithEvents LabelS2 As System.Windows.Forms.Label
    Friend WithEvents LabelS1 As System.Windows.Forms.Label
    Friend WithEvents ZoneMs As System.Windows.Forms.NumericUpDown
    Friend WithEvents ZoneHs As System.Windows.Forms.NumericUpDown
    Friend WithEvents YesTimeZoneR As System.Windows.Forms.RadioButton
    Friend WithEvents NoTimeZoneR As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents CanFastExit As System.Windows.Forms.CheckBox
    Friend WithEvents EndTypeCB As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents UserCLB As System.Windows.Forms.CheckedListBox
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents EnterButton As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Setting As System.Windows.Forms.TextBox
    Friend WithEvents LabelE3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents PosCBox As System.Windows.Forms.ComboBox
    Friend WithEvents ErrorAlert As System.Windows.Forms.ErrorProvider
    Friend WithEvents CanAllUser As System.Windows.Forms.CheckBox

End Class
