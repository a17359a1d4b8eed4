<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Setting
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Setting))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Chk_default = New System.Windows.Forms.CheckBox()
        Me.TrackBar1 = New System.Windows.Forms.TrackBar()
        Me.TrackBar2 = New System.Windows.Forms.TrackBar()
        Me.L_Life_Full = New System.Windows.Forms.Label()
        Me.L_Life_High = New System.Windows.Forms.Label()
        Me.L_Life_Low = New System.Windows.Forms.Label()
        Me.L_low = New System.Windows.Forms.Label()
        Me.L_high = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Chk_sound = New System.Windows.Forms.CheckBox()
        Me.Chk_msg = New System.Windows.Forms.CheckBox()
        Me.Chk_snooze = New System.Windows.Forms.CheckBox()
        Me.TB_snooze_time = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Cmd_OK = New System.Windows.Forms.Button()
        Me.Cmd_cancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Pnl_desktop = New System.Windows.Forms.Panel()
        Me.Chk_IconBotRight = New System.Windows.Forms.CheckBox()
        Me.Chk_IconTopRight = New System.Windows.Forms.CheckBox()
        Me.Chk_IconBotLeft = New System.Windows.Forms.CheckBox()
        Me.Chk_IconTopLeft = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Chk_Icon = New System.Windows.Forms.CheckBox()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Pnl_desktop.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(332, 20)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(47, 28)
        Me.Button1.TabIndex = 9
        Me.Button1.Text = "チェック"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Chk_default
        '
        Me.Chk_default.AutoSize = True
        Me.Chk_default.Location = New System.Drawing.Point(203, 19)
        Me.Chk_default.Name = "Chk_default"
        Me.Chk_default.Size = New System.Drawing.Size(60, 16)
        Me.Chk_default.TabIndex = 0
        Me.Chk_default.Text = "規定値"
        Me.Chk_default.UseVisualStyleBackColor = True
        '
        'TrackBar1
        '
        Me.TrackBar1.Location = New System.Drawing.Point(18, 45)
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(223, 45)
        Me.TrackBar1.TabIndex = 1
        Me.TrackBar1.TabStop = False
        Me.TrackBar1.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'TrackBar2
        '
        Me.TrackBar2.Location = New System.Drawing.Point(18, 81)
        Me.TrackBar2.Name = "TrackBar2"
        Me.TrackBar2.Size = New System.Drawing.Size(223, 45)
        Me.TrackBar2.TabIndex = 2
        Me.TrackBar2.TabStop = False
        Me.TrackBar2.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'L_Life_Full
        '
        Me.L_Life_Full.BackColor = System.Drawing.Color.Blue
        Me.L_Life_Full.Location = New System.Drawing.Point(30, 70)
        Me.L_Life_Full.Name = "L_Life_Full"
        Me.L_Life_Full.Size = New System.Drawing.Size(200, 19)
        Me.L_Life_Full.TabIndex = 11
        '
        'L_Life_High
        '
        Me.L_Life_High.BackColor = System.Drawing.Color.Lime
        Me.L_Life_High.Location = New System.Drawing.Point(30, 70)
        Me.L_Life_High.Name = "L_Life_High"
        Me.L_Life_High.Size = New System.Drawing.Size(116, 19)
        Me.L_Life_High.TabIndex = 12
        Me.L_Life_High.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'L_Life_Low
        '
        Me.L_Life_Low.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.L_Life_Low.Location = New System.Drawing.Point(30, 70)
        Me.L_Life_Low.Name = "L_Life_Low"
        Me.L_Life_Low.Size = New System.Drawing.Size(49, 19)
        Me.L_Life_Low.TabIndex = 13
        Me.L_Life_Low.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'L_low
        '
        Me.L_low.AutoSize = True
        Me.L_low.Location = New System.Drawing.Point(238, 50)
        Me.L_low.Name = "L_low"
        Me.L_low.Size = New System.Drawing.Size(25, 12)
        Me.L_low.TabIndex = 14
        Me.L_low.Text = "Low"
        '
        'L_high
        '
        Me.L_high.AutoSize = True
        Me.L_high.Location = New System.Drawing.Point(238, 98)
        Me.L_high.Name = "L_high"
        Me.L_high.Size = New System.Drawing.Size(28, 12)
        Me.L_high.TabIndex = 15
        Me.L_high.Text = "High"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(30, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(158, 12)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "適正範囲の指定 - (Low, High)"
        '
        'Chk_sound
        '
        Me.Chk_sound.AutoSize = True
        Me.Chk_sound.Location = New System.Drawing.Point(63, 155)
        Me.Chk_sound.Name = "Chk_sound"
        Me.Chk_sound.Size = New System.Drawing.Size(99, 16)
        Me.Chk_sound.TabIndex = 4
        Me.Chk_sound.Text = "警告音を鳴らす"
        Me.Chk_sound.UseVisualStyleBackColor = True
        '
        'Chk_msg
        '
        Me.Chk_msg.AutoSize = True
        Me.Chk_msg.Checked = True
        Me.Chk_msg.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Chk_msg.Location = New System.Drawing.Point(45, 132)
        Me.Chk_msg.Name = "Chk_msg"
        Me.Chk_msg.Size = New System.Drawing.Size(162, 16)
        Me.Chk_msg.TabIndex = 3
        Me.Chk_msg.Text = "適正範囲を超えたら通知する"
        Me.Chk_msg.UseVisualStyleBackColor = True
        '
        'Chk_snooze
        '
        Me.Chk_snooze.AutoSize = True
        Me.Chk_snooze.Location = New System.Drawing.Point(63, 178)
        Me.Chk_snooze.Name = "Chk_snooze"
        Me.Chk_snooze.Size = New System.Drawing.Size(62, 16)
        Me.Chk_snooze.TabIndex = 5
        Me.Chk_snooze.Text = "スヌーズ"
        Me.Chk_snooze.UseVisualStyleBackColor = True
        '
        'TB_snooze_time
        '
        Me.TB_snooze_time.Location = New System.Drawing.Point(131, 176)
        Me.TB_snooze_time.MaxLength = 3
        Me.TB_snooze_time.Name = "TB_snooze_time"
        Me.TB_snooze_time.Size = New System.Drawing.Size(26, 19)
        Me.TB_snooze_time.TabIndex = 6
        Me.TB_snooze_time.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(160, 179)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(17, 12)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "分"
        '
        'Cmd_OK
        '
        Me.Cmd_OK.Location = New System.Drawing.Point(45, 328)
        Me.Cmd_OK.Name = "Cmd_OK"
        Me.Cmd_OK.Size = New System.Drawing.Size(70, 28)
        Me.Cmd_OK.TabIndex = 9
        Me.Cmd_OK.Text = "OK"
        Me.Cmd_OK.UseVisualStyleBackColor = True
        '
        'Cmd_cancel
        '
        Me.Cmd_cancel.Location = New System.Drawing.Point(151, 328)
        Me.Cmd_cancel.Name = "Cmd_cancel"
        Me.Cmd_cancel.Size = New System.Drawing.Size(70, 28)
        Me.Cmd_cancel.TabIndex = 10
        Me.Cmd_cancel.Text = "Cancel"
        Me.Cmd_cancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(72, 238)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 12)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "アイコン表示位置"
        '
        'Pnl_desktop
        '
        Me.Pnl_desktop.BackColor = System.Drawing.Color.DarkCyan
        Me.Pnl_desktop.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Pnl_desktop.Controls.Add(Me.Chk_IconBotRight)
        Me.Pnl_desktop.Controls.Add(Me.Chk_IconTopRight)
        Me.Pnl_desktop.Controls.Add(Me.Chk_IconBotLeft)
        Me.Pnl_desktop.Controls.Add(Me.Chk_IconTopLeft)
        Me.Pnl_desktop.Controls.Add(Me.Label2)
        Me.Pnl_desktop.Location = New System.Drawing.Point(63, 253)
        Me.Pnl_desktop.Name = "Pnl_desktop"
        Me.Pnl_desktop.Size = New System.Drawing.Size(110, 58)
        Me.Pnl_desktop.TabIndex = 8
        '
        'Chk_IconBotRight
        '
        Me.Chk_IconBotRight.AutoSize = True
        Me.Chk_IconBotRight.Location = New System.Drawing.Point(93, 41)
        Me.Chk_IconBotRight.Name = "Chk_IconBotRight"
        Me.Chk_IconBotRight.Size = New System.Drawing.Size(15, 14)
        Me.Chk_IconBotRight.TabIndex = 3
        Me.Chk_IconBotRight.UseVisualStyleBackColor = True
        '
        'Chk_IconTopRight
        '
        Me.Chk_IconTopRight.AutoSize = True
        Me.Chk_IconTopRight.Location = New System.Drawing.Point(93, 0)
        Me.Chk_IconTopRight.Name = "Chk_IconTopRight"
        Me.Chk_IconTopRight.Size = New System.Drawing.Size(15, 14)
        Me.Chk_IconTopRight.TabIndex = 1
        Me.Chk_IconTopRight.UseVisualStyleBackColor = True
        '
        'Chk_IconBotLeft
        '
        Me.Chk_IconBotLeft.AutoSize = True
        Me.Chk_IconBotLeft.Location = New System.Drawing.Point(0, 41)
        Me.Chk_IconBotLeft.Name = "Chk_IconBotLeft"
        Me.Chk_IconBotLeft.Size = New System.Drawing.Size(15, 14)
        Me.Chk_IconBotLeft.TabIndex = 2
        Me.Chk_IconBotLeft.UseVisualStyleBackColor = True
        '
        'Chk_IconTopLeft
        '
        Me.Chk_IconTopLeft.AutoSize = True
        Me.Chk_IconTopLeft.Location = New System.Drawing.Point(0, 0)
        Me.Chk_IconTopLeft.Name = "Chk_IconTopLeft"
        Me.Chk_IconTopLeft.Size = New System.Drawing.Size(15, 14)
        Me.Chk_IconTopLeft.TabIndex = 0
        Me.Chk_IconTopLeft.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Lime
        Me.Label2.Location = New System.Drawing.Point(25, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 12)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "デスクトップ"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Chk_Icon
        '
        Me.Chk_Icon.AutoSize = True
        Me.Chk_Icon.Checked = True
        Me.Chk_Icon.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Chk_Icon.Location = New System.Drawing.Point(45, 216)
        Me.Chk_Icon.Name = "Chk_Icon"
        Me.Chk_Icon.Size = New System.Drawing.Size(159, 16)
        Me.Chk_Icon.TabIndex = 24
        Me.Chk_Icon.Text = "状態表示アイコンを表示する"
        Me.Chk_Icon.UseVisualStyleBackColor = True
        '
        'Setting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(291, 371)
        Me.Controls.Add(Me.Chk_Icon)
        Me.Controls.Add(Me.Pnl_desktop)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Cmd_cancel)
        Me.Controls.Add(Me.Cmd_OK)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TB_snooze_time)
        Me.Controls.Add(Me.Chk_snooze)
        Me.Controls.Add(Me.Chk_msg)
        Me.Controls.Add(Me.Chk_sound)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.L_high)
        Me.Controls.Add(Me.L_low)
        Me.Controls.Add(Me.L_Life_Low)
        Me.Controls.Add(Me.L_Life_High)
        Me.Controls.Add(Me.L_Life_Full)
        Me.Controls.Add(Me.TrackBar1)
        Me.Controls.Add(Me.TrackBar2)
        Me.Controls.Add(Me.Chk_default)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Setting"
        Me.Text = "バッテリーセーバー"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Pnl_desktop.ResumeLayout(False)
        Me.Pnl_desktop.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Chk_default As System.Windows.Forms.CheckBox
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents TrackBar2 As System.Windows.Forms.TrackBar
    Friend WithEvents L_Life_Full As System.Windows.Forms.Label
    Friend WithEvents L_Life_High As System.Windows.Forms.Label
    Friend WithEvents L_Life_Low As System.Windows.Forms.Label
    Friend WithEvents L_low As System.Windows.Forms.Label
    Friend WithEvents L_high As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Chk_sound As System.Windows.Forms.CheckBox
    Friend WithEvents Chk_msg As System.Windows.Forms.CheckBox
    Friend WithEvents Chk_snooze As System.Windows.Forms.CheckBox
    Friend WithEvents TB_snooze_time As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Cmd_OK As System.Windows.Forms.Button
    Friend WithEvents Cmd_cancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Pnl_desktop As System.Windows.Forms.Panel
    Friend WithEvents Chk_IconTopLeft As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Chk_IconTopRight As System.Windows.Forms.CheckBox
    Friend WithEvents Chk_IconBotLeft As System.Windows.Forms.CheckBox
    Friend WithEvents Chk_IconBotRight As System.Windows.Forms.CheckBox
    Friend WithEvents Chk_Icon As System.Windows.Forms.CheckBox

End Class
