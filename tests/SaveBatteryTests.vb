<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test runs the program's own forms from the default settings, on a battery folder of its own
''' that the stand-in reads through SAVEBATTERY_POWER_SUPPLY, and leaves nothing open.
''' </summary>
Public Class SaveBatteryTests
    Implements IDisposable

    ''' <summary>
    ''' A fresh, randomly named folder under the temp path is used for each test, and it is created
    ''' only when Write first runs. A test that never calls Supply therefore points PowerStatus at a
    ''' missing folder: Supplies returns an empty array, so there is no battery and the power line
    ''' is Unknown.
    ''' </summary>
    Private ReadOnly folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
    ''' <summary>
    ''' Set by Start, or by the probe in the start test. Dispose closes it so that no form survives
    ''' into the next test.
    ''' </summary>
    Private icon As BtIcon

    ''' <summary>
    ''' xUnit builds a new instance for each test. The variable is set before any form reads
    ''' PowerStatus. It is process-wide, which is why the assembly attribute runs the tests one at a
    ''' time. Resetting the settings makes every test start from the defaults that the start test
    ''' checks (Low 30, High 80).
    ''' </summary>
    Public Sub New()
        Environment.SetEnvironmentVariable("SAVEBATTERY_POWER_SUPPLY", folder)
        SaveBattery.My.Settings.Reset()
    End Sub

    ''' <summary>
    ''' Setting the default Setting instance to Nothing disposes it, so the next access to Main
    ''' builds a new form from the reset settings. The folder is deleted recursively with all
    ''' supplies written by the test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If icon IsNot Nothing Then icon.Dispose()
        SaveBattery.My.MyProject.Forms.Setting = Nothing
        If IO.Directory.Exists(folder) Then IO.Directory.Delete(folder, True)
    End Sub

    ''' <summary>
    ''' The default instance from My.Forms, which is created on first access after Dispose cleared
    ''' it.
    ''' </summary>
    Private Shared ReadOnly Property Main As Setting
        Get
            Return SaveBattery.My.MyProject.Forms.Setting
        End Get
    End Property

    ' Writes one file of a supply's folder, as Linux's power-supply class has it.
    Private Sub Write(ByVal supply As String, ByVal name As String, ByVal value As String)
        ' CreateDirectory does nothing when the folder already exists, so a later Supply call
        ' overwrites files in place. Tests use this to switch between battery and AC in the middle
        ' of a run. The trailing line feed matches sysfs files, and PowerStatus.Read trims it off.
        IO.Directory.CreateDirectory(IO.Path.Combine(folder, supply))
        IO.File.WriteAllText(IO.Path.Combine(folder, supply, name), value & vbLf)
    End Sub

    ' A Mains supply, online "1" or "0", and a battery; each is left out where it is Nothing.
    Private Sub Supply(ByVal online As String, ByVal capacity As String, Optional ByVal status As String = "Discharging")
        ' In a single-line If, both colon-separated calls belong to Then, so "type" and "online"
        ' are written together or not at all.
        If online IsNot Nothing Then Write("AC", "type", "Mains") : Write("AC", "online", online)
        If capacity IsNot Nothing Then
            Write("BAT0", "type", "Battery") : Write("BAT0", "capacity", capacity) : Write("BAT0", "status", status)
        End If
    End Sub

    ' Loads the main form as the start does; the tests give the status window's ticks themselves.
    Private Function Start() As BtIcon
        ' Showing the Setting form is expected to open exactly one BtIcon, and Single throws
        ' otherwise. Its timer is stopped so that only Tick advances the status window.
        Main.Show()
        icon = Application.OpenForms.OfType(Of BtIcon)().Single()
        icon.Timer1.Stop()
        Return icon
    End Function

    ' Runs a form's private event handler, as its event would.
    Private Shared Sub Raise(ByVal target As Object, ByVal handler As String, ByVal e As EventArgs, Optional ByVal sender As Object = Nothing)
        ' The handler is looked up by name among non-public instance methods, and sender defaults
        ' to the form itself. A misspelt name makes GetMethod return Nothing, and Invoke then
        ' fails. Exceptions thrown inside the handler arrive wrapped in TargetInvocationException.
        target.GetType().GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, {If(sender, target), e})
    End Sub

    Private Sub Tick()
        Raise(icon, "Timer1_Tick", EventArgs.Empty)
    End Sub

    ' Gives a tick and returns the title of the balloon it gave, or "" where it gave none.
    Private Function BalloonOnTick() As String
        ' The title is cleared first, so a title still empty after the tick means that no balloon
        ' was set.
        icon.NotifyIcon1.BalloonTipTitle = ""
        Tick()
        Return icon.NotifyIcon1.BalloonTipTitle
    End Function

    ' Clicks チェック and returns the message box's caption and text, closing it.
    Private Function CheckMessage() As String
        Dim text As String = Nothing
        ' The message box is modal, so Raise below blocks until it closes. This WinForms timer
        ' runs on the same UI thread inside the box's message loop; it reads the box and closes
        ' it, which lets Raise return. It stops itself first so that it fires once.
        Dim closer As New Timer With {.Interval = 100}
        AddHandler closer.Tick, Sub()
                                    closer.Stop()
                                    ' The box is taken to be the form opened last.
                                    Dim box As Form = Application.OpenForms.Cast(Of Form)().Last()
                                    ' Mono's MessageBox form keeps its text in this field.
                                    text = box.Text & ":" & CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
                                    box.Close()
                                End Sub
        closer.Start()
        Raise(Main, "Button1_Click", EventArgs.Empty)
        Return text
    End Function

    <Fact>
    Public Sub Start_RunsSettingHiddenAndShowsStatusWindowUntilTrayEnd()
        Supply("0", "55")
        Dim seen As String = Nothing
        ' Application.Run blocks the test, so this timer fires inside its message loop. It records
        ' the state after start-up, then ends the program through the tray menu so that Run
        ' returns.
        Dim probe As New Timer With {.Interval = 200}
        AddHandler probe.Tick, Sub()
                                   probe.Stop()
                                   icon = Application.OpenForms.OfType(Of BtIcon)().Single()
                                   seen = String.Join("|", Main.Text, Application.OpenForms.OfType(Of Setting)().Single() Is Main, Main.Visible, icon.Visible,
                                                      Main.L_low.Text, Main.L_high.Text, icon.L_Life_Low.Width, icon.L_Life_High.Width,
                                                      icon.NotifyIcon1.Text = Main.Text, icon.NotifyIcon1.Visible, icon.Timer1.Enabled, icon.Timer1.Interval)
                                   icon.Mn_end.PerformClick()
                               End Sub
        probe.Start()
        SaveBattery.My.MyProject.Application.Run(New String() {})

        ' The expected title is built from the file version's major and minor parts.
        Dim v As FileVersionInfo = FileVersionInfo.GetVersionInfo(GetType(Setting).Assembly.Location)
        ' The expected widths are half the levels: 30 gives 15 and 80 gives 40. The OK test later
        ' expects 20 for 40.
        Assert.Equal("バッテリーセーバー Ver." & v.FileMajorPart & "." & v.FileMinorPart & "|True|False|True|Low:30%|High:80%|15|40|True|True|True|1000", seen)
        Assert.False(icon.NotifyIcon1.Visible)
        Assert.Empty(Application.OpenForms)
    End Sub

    <Fact>
    Public Sub Display_ShowsPercentOnBatteryAndBlinksPlugOnAc()
        Supply("0", "55")
        Start()
        Tick()
        Assert.Equal(55, icon.ProgressBar1.Value)
        Assert.Equal(icon.Text & vbCrLf & "55%", icon.NotifyIcon1.Text)
        Assert.False(icon.Pic_power.Visible)

        ' Online "1" with a Charging battery makes PowerLineStatus Online and adds the Charging
        ' flag. The plug picture then flips on each tick: shown on the first, hidden on the
        ' second.
        Supply("1", "55", "Charging")
        Tick()
        Assert.Equal(icon.Text & vbCrLf & "55%（充電中）", icon.NotifyIcon1.Text)
        Assert.True(icon.Pic_power.Visible)
        Tick()
        Assert.False(icon.Pic_power.Visible)
    End Sub

    <Fact>
    Public Sub Display_NoBatteryAndUnknownPercent()
        Start()
        Tick()
        Assert.True(icon.L_no_bt.Visible)
        Assert.False(icon.ProgressBar1.Visible)
        Assert.Equal(icon.Text & vbCrLf & "バッテリーなし", icon.NotifyIcon1.Text)

        ' A capacity of 255 parses and gives 255 / 100 = 2.55. That is the same value PowerStatus
        ' returns for an unreadable capacity, so the window shows "?%" and a bar at 0.
        Supply(Nothing, "255")
        Tick()
        Assert.False(icon.L_no_bt.Visible)
        Assert.Equal(0, icon.ProgressBar1.Value)
        Assert.Equal(icon.Text & vbCrLf & "?%", icon.NotifyIcon1.Text)
    End Sub

    <Fact>
    Public Sub LowWarning_OnBatteryOnceUntilSetLevel()
        ' 25 is below the default low level of 30, and status defaults to Discharging, so the
        ' first tick warns.
        Supply("0", "25")
        Start()
        Tick()
        Assert.Equal(ToolTipIcon.Warning, icon.NotifyIcon1.BalloonTipIcon)
        Assert.Equal("バッテリーセーバー（容量：25%）", icon.NotifyIcon1.BalloonTipTitle)
        Assert.Equal("バッテリー容量が30%以下になりました。" & vbCrLf & "AC電源に接続してください。", icon.NotifyIcon1.BalloonTipText)

        Main.Chk_sound.Checked = False
        ' A second tick at the same level gives no balloon. SetLevel re-arms the warning, and the
        ' next tick gives it again.
        Assert.Equal("", BalloonOnTick())
        icon.SetLevel(30, 80)
        Assert.Equal("バッテリーセーバー（容量：25%）", BalloonOnTick())
    End Sub

    <Fact>
    Public Sub HighWarning_OnAcOnceUntilOppositeWarning()
        SaveBattery.My.Settings.Sound = False
        ' 85 is above the default high level of 80 while on AC, which gives an Info balloon.
        Supply("1", "85", "Charging")
        Start()
        Tick()
        Assert.Equal(ToolTipIcon.Info, icon.NotifyIcon1.BalloonTipIcon)
        Assert.Equal("バッテリー容量が80%以上になりました。" & vbCrLf & "AC電源を切り離してください。", icon.NotifyIcon1.BalloonTipText)

        Assert.Equal("", BalloonOnTick())
        ' Reaching the low warning re-arms the high one, so going back to AC warns again.
        Supply("0", "25")
        Tick()
        Assert.Equal(ToolTipIcon.Warning, icon.NotifyIcon1.BalloonTipIcon)
        Supply("1", "85", "Charging")
        Tick()
        Assert.Equal(ToolTipIcon.Info, icon.NotifyIcon1.BalloonTipIcon)
    End Sub

    <Fact>
    Public Sub Warning_AgainAfterSnoozeMinutesAndNoneWhenNotifyIsOff()
        SaveBattery.My.Settings.Sound = False
        ' With zero snooze minutes, the warning repeats on the very next tick.
        SaveBattery.My.Settings.SnoozeTime = 0
        Supply("0", "25")
        Start()
        Tick()
        Assert.Equal("バッテリーセーバー（容量：25%）", BalloonOnTick())

        Main.Chk_msg.Checked = False
        ' Even after re-arming, no balloon appears while messages are turned off.
        icon.SetLevel(30, 80)
        Assert.Equal("", BalloonOnTick())
    End Sub

    <Fact>
    Public Sub SettingsWindow_BoxesEnableWhatHangsOnThem()
        Start()
        Dim s As Setting = Main
        ' The level bars stay disabled while the default box is checked.
        Assert.False(s.TrackBar1.Enabled)
        s.Chk_default.Checked = False
        s.TrackBar1.Value = 90
        ' Moving the low bar above the high bar pushes the high bar up to match, and lowering the
        ' high bar pulls the low bar down. Either way, low never exceeds high.
        Raise(s, "TrackBar_Scroll", EventArgs.Empty, s.TrackBar1)
        Assert.Equal(90, s.TrackBar2.Value)
        s.TrackBar2.Value = 20
        Raise(s, "TrackBar_Scroll", EventArgs.Empty, s.TrackBar2)
        Assert.Equal(20, s.TrackBar1.Value)
        s.Chk_default.Checked = True
        Assert.Equal("Low:30%|High:80%|False", s.L_low.Text & "|" & s.L_high.Text & "|" & s.TrackBar2.Enabled)

        s.Chk_msg.Checked = False
        ' Or on Booleans evaluates all three, so any enabled box fails the check.
        Assert.False(s.Chk_sound.Enabled Or s.Chk_snooze.Enabled Or s.TB_snooze_time.Enabled)
        s.Chk_msg.Checked = True
        Assert.True(s.TB_snooze_time.Enabled)
        s.Chk_snooze.Checked = False
        Assert.False(s.TB_snooze_time.Enabled)
        s.Chk_Icon.Checked = False
        Assert.False(s.Pnl_desktop.Enabled Or s.Chk_IconTopLeft.Enabled)

        ' Letters are rejected (Handled is True), while digits and backspace, ChrW(8), pass
        ' through.
        Dim letter As New KeyPressEventArgs("a"c), digit As New KeyPressEventArgs("7"c), back As New KeyPressEventArgs(ChrW(8))
        For Each key As KeyPressEventArgs In {letter, digit, back}
            Raise(s, "TB_snooze_time_KeyPress", key, s.TB_snooze_time)
        Next
        Assert.Equal("True|False|False", String.Join("|", letter.Handled, digit.Handled, back.Handled))
        ' Emptying the box is expected to put back "1".
        s.TB_snooze_time.Text = ""
        Assert.Equal("1", s.TB_snooze_time.Text)

        Raise(s, "Chk_IconLocation_Click", EventArgs.Empty, s.Chk_IconTopLeft)
        Assert.Equal("True|False|False|False", String.Join("|", s.Chk_IconTopLeft.Checked, s.Chk_IconTopRight.Checked, s.Chk_IconBotLeft.Checked, s.Chk_IconBotRight.Checked))
    End Sub

    <Fact>
    Public Sub SettingsWindow_OkSavesAndAppliesCancelRestoresClosingHides()
        Start()
        Dim s As Setting = Main
        icon.Mn_setting.PerformClick()
        s.Chk_default.Checked = False
        s.TrackBar1.Value = 40
        s.TrackBar2.Value = 90
        s.Chk_sound.Checked = False
        s.Chk_snooze.Checked = False
        s.TB_snooze_time.Text = "12"
        Raise(s, "Chk_IconLocation_Click", EventArgs.Empty, s.Chk_IconTopLeft)
        s.Cmd_OK.PerformClick()
        Assert.False(s.Visible)
        With SaveBattery.My.Settings
            .Reload()
            ' Reload reads the stored settings, so these values show what OK actually saved, not
            ' what is held in memory.
            Assert.Equal("False|40|90|True|False|False|12|True|TL", String.Join("|", .WatchDefault, .WatchLowLevel, .WatchHighLevel,
                         .NotifyMessage, .Sound, .Snooze, .SnoozeTime, .IconShow, .IconLocation))
        End With
        Assert.Equal(New Point(0, 0), icon.Location)
        Assert.Equal(20, icon.L_Life_Low.Width)

        icon.Mn_setting.PerformClick()
        s.TrackBar1.Value = 10
        s.Chk_Icon.Checked = False
        ' Cancel is expected to restore the controls to the last saved values.
        s.Cmd_cancel.PerformClick()
        Assert.Equal(40, s.TrackBar1.Value)
        Assert.True(s.Chk_Icon.Checked)

        icon.Mn_setting.PerformClick()
        s.Chk_Icon.Checked = False
        s.Cmd_OK.PerformClick()
        Assert.False(icon.Visible)
        ' Turned on again, with pasted text in the snooze box, which keeps the saved minutes.
        icon.Mn_setting.PerformClick()
        s.Chk_Icon.Checked = True
        s.TB_snooze_time.Text = "1a"
        s.Cmd_OK.PerformClick()
        SaveBattery.My.Settings.Reload()
        Assert.Equal("True|12", icon.Visible & "|" & SaveBattery.My.Settings.SnoozeTime)

        icon.Mn_setting.PerformClick()
        ' Closing the settings window is expected to hide it, not dispose it.
        s.Close()
        Assert.False(s.IsDisposed)
        Assert.False(s.Visible)
    End Sub

    <Fact>
    Public Sub BatteryCheck_TellsPowerLineChargeAndMinutes()
        Supply("0", "25")
        ' Remaining time is 30000000 / 10000000 × 3600 = 10800 s, which is 180 minutes. Full time
        ' is 50000000 / 10000000 × 3600 = 18000 s, which is 300 minutes. Seconds yields these only
        ' because the battery status is Discharging.
        Write("BAT0", "energy_now", "30000000")
        Write("BAT0", "energy_full", "50000000")
        Write("BAT0", "power_now", "10000000")
        Start()
        Assert.Equal("バッテリーチェック:バッテリーを使用しています" & vbNewLine & "バッテリー残量が少ないです" & vbNewLine &
                     "バッテリー残量:25%" & vbNewLine & "残り時間:180分/300分", CheckMessage())
    End Sub

    <Fact>
    Public Sub BatteryCheck_OnAcWithUnknownMinutesOrNoBattery()
        ' A Charging status makes Seconds return -1, which the check reports as unknown minutes.
        Supply("1", "55", "Charging")
        Start()
        Assert.Equal("バッテリーチェック:AC電源に接続されています" & vbNewLine & vbNewLine &
                     "バッテリー残量:55%" & vbNewLine & "残り時間:(不明)", CheckMessage())
        ' With the battery folder gone but AC still present, the power line stays Online while no
        ' battery is found.
        IO.Directory.Delete(IO.Path.Combine(folder, "BAT0"), True)
        Assert.Equal("バッテリーチェック:AC電源に接続されています" & vbNewLine & "（バッテリーは使用していません）" & vbNewLine, CheckMessage())
    End Sub

    <Fact>
    Public Sub TrayMenu_ShowsHidesAndKeepsOnTop()
        Start()
        icon.Mn_Disp.PerformClick()
        ' The always-on-top item is available only while the status window is shown.
        Assert.Equal("False|状態を表示(&H)|False", String.Join("|", icon.Visible, icon.Mn_Disp.Text, icon.Mn_TopMost.Available))
        icon.Mn_Disp.PerformClick()
        Assert.Equal("True|非表示(&H)|True", String.Join("|", icon.Visible, icon.Mn_Disp.Text, icon.Mn_TopMost.Available))
        icon.Mn_TopMost.PerformClick()
        Assert.True(icon.Mn_TopMost.Checked And icon.TopMost)
        icon.Mn_setting.PerformClick()
        Assert.True(Main.Visible)
        Assert.Equal(FormWindowState.Normal, Main.WindowState)
    End Sub

    <Fact>
    Public Sub StatusWindow_SitsAtChosenCornerAndDragsWithLeftButton()
        Start()
        ' Each expected corner is the working area's edge minus the window size where it sits
        ' right or bottom.
        Dim area As Rectangle = Screen.GetWorkingArea(icon)
        Dim corners As New Dictionary(Of CheckBox, Point) From {
            {Main.Chk_IconTopLeft, area.Location}, {Main.Chk_IconTopRight, New Point(area.Right - icon.Width, area.Top)},
            {Main.Chk_IconBotLeft, New Point(area.Left, area.Bottom - icon.Height)}, {Main.Chk_IconBotRight, New Point(area.Right - icon.Width, area.Bottom - icon.Height)}}
        For Each corner As KeyValuePair(Of CheckBox, Point) In corners
            Raise(Main, "Chk_IconLocation_Click", EventArgs.Empty, corner.Key)
            ' The position is checked after SetLevel, which the test relies on to move the window
            ' to the chosen corner.
            icon.SetLevel(30, 80)
            Assert.Equal(corner.Value, icon.Location)
        Next

        Dim before As Point = icon.Location
        ' The press at (10,10) and the left-button move to (15,20) shift the window by (5,10). The
        ' move with no button held must change nothing.
        Raise(icon, "BtIcon_MouseDown", New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0))
        Raise(icon, "BtIcon_MouseMove", New MouseEventArgs(MouseButtons.Left, 0, 15, 20, 0))
        Raise(icon, "BtIcon_MouseMove", New MouseEventArgs(MouseButtons.None, 0, 40, 40, 0))
        Assert.Equal(New Point(before.X + 5, before.Y + 10), icon.Location)
    End Sub
End Class
