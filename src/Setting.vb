' A Windows Forms settings window for battery-level monitoring that loads an alert range,
' notification options and mini-icon options from My.Settings into private fields and matching
' controls. Change handlers copy control states into the fields, and OK writes the fields back and
' saves them. Load creates the BtIcon form and then runs the Cancel handler, which reloads
' settings, passes the low/high range to MyIconForm.SetLevel, applies icon visibility through
' ShowMyIcon and hides the window. OK, Cancel, user closing and minimizing all hide the window
' rather than close it. A separate button reports the current power and battery state from
' SystemInformation.PowerStatus in a message box.
Imports System.Windows.Forms

Public Class Setting

    ''' <summary>
    ''' When True, the range is pinned to LOW_LEVEL and HIGH_LEVEL, and both trackbars are disabled.
    ''' </summary>
    Private set_Default As Boolean
    '適正範囲設定
    Private watch_Low As Integer
    Private watch_High As Integer
    Private info_Sound As Boolean
    Private info_Message As Boolean
    Private info_Snooze As Boolean
    ''' <summary>
    ''' Unlike the other fields, this is refreshed only when settings are loaded and on OK, not
    ''' while the text box is edited.
    ''' </summary>
    Private info_SnoozeTime As Integer
    'アイコン表示
    Private show_Icon As Boolean
    ''' <summary>
    ''' Expected to be "TL", "BL", "TR" or "BR"; any other value leaves all four location checkboxes
    ''' unchecked.
    ''' </summary>
    Private show_IconLocation As String

    '規定値
    Const LOW_LEVEL As Integer = 30
    Const HIGH_LEVEL As Integer = 80

    Private ps As PowerStatus = SystemInformation.PowerStatus

    ''' <summary>
    ''' These getters return the fields, which follow checkbox changes at once, before OK saves
    ''' them; Cancel reloads them from My.Settings.
    ''' </summary>
    Function NotifySound() As Boolean
        Return (info_Sound)
    End Function
    Function NotifyMessage() As Boolean
        Return (info_Message)
    End Function
    Function NotifySnooze() As Boolean
        Return (info_Snooze)
    End Function
    Function GetSnoozeTime() As Integer
        Return (info_SnoozeTime)
    End Function
    Function GetIconLocation() As String
        Return (show_IconLocation)
    End Function

    'アプリケーション 全体を閉じる
    Sub ExitProgram()
        ' Ends the message loop for every open form, including the mini-icon form.
        Application.Exit()
    End Sub

    'チェック
    'ボタンから呼ばれる
    Private Sub Button1_Click(
            ByVal sender As System.Object,
            ByVal e As System.EventArgs
    ) Handles Button1.Click
        ' These become the three lines of the message box, and any of them may stay empty.
        Dim drv As String = ""
        Dim life As String = ""
        Dim info As String = ""

        '-----------------------
        '電源チェック
        '-----------------------
        Dim f_batt As Boolean = False
        ' f_batt is set only for Offline, so charge wording is produced only when running on
        ' battery.
        Select Case ps.PowerLineStatus
            '指定にしているデバイスがコンピュータの外部電源に接続されている
            Case PowerLineStatus.Online
                drv = "AC電源に接続されています"
            '指定にしているデバイスがバッテリの電源で動作している
            Case PowerLineStatus.Offline
                drv = "バッテリーを使用しています"
                f_batt = True
            '指定にしているデバイスの状態が不明である
            Case PowerLineStatus.Unknown
                drv = "電源ステータスは不明です"
        End Select
        '-----------------------
        'バッテリーチェック
        '-----------------------
        If f_batt Then
            ' The status is compared as a whole value, so a combined flag value such as High with
            ' Charging matches no Case and life stays empty.
            Select Case ps.BatteryChargeStatus
                '十分な電源レベル
                Case BatteryChargeStatus.High
                    life = "バッテリー残量は十分あります"
                '電源残量が少ない
                Case BatteryChargeStatus.Low
                    life = "バッテリー残量が少ないです"
                '電源が極端に少ない
                Case BatteryChargeStatus.Critical
                    life = "すぐに充電してください"
                '充電中
                Case BatteryChargeStatus.Charging
                    life = "充電中です"
                '電源がない
                Case BatteryChargeStatus.NoSystemBattery
                    life = "バッテリーが見つかりません"
                'ステータス不明
                Case BatteryChargeStatus.Unknown
                    life = "バッテリー状態は不明です"
            End Select
        End If
        '-----------------------
        'バッテリー残量
        '-----------------------
        If ps.BatteryChargeStatus = BatteryChargeStatus.NoSystemBattery OrElse
              ps.BatteryChargeStatus = BatteryChargeStatus.Unknown Then

            ' With no battery or an unknown status, life is replaced only on AC power; otherwise
            ' earlier wording stays and no percentage or time is added.
            If ps.PowerLineStatus = PowerLineStatus.Online Then
                '電源はない場合
                life = "（バッテリーは使用していません）"
            End If
        Else
            'バッテリー残量
            Dim pLife As Single
            ' BatteryLifePercent is a fraction from 0 to 1, so 0.5 shows as 50%; anything above 1
            ' is reported as unknown.
            If ps.BatteryLifePercent <= 1 Then
                pLife = ps.BatteryLifePercent * 100
                info = "バッテリー残量:" & pLife.ToString & "%"
            Else
                info = "バッテリー残量:(不明)"
            End If

            '残り時間（秒）
            Dim sec As Integer
            If ps.BatteryLifeRemaining >= 0 Then
                ' Integer division drops partial minutes, for example 5430 seconds shows as 90; a
                ' negative value means unknown.
                sec = ps.BatteryLifeRemaining \ 60
                info = info & vbNewLine & "残り時間:" & sec.ToString & "分"
            Else
                info = info & vbNewLine & "残り時間:(不明)"
            End If
            '満タン時残り時間（秒）
            Dim LifeTime As Double
            If ps.BatteryFullLifetime >= 0 Then
                ' Floating division keeps the fraction here, so 5430 seconds shows as 90.5, unlike
                ' the remaining time above.
                LifeTime = ps.BatteryFullLifetime / 60
                info = info & "/" & LifeTime.ToString & "分"
            End If

        End If

        MessageBox.Show(
            drv & vbNewLine & life & vbNewLine & info,
            "バッテリーチェック",
            MessageBoxButtons.OK,
            MessageBoxIcon.Information
        )
    End Sub

    '画面を閉じる
    Private Sub Setting_FormClosing(
        ByVal sender As Object,
        ByVal e As System.Windows.Forms.FormClosingEventArgs
    ) Handles Me.FormClosing
        ' Only closes by the user are cancelled; Application.Exit and system shutdown still close
        ' the form, so the process can end.
        If e.CloseReason = CloseReason.UserClosing Then
            '閉じる場合は隠す
            Me.Hide()
            e.Cancel = True
        End If
    End Sub

    'Load
    Private Sub Setting_Load(
        ByVal sender As System.Object,
        ByVal e As System.EventArgs
    ) Handles MyBase.Load

        'バーションをタイトルに追加
        Dim v As FileVersionInfo =
            FileVersionInfo.GetVersionInfo(
                System.Reflection.Assembly.GetExecutingAssembly.Location)

        ' Only the major and minor parts of the file version are appended.
        Me.Text &= " Ver." & v.FileMajorPart & "." & v.FileMinorPart

        '適正範囲スライダーの設定
        With TrackBar1
            .Minimum = 0
            .Maximum = 100
            .LargeChange = 10
            .TickFrequency = 10
            ' Tag 1 marks the low bar, and the shared Scroll and ValueChanged handlers read it to
            ' tell the bars apart.
            .Tag = 1
        End With
        With TrackBar2
            .Minimum = 0
            .Maximum = 100
            .LargeChange = 10
            .TickFrequency = 10
            .Tag = 2
        End With
        'スヌーズ 
        '2013/10/10追記
        Me.TB_snooze_time.MaxLength = 3
        'appname 2013/10/11追記
        MyIconForm = New BtIcon
        ' init receives the title after the version is added. MyIconForm must exist before the
        ' Cancel handler call below, which uses it and also hides this window at startup.
        MyIconForm.init(Text)

        'iniファイル 設定のある場合 - Load処理の最後
        Cmd_cancel_Click(Cmd_cancel, EventArgs.Empty)

    End Sub

    '設定値をiniファイルから読み込む
    Private Sub set_from_ini()
        'ini値の読み取り
        With My.Settings
            ' Stored levels must lie within 0 to 100, or assigning TrackBar.Value throws; each
            ' assignment that changes the value also raises ValueChanged, which rewrites the field
            ' from the bar.
            set_Default = .WatchDefault
            ' Changing Checked raises Chk_default_CheckedChanged, which enables or disables the
            ' bars.
            Chk_default.Checked = set_Default

            If set_Default Then
                watch_Low = LOW_LEVEL
                TrackBar1.Value = watch_Low
                watch_High = HIGH_LEVEL
                TrackBar2.Value = watch_High
            Else
                watch_Low = .WatchLowLevel
                TrackBar1.Value = watch_Low
                watch_High = .WatchHighLevel
                TrackBar2.Value = watch_High
            End If

            info_Message = .NotifyMessage
            ' Setting this checkbox first enables or disables the sound and snooze controls
            ' through its handler.
            Chk_msg.Checked = info_Message
            info_Sound = .Sound
            Chk_sound.Checked = info_Sound
            info_Snooze = .Snooze
            Chk_snooze.Checked = info_Snooze
            info_SnoozeTime = .SnoozeTime
            ' Setting Text raises TextChanged, which turns an empty string into "1".
            TB_snooze_time.Text = info_SnoozeTime.ToString

            show_Icon = .IconShow
            Chk_Icon.Checked = show_Icon
            show_IconLocation = .IconLocation
            ' Syncs the four location checkboxes with the loaded location code.
            Check_Icon_Location()
        End With

    End Sub

    '適正範囲用トラックバー（True:下限  False:上限）
    Private Sub TrackBar_Scroll(
        ByVal sender As Object,
        ByVal e As System.EventArgs
    ) Handles TrackBar1.Scroll,
              TrackBar2.Scroll
        Dim tb As TrackBar = CType(sender, TrackBar)

        ' Scroll fires only for user moves, not for Value assignments, so pushing the other bar
        ' cannot loop. For example, dragging low to 90 while high is 80 also moves high to 90.
        If tb.Tag = 1 Then
            If TrackBar2.Value < tb.Value Then
                TrackBar2.Value = tb.Value
            End If
        Else
            If TrackBar1.Value > tb.Value Then
                TrackBar1.Value = tb.Value
            End If
        End If
    End Sub

    Private Sub TrackBar_ValueChanged(
        ByVal sender As System.Object,
        ByVal e As System.EventArgs
    ) Handles TrackBar1.ValueChanged,
              TrackBar2.ValueChanged
        Dim tb As TrackBar = CType(sender, TrackBar)

        If tb.Tag = 1 Then
            watch_Low = tb.Value
            ' The division happens first and is integer, so a 250-pixel full bar gives 250 \ 100 =
            ' 2, and a level of 30 draws 60 pixels rather than 75.
            L_Life_Low.Width = L_Life_Full.Width \ 100 * watch_Low
            L_Life_Low.Text = watch_Low.ToString
            L_low.Text = "Low:" & watch_Low.ToString & "%"
        Else
            watch_High = tb.Value
            L_Life_High.Width = L_Life_Full.Width \ 100 * watch_High
            L_Life_High.Text = watch_High.ToString
            L_high.Text = "High:" & watch_High.ToString & "%"
        End If
    End Sub

    '規定値チェックボックス
    Private Sub Chk_default_CheckedChanged(ByVal sender As System.Object,
                                           ByVal e As System.EventArgs
    ) Handles Chk_default.CheckedChanged
        ' The bars stay locked while the default range is in force.
        TrackBar1.Enabled = Not (Chk_default.Checked)
        TrackBar2.Enabled = Not (Chk_default.Checked)

        set_Default = Chk_default.Checked
        If set_Default Then
            ' These assignments raise ValueChanged, which updates the fields and labels;
            ' unchecking leaves the bars where they are.
            TrackBar1.Value = LOW_LEVEL
            TrackBar2.Value = HIGH_LEVEL
        End If
    End Sub

    'メッセージチェックボックス
    Private Sub Chk_msg_CheckedChanged(
          ByVal sender As System.Object,
          ByVal e As System.EventArgs
    ) Handles Chk_msg.CheckedChanged
        info_Message = Chk_msg.Checked

        ' Sound and snooze options only apply while messages are on.
        Chk_sound.Enabled = Chk_msg.Checked
        Chk_snooze.Enabled = Chk_msg.Checked
        ' The minutes box is editable only when snooze is both checked and itself enabled.
        TB_snooze_time.Enabled = Chk_snooze.Checked And Chk_snooze.Enabled
    End Sub
    'スヌーズチェックボックス
    Private Sub Chk_snooze_CheckedChanged(
        ByVal sender As System.Object,
        ByVal e As System.EventArgs
    ) Handles Chk_snooze.CheckedChanged

        info_Snooze = Chk_snooze.Checked
        TB_snooze_time.Enabled = Chk_snooze.Checked And Chk_snooze.Enabled
    End Sub
    'サウンドチェックボックス
    Private Sub Chk_sound_CheckedChanged(
        ByVal sender As System.Object,
        ByVal e As System.EventArgs
    ) Handles Chk_sound.CheckedChanged

        info_Sound = Chk_sound.Checked
    End Sub
    'アイコン表示
    Private Sub Chk_Icon_CheckedChanged(
        ByVal sender As System.Object,
        ByVal e As System.EventArgs
    ) Handles Chk_Icon.CheckedChanged
        show_Icon = Chk_Icon.Checked

        ' Location choices and the desktop preview follow the show-icon option.
        Chk_IconTopLeft.Enabled = Chk_Icon.Checked
        Chk_IconBotLeft.Enabled = Chk_Icon.Checked
        Chk_IconTopRight.Enabled = Chk_Icon.Checked
        Chk_IconBotRight.Enabled = Chk_Icon.Checked
        Pnl_desktop.Enabled = Chk_Icon.Checked
    End Sub

    'アイコン表示場所
    Private Sub Chk_IconLocation_Click(
        ByVal sender As System.Object,
        ByVal e As System.EventArgs
    ) Handles Chk_IconTopLeft.Click,
              Chk_IconBotLeft.Click,
              Chk_IconTopRight.Click,
              Chk_IconBotRight.Click

        ' Select Case True runs the first Case whose test holds, which identifies the checkbox
        ' that raised the click.
        Select Case True
            Case sender Is Chk_IconTopLeft
                show_IconLocation = "TL"
            Case sender Is Chk_IconBotLeft
                show_IconLocation = "BL"
            Case sender Is Chk_IconTopRight
                show_IconLocation = "TR"
            Case sender Is Chk_IconBotRight
                show_IconLocation = "BR"
        End Select
        Check_Icon_Location()

    End Sub
    'アイコン表示場所チェック
    Private Sub Check_Icon_Location()
        ' Clearing all four before checking one makes them act as a single choice, undoing the
        ' toggle the click itself made on any other box.
        Chk_IconTopLeft.Checked = False
        Chk_IconBotLeft.Checked = False
        Chk_IconTopRight.Checked = False
        Chk_IconBotRight.Checked = False
        Select Case show_IconLocation
            Case "TL"
                Chk_IconTopLeft.Checked = True
            Case "BL"
                Chk_IconBotLeft.Checked = True
            Case "TR"
                Chk_IconTopRight.Checked = True
            Case "BR"
                Chk_IconBotRight.Checked = True
        End Select
    End Sub

    'スヌーズの時間 20131010追加
    Private Sub TB_snooze_time_Enter(
        ByVal sender As Object,
        ByVal e As System.EventArgs
    ) Handles TB_snooze_time.Enter
        Dim tb As TextBox = CType(sender, TextBox)
        ' Selecting all lets a typed value replace the old one.
        tb.SelectAll()
    End Sub
    '数字の入力以外をキャンセルする
    Private Sub TB_snooze_time_KeyPress(
            ByVal sender As Object,
            ByVal e As System.Windows.Forms.KeyPressEventArgs
    ) Handles TB_snooze_time.KeyPress
        ' Control characters pass so that Backspace and similar keys still work.
        If Not (Char.IsDigit(e.KeyChar)) AndAlso
          Not (Char.IsControl(e.KeyChar)) Then
            e.Handled = True
        End If
    End Sub
    Private Sub TB_snooze_time_TextChanged(
            ByVal sender As Object,
            ByVal e As EventArgs
    ) Handles TB_snooze_time.TextChanged
        ' Deleting every digit yields "1"; the assignment raises TextChanged again, but the length
        ' is then 1, so it stops.
        If TB_snooze_time.Text.Length = 0 Then
            TB_snooze_time.Text = "1"
        End If
    End Sub

    'OK
    Private Sub Cmd_OK_Click(
        ByVal sender As System.Object,
        ByVal e As System.EventArgs
    ) Handles Cmd_OK.Click
        ' The fields are saved, not the controls, so OK relies on the change handlers having kept
        ' them current.
        With My.Settings
            .WatchDefault = set_Default
            .WatchLowLevel = watch_Low
            .WatchHighLevel = watch_High
            .NotifyMessage = info_Message
            .Sound = info_Sound
            .Snooze = info_Snooze
            ' Pasted text skips the key filter; text that is not a number keeps the saved minutes.
            If Not Integer.TryParse(TB_snooze_time.Text, info_SnoozeTime) Then info_SnoozeTime = .SnoozeTime
            .SnoozeTime = info_SnoozeTime
            .IconShow = show_Icon
            .IconLocation = show_IconLocation
        End With
        'ini設定ファイルの保存
        My.Settings.Save()
        'ini値をミニアイコンへ設定
        MyIconForm.SetLevel(watch_Low, watch_High)

        ' OK applies the new range and icon visibility to the mini-icon form immediately.
        ShowMyIcon()

        Me.Hide()
    End Sub

    'キャンセル
    Private Sub Cmd_cancel_Click(
        ByVal sender As System.Object,
        ByVal e As System.EventArgs
    ) Handles Cmd_cancel.Click
        '設定値をiniファイルから読み込む
        set_from_ini()
        'ini値をミニアイコンへ設定
        MyIconForm.SetLevel(watch_Low, watch_High)

        ' Cancel discards unsaved edits by reloading every field and control from My.Settings.
        ShowMyIcon()
        Me.Hide()
    End Sub

    Private MyIconForm As BtIcon
    ''' <summary>
    ''' True once Show has been called since the icon was last turned off, so repeated OK or Cancel
    ''' does not call Show again.
    ''' </summary>
    Private MyIconShown As Boolean = False
    Private Sub ShowMyIcon()
        'ミニアイコン制御
        If show_Icon Then
            '初回と非表示設定の後のみ出力
            If Not MyIconShown Then
                MyIconForm.Show()
                MyIconShown = True
            End If
        Else
            ' Turning the icon off resets MyIconShown, so turning it back on shows the form again.
            If MyIconForm.Visible Then
                MyIconForm.Hide()
            End If
            MyIconShown = False
        End If
    End Sub

    'タスクバーから最小化時、画面を閉じる 2013/10/11追加
    Private Sub Setting_Resize(
            ByVal sender As System.Object,
            ByVal e As System.EventArgs
    ) Handles Me.Resize
        ' Minimizing from the taskbar hides the window in the same way as closing it.
        If Me.WindowState = FormWindowState.Minimized Then
            Me.Hide()
        End If
    End Sub
End Class
