''' <summary>
''' Shows battery charge in a window whose see-through background gives it the picture's shape, and
''' in a tray icon, by reading SystemInformation.PowerStatus on every timer tick. init must run
''' first: it sets up the progress bar, starts the one-second timer and shows the tray icon.
''' SetLevel stores the low and high thresholds, clears both alert flags and places the window in a
''' corner of the working area. When Setting.NotifyMessage is on, each tick raises a balloon, and
''' optionally a sound, when charge falls to the low level on battery or reaches the high level on
''' AC power. btLowMsg and btHighMsg stop repeats, and with snooze on a shared stopwatch re-arms
''' them after the snooze time.
''' </summary>
Public Class BtIcon

    ''' <summary>
    ''' Fetched once; each tick reads its properties again rather than fetching a new object.
    ''' </summary>
    Dim ps As PowerStatus = SystemInformation.PowerStatus

    ''' <summary>
    ''' Cursor position inside the form when a button was pressed, used by MouseMove as the grab
    ''' offset.
    ''' </summary>
    Dim mousePoint As Point

    ''' <summary>
    ''' The title only lasts until the first tick, which replaces the tray text with the form
    ''' caption plus the charge.
    ''' </summary>
    Public Sub init(ByVal title As String)
        With ProgressBar1
            .Maximum = 100
            .Minimum = 0
            .Value = 0
            .Step = 1
            .Style = ProgressBarStyle.Continuous
        End With

        With Timer1
            .Interval = 1000
            .Enabled = True
        End With

        With NotifyIcon1
            .Icon = Me.Icon
            .Text = title
            .Visible = True
        End With

        ' Starts with captions for a hidden window; BtIcon_VisibleChanged keeps them in step
        ' afterwards.
        Mn_Disp.Text = "状態を表示(&H)"
        Mn_TopMost.Visible = False

    End Sub

    ''' <summary>
    ''' Sleeps on the UI thread, so the window and timer stall for cnt seconds (three seconds for
    ''' cnt = 3).
    ''' </summary>
    Private Sub PlayMessageSound(cnt As Integer)
        Dim i As Integer
        For i = 1 To cnt
            My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Exclamation)
            System.Threading.Thread.Sleep(1000)
        Next i
    End Sub

    Private Sub BtIcon_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Works on a copy, so the PictureBox image itself is left unchanged.
        Dim bmp As New Bitmap(Me.PictureBox1.BackgroundImage)
        ' The top-left pixel is taken as the background colour; making it the TransparencyKey lets
        ' every pixel of that colour show what is behind the form.
        Dim ColorTr As Color = bmp.GetPixel(0, 0)

        bmp.MakeTransparent(ColorTr)
        Me.BackgroundImage = bmp
        Me.BackColor = ColorTr
        Me.TransparencyKey = ColorTr

    End Sub

    Private Sub BtIcon_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        mousePoint = New Point(e.X, e.Y)
    End Sub

    Private Sub BtIcon_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        ' The bitwise test still passes when other buttons are held together with the left one.
        If (e.Button And System.Windows.Forms.MouseButtons.Left) = System.Windows.Forms.MouseButtons.Left Then
            ' Moving by the cursor's offset from the grab point keeps the same spot under the
            ' cursor: grabbed at (10,10) with the cursor now at (15,12), the window moves 5 right
            ' and 2 down.
            Me.Location = New Point(Me.Location.X + e.X - mousePoint.X, _
                                    Me.Location.Y + e.Y - mousePoint.Y)
        End If
    End Sub

    ''' <summary>
    ''' A flag is True after its balloon has shown and blocks repeats until snooze, the opposite
    ''' alert or SetLevel clears it.
    ''' </summary>
    Dim btLowLevel As Integer
    Dim btLowMsg As Boolean
    Dim btHighLevel As Integer
    Dim btHighMsg As Boolean
    ''' <summary>
    ''' Shared by both alerts; each new balloon shown with snooze on replaces it with a fresh
    ''' stopwatch.
    ''' </summary>
    Dim snooze_sw As System.Diagnostics.Stopwatch

    Private power_bmp As Bitmap
    Private power_graph As Graphics

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Dim str_pow As String = ""

        If ps.BatteryChargeStatus = BatteryChargeStatus.NoSystemBattery OrElse _
           ps.BatteryChargeStatus = BatteryChargeStatus.Unknown Then

            ProgressBar1.Value = 0
            ProgressBar1.Visible = False
            L_no_bt.Visible = True
            str_pow = "バッテリーなし"
            Pic_power.Visible = False
        Else

            L_no_bt.Visible = False
            ProgressBar1.Visible = True
            Dim val As Integer
            ' BatteryLifePercent is a fraction, so 0.57 gives 57; anything above 1.0 is shown as
            ' ?% with an empty bar.
            If ps.BatteryLifePercent <= 1.0 Then
                val = CInt(ps.BatteryLifePercent * 100)
                str_pow = val.ToString() & "%"

                Try
                    If ps.PowerLineStatus = PowerLineStatus.Online Then
                        str_pow += "（充電中）"
                        ' The screen is captured only while the picture is hidden, so the capture
                        ' holds what lies behind it and the icon blends with the see-through form.
                        If Pic_power.Visible = False Then
                            Try
                                If power_bmp IsNot Nothing Then
                                    power_bmp.Dispose()
                                End If
                                Me.power_bmp = New Bitmap( _
                                            Pic_power.Bounds.Width, _
                                            Pic_power.Bounds.Height)
                                Me.power_graph = System.Drawing.Graphics.FromImage(Me.power_bmp)
                                ' The source is in screen coordinates: the form's top-left plus
                                ' the control's offset inside it.
                                Me.power_graph.CopyFromScreen( _
                                    New System.Drawing.Point( _
                                        Me.Left + Pic_power.Left, _
                                        Me.Top + Pic_power.Top), _
                                        New System.Drawing.Point(0, 0), _
                                        Me.power_bmp.Size)
                                If Pic_power.BackgroundImage IsNot Nothing Then
                                    Pic_power.BackgroundImage.Dispose()
                                End If
                                Pic_power.BackgroundImage = power_bmp
                            Catch ex As Exception
                            Finally
                                ' Only the Graphics is released; the bitmap stays in use as the
                                ' background.
                                Me.power_graph.Dispose()
                            End Try
                        End If
                        ' Flipping visibility on every tick makes the charging picture blink while
                        ' on AC power.
                        Pic_power.Visible = Not Pic_power.Visible
                    Else
                        Pic_power.Visible = False
                    End If
                    ToolTip1.SetToolTip(ProgressBar1, str_pow)
                Catch ex As Exception
                    Pic_power.Visible = False
                End Try

            Else
                val = 0
                str_pow = "?%"
                Pic_power.Visible = False
            End If
            ProgressBar1.Value = val
            ProgressBar1.Refresh()
            If Setting.NotifyMessage Then

                ' With btLowLevel at 20, 20% on battery alerts and 21% does not.
                If ps.PowerLineStatus = PowerLineStatus.Offline AndAlso _
                   val <= btLowLevel Then
                    If btLowMsg = True AndAlso _
                       Setting.NotifySnooze = True Then
                        ' GetSnoozeTime is in minutes: 5 gives 300000 ms. Clearing the flag lets
                        ' the balloon below show again on this same tick.
                        If snooze_sw.ElapsedMilliseconds >= (Setting.GetSnoozeTime * 60 * 1000) Then
                            snooze_sw.Stop()
                            btLowMsg = False
                        End If
                    End If
                    If btLowMsg = False Then
                        With NotifyIcon1
                            .BalloonTipIcon = ToolTipIcon.Warning
                            .BalloonTipTitle = "バッテリーセーバー（容量：" & val.ToString() & "%）"
                            .BalloonTipText = "バッテリー容量が" & btLowLevel.ToString() & "%以下になりました。" & vbCrLf & "AC電源に接続してください。"
                            .ShowBalloonTip(5000)
                        End With

                        If Setting.NotifySound Then
                            PlayMessageSound(3)
                        End If
                        ' Clearing the opposite flag means the high alert can fire again as soon
                        ' as AC power brings the charge up.
                        btLowMsg = True
                        btHighMsg = False

                        If Setting.NotifySnooze Then
                            snooze_sw = New Stopwatch
                            snooze_sw.Start()
                        End If
                    End If
                End If

                ' Mirrors the low alert: it fires only on AC power at or above btHighLevel.
                If ps.PowerLineStatus = PowerLineStatus.Online AndAlso _
                    val >= btHighLevel Then
                    If btHighMsg = True AndAlso _
                       Setting.NotifySnooze Then
                        If snooze_sw.ElapsedMilliseconds >= (Setting.GetSnoozeTime * 60 * 1000) Then
                            snooze_sw.Stop()
                            btHighMsg = False
                        End If
                    End If

                    If btHighMsg = False Then
                        With NotifyIcon1
                            .BalloonTipIcon = ToolTipIcon.Info
                            .BalloonTipTitle = "バッテリーセーバー（容量：" & val.ToString() & "%）"
                            .BalloonTipText = "バッテリー容量が" & btHighLevel.ToString() & "%以上になりました。" & vbCrLf & "AC電源を切り離してください。"
                            .ShowBalloonTip(5000)
                        End With
                        If Setting.NotifySound Then
                            PlayMessageSound(3)
                        End If
                        btHighMsg = True
                        btLowMsg = False

                        If Setting.NotifySnooze Then
                            snooze_sw = New Stopwatch
                            snooze_sw.Start()
                        End If
                    End If
                End If

            End If

        End If

        ' Rebuilt on every tick from the form caption and the charge text, so it always shows the
        ' latest reading.
        With NotifyIcon1
            .Text = Me.Text & vbCrLf & str_pow
        End With

    End Sub


    Private Sub Mn_end_Click(sender As Object, e As EventArgs) Handles Mn_end.Click
        ' Hiding the icon before exit keeps a stale icon from staying in the tray.
        NotifyIcon1.Visible = False
        Setting.ExitProgram()
    End Sub

    ''' <summary>
    ''' Only shows or hides the form; BtIcon_VisibleChanged then updates the menu captions.
    ''' </summary>
    Private Sub Mn_Disp_Click(sender As Object, e As EventArgs) Handles Mn_Disp.Click

        If Me.Visible Then
            Me.Hide()
        Else
            Me.Show()
        End If

    End Sub

    Private Sub Mn_setting_Click(sender As Object, e As EventArgs) Handles Mn_setting.Click
        Setting.Show()
        ' Restores the settings form if it was minimized.
        Setting.WindowState = FormWindowState.Normal
    End Sub

    Private Sub Mn_TopMost_Click(sender As Object, e As EventArgs) Handles Mn_TopMost.Click
        Mn_TopMost.Checked = Not Mn_TopMost.Checked
        Me.TopMost = Mn_TopMost.Checked
    End Sub

    Private Sub BtIcon_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            Mn_Disp.Text = "非表示(&H)"
            Mn_TopMost.Visible = True
        Else
            Mn_Disp.Text = "状態を表示(&H)"
            Mn_TopMost.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Clearing both flags lets the new thresholds raise a balloon on the next tick.
    ''' </summary>
    Public Sub SetLevel(ByVal LowLevel As Integer, ByVal HighLevel As Integer)
        Dim DispLocation As String
        Dim DispStr As String
        Dim DispHeight As Integer
        Dim DispWidth As Integer
        Dim DispOrigin As Point

        btLowLevel = LowLevel
        btLowMsg = False
        btHighLevel = HighLevel
        btHighMsg = False

        ' Marker widths are half the percentage in pixels, truncated: 20 and 80 give 10 and 40,
        ' and 25 gives 12.
        L_Life_Low.Width = btLowLevel \ 2
        L_Life_High.Width = btHighLevel \ 2

        DispStr = "適正容量：" & btLowLevel.ToString() & "%～" & _
            btHighLevel.ToString() & "%"
        ToolTip1.SetToolTip(L_Life_Low, DispStr)
        ToolTip1.SetToolTip(L_Life_High, DispStr)
        ToolTip1.SetToolTip(L_Life_Full, DispStr)

        '表示位置
        DispHeight = Screen.GetWorkingArea(Me).Height
        DispWidth = Screen.GetWorkingArea(Me).Width
        ' The working area may start past a taskbar on the top or left, or on another screen.
        DispOrigin = Screen.GetWorkingArea(Me).Location
        ' Any code other than TL, BL, TR or BR leaves the window where it is.
        DispLocation = Setting.GetIconLocation()

        Select Case DispLocation
            Case "TL"
                Me.Location = DispOrigin
            Case "BL"
                ' With a working area starting at (0,0), a height of 1040 and a form height of
                ' 100, the form lands at y = 940.
                Me.Location = DispOrigin + New Size(0, DispHeight - Me.Height)
            Case "TR"
                Me.Location = DispOrigin + New Size(DispWidth - Me.Width, 0)
            Case "BR"
                Me.Location = DispOrigin + New Size(DispWidth - Me.Width, DispHeight - Me.Height)
        End Select


    End Sub
End Class
