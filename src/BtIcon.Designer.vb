<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BtIcon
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BtIcon))
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Mn_Disp = New System.Windows.Forms.ToolStripMenuItem
        Me.Mn_TopMost = New System.Windows.Forms.ToolStripMenuItem
        Me.Mn_setting = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.Mn_end = New System.Windows.Forms.ToolStripMenuItem
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.L_no_bt = New System.Windows.Forms.Label
        Me.L_Life_Low = New System.Windows.Forms.Label
        Me.L_Life_High = New System.Windows.Forms.Label
        Me.L_Life_Full = New System.Windows.Forms.Label
        Me.Pic_power = New System.Windows.Forms.PictureBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pic_power, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(15, 14)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(54, 15)
        Me.ProgressBar1.Step = 1
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 0
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.NotifyIcon1.Text = "NotifyIcon1"
        Me.NotifyIcon1.Visible = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Mn_Disp, Me.Mn_TopMost, Me.Mn_setting, Me.ToolStripSeparator1, Me.Mn_end})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(164, 98)
        '
        'Mn_Disp
        '
        Me.Mn_Disp.Name = "Mn_Disp"
        Me.Mn_Disp.Size = New System.Drawing.Size(163, 22)
        Me.Mn_Disp.Text = "disp"
        '
        'Mn_TopMost
        '
        Me.Mn_TopMost.Name = "Mn_TopMost"
        Me.Mn_TopMost.Size = New System.Drawing.Size(163, 22)
        Me.Mn_TopMost.Text = "常に手前に表示(&T)"
        '
        'Mn_setting
        '
        Me.Mn_setting.Name = "Mn_setting"
        Me.Mn_setting.Size = New System.Drawing.Size(163, 22)
        Me.Mn_setting.Text = "設定(&S)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(160, 6)
        '
        'Mn_end
        '
        Me.Mn_end.Name = "Mn_end"
        Me.Mn_end.Size = New System.Drawing.Size(163, 22)
        Me.Mn_end.Text = "終了(&X)"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.Control
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(120, 61)
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'L_no_bt
        '
        Me.L_no_bt.BackColor = System.Drawing.Color.Teal
        Me.L_no_bt.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.L_no_bt.ForeColor = System.Drawing.Color.Red
        Me.L_no_bt.Location = New System.Drawing.Point(14, 13)
        Me.L_no_bt.Name = "L_no_bt"
        Me.L_no_bt.Size = New System.Drawing.Size(61, 16)
        Me.L_no_bt.TabIndex = 4
        Me.L_no_bt.Text = "バッテリーなし"
        Me.L_no_bt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.L_no_bt.Visible = False
        '
        'L_Life_Low
        '
        Me.L_Life_Low.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.L_Life_Low.Location = New System.Drawing.Point(17, 32)
        Me.L_Life_Low.Name = "L_Life_Low"
        Me.L_Life_Low.Size = New System.Drawing.Size(17, 12)
        Me.L_Life_Low.TabIndex = 16
        Me.L_Life_Low.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'L_Life_High
        '
        Me.L_Life_High.BackColor = System.Drawing.Color.Lime
        Me.L_Life_High.Location = New System.Drawing.Point(17, 32)
        Me.L_Life_High.Name = "L_Life_High"
        Me.L_Life_High.Size = New System.Drawing.Size(35, 12)
        Me.L_Life_High.TabIndex = 15
        Me.L_Life_High.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'L_Life_Full
        '
        Me.L_Life_Full.BackColor = System.Drawing.Color.Blue
        Me.L_Life_Full.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.L_Life_Full.Location = New System.Drawing.Point(16, 31)
        Me.L_Life_Full.Name = "L_Life_Full"
        Me.L_Life_Full.Size = New System.Drawing.Size(52, 14)
        Me.L_Life_Full.TabIndex = 14
        '
        'Pic_power
        '
        Me.Pic_power.BackColor = System.Drawing.SystemColors.Control
        Me.Pic_power.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Pic_power.ErrorImage = Nothing
        Me.Pic_power.Image = CType(resources.GetObject("Pic_power.Image"), System.Drawing.Image)
        Me.Pic_power.InitialImage = Nothing
        Me.Pic_power.Location = New System.Drawing.Point(94, 6)
        Me.Pic_power.Name = "Pic_power"
        Me.Pic_power.Size = New System.Drawing.Size(26, 27)
        Me.Pic_power.TabIndex = 17
        Me.Pic_power.TabStop = False
        Me.Pic_power.Visible = False
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'BtIcon
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(113, 60)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.L_Life_Low)
        Me.Controls.Add(Me.L_Life_High)
        Me.Controls.Add(Me.Pic_power)
        Me.Controls.Add(Me.L_Life_Full)
        Me.Controls.Add(Me.L_no_bt)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "BtIcon"
        Me.ShowInTaskbar = False
        Me.Text = "バッテリーセーバー"
        Me.TransparencyKey = System.Drawing.Color.White
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pic_power, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Mn_setting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Mn_Disp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Mn_end As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents L_no_bt As System.Windows.Forms.Label
    Friend WithEvents L_Life_Low As System.Windows.Forms.Label
    Friend WithEvents L_Life_High As System.Windows.Forms.Label
    Friend WithEvents L_Life_Full As System.Windows.Forms.Label
    Friend WithEvents Pic_power As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Mn_TopMost As System.Windows.Forms.ToolStripMenuItem

End Class
