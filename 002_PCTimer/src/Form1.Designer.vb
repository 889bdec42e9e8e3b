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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.sTimer = New System.Windows.Forms.Label()
        Me.TimerM = New System.Windows.Forms.Timer(Me.components)
        Me.TaskIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.IconMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.HelpItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UnRock = New System.Windows.Forms.ToolStripMenuItem()
        Me.stopB = New System.Windows.Forms.ToolStripMenuItem()
        Me.UnlockB = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.VerInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.一時停止SToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.解除UToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IconMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoEllipsis = True
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Black
        Me.Label1.Font = New System.Drawing.Font("メイリオ", 9.0!)
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(12, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(140, 23)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Until it shutdown:"
        '
        'sTimer
        '
        Me.sTimer.AutoEllipsis = True
        Me.sTimer.AutoSize = True
        Me.sTimer.BackColor = System.Drawing.Color.Black
        Me.sTimer.Font = New System.Drawing.Font("メイリオ", 25.0!)
        Me.sTimer.ForeColor = System.Drawing.Color.Red
        Me.sTimer.Location = New System.Drawing.Point(17, 32)
        Me.sTimer.Name = "sTimer"
        Me.sTimer.Size = New System.Drawing.Size(219, 63)
        Me.sTimer.TabIndex = 2
        Me.sTimer.Text = "00:00:00"
        '
        'TimerM
        '
        Me.TimerM.Interval = 1000
        '
        'TaskIcon
        '
        Me.TaskIcon.ContextMenuStrip = Me.IconMenu
        Me.TaskIcon.Icon = CType(resources.GetObject("TaskIcon.Icon"), System.Drawing.Icon)
        Me.TaskIcon.Text = "残り時間"
        '
        'IconMenu
        '
        Me.IconMenu.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.IconMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpItem, Me.UnRock, Me.ToolStripSeparator1, Me.VerInfo})
        Me.IconMenu.Name = "IconMenu"
        Me.IconMenu.Size = New System.Drawing.Size(183, 116)
        Me.IconMenu.Text = "タスクトレイメニュー"
        '
        'HelpItem
        '
        Me.HelpItem.Image = My.Resources.Resources.Help
        Me.HelpItem.Name = "HelpItem"
        Me.HelpItem.Size = New System.Drawing.Size(182, 26)
        Me.HelpItem.Text = "ヘルプ(&H)"
        '
        'UnRock
        '
        Me.UnRock.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stopB, Me.UnlockB})
        Me.UnRock.Image = My.Resources.Resources.config
        Me.UnRock.Name = "UnRock"
        Me.UnRock.Size = New System.Drawing.Size(182, 26)
        Me.UnRock.Text = "解除(&U)"
        '
        'stopB
        '
        Me.stopB.Image = My.Resources.Resources.accelarator
        Me.stopB.Name = "stopB"
        Me.stopB.Size = New System.Drawing.Size(181, 26)
        Me.stopB.Text = "一時終了(&S)"
        '
        'UnlockB
        '
        Me.UnlockB.Image = My.Resources.Resources.rock
        Me.UnlockB.Name = "UnlockB"
        Me.UnlockB.Size = New System.Drawing.Size(181, 26)
        Me.UnlockB.Text = "解除(&U)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(179, 6)
        '
        'VerInfo
        '
        Me.VerInfo.Image = My.Resources.Resources.information
        Me.VerInfo.Name = "VerInfo"
        Me.VerInfo.Size = New System.Drawing.Size(182, 26)
        Me.VerInfo.Text = "バージョン情報(&I)"
        '
        '一時停止SToolStripMenuItem
        '
        Me.一時停止SToolStripMenuItem.Image = My.Resources.Resources.accelarator
        Me.一時停止SToolStripMenuItem.Name = "一時停止SToolStripMenuItem"
        Me.一時停止SToolStripMenuItem.Size = New System.Drawing.Size(181, 26)
        Me.一時停止SToolStripMenuItem.Text = "一時停止(&S)"
        '
        '解除UToolStripMenuItem
        '
        Me.解除UToolStripMenuItem.Image = My.Resources.Resources.rock
        Me.解除UToolStripMenuItem.Name = "解除UToolStripMenuItem"
        Me.解除UToolStripMenuItem.Size = New System.Drawing.Size(181, 26)
        Me.解除UToolStripMenuItem.Text = "解除(&U)"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(256, 110)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.sTimer)
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.ShowInTaskbar = False
        Me.Text = "Form1"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.IconMenu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout

End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents sTimer As System.Windows.Forms.Label
    Friend WithEvents TimerM As System.Windows.Forms.Timer
    Friend WithEvents TaskIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents IconMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents HelpItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnRock As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents VerInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 一時停止SToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 解除UToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents stopB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnlockB As System.Windows.Forms.ToolStripMenuItem

End Class
