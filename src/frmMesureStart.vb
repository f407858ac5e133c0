' Collects measurement settings, programs them into a sensor through frmMain.FM_SD, and then hands
' control back to frmMain. A one-second timer reads the device clock and firmware version, shows
' the time, and picks which location controls are shown. The OK and Cancel buttons only start 500
' ms timers. Those timers wait until TIM_NOW_TIME_BUSY_FLAG is clear, so their device calls never
' start during a clock tick. The OK timer validates the input, then writes its steps in a fixed
' order: pre-write check, clock read, start reservation, stop mode, locations, interval and start
' command; every write shares one retry counter.
Imports System.Runtime.InteropServices
Public Class frmMesureStart

    'ini用API定義
    Private Declare Function GetPrivateProfileString Lib "kernel32" _
Alias "GetPrivateProfileStringA" _
(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal _
lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As _
Integer, ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' These are the ANSI ("A") kernel32 entry points, so String arguments are marshalled as ANSI
    ''' text and the returned buffer holds ANSI characters.
    ''' </summary>
    Private Declare Function GetPrivateProfileInt Lib "kernel32" _
Alias "GetPrivateProfileIntA" _
(ByVal lpAppName As String, ByVal lpKeyName As String, _
ByVal nDefault As Integer, ByVal lpFileName As String) As Integer
    Private Declare Function WritePrivateProfileString Lib "kernel32" _
Alias "WritePrivateProfileStringA" _
(ByVal lpAppName As String, ByVal lpKeyName As String, _
ByVal lpString As String, ByVal lpFileName As String) As Integer


    '時刻格納変数
    Private NOW_RTC_TIME As DateTime

    Private CLICK_FLAG As Boolean
    Private TIM_NOW_TIME_BUSY_FLAG As Boolean

    '関数定義
    Private Function IniWrite(ByVal Section As String, ByVal Key As String, ByVal Value As String) As Integer
        ' The INI file is setting.ini in the executable's startup folder; the API's return value
        ' is passed back unchanged, and it is nonzero on success.
        Dim IniFilename As String

        IniFilename = Application.StartupPath & "\" & "setting.ini"

        IniWrite = WritePrivateProfileString(Section, Key, Value, IniFilename)
    End Function


    ''' <summary>
    ''' The function returns Res, the character count that GetPrivateProfileString reports, not the
    ''' text. The text itself is only trimmed into a local variable.
    ''' </summary>
    Private Function IniRead(ByVal Section As String, ByVal Key As String, ByRef Value As String) As String
        Dim work As String
        Dim Res As Integer
        Dim DefaultValue As String
        Dim ResValue As String
        Dim size As Integer
        Dim IniFilename As String

        '取得したデータの格納先を初期化（エラー時用）
        work = LSet("", 1024)
        ' This is the API default, copied into the buffer when the section or key is absent.
        DefaultValue = ""

        '取得文字コード数をセット
        size = Len(work)

        'ファイルのフルパスを取得
        IniFilename = Application.StartupPath & "\" & "setting.ini"


        ' work is 1024 spaces, and size gives the API that length. The API fills the buffer in
        ' place, ends the text with a null, and returns how many characters it copied, not
        ' counting the null.
        Res = GetPrivateProfileString(Section, Key, DefaultValue, work, size, IniFilename)

        ' InStr is 1-based, so the position minus one is the text length. For example, "abc"
        ' followed by Chr(0) gives InStr 4 and Substring(0, 3).
        ResValue = work.Substring(0, InStr(work, Chr(0)) - 1)

        IniRead = Res
    End Function


    Public Sub New()
        Dim hour As Integer
        Dim minute As Integer

        ' この呼び出しは、デザイナでは必要です。
        InitializeComponent()

        For hour = 0 To 24
            If Len(CStr(hour)) = 2 Then

            ElseIf Len(CStr(hour)) = 1 Then

            End If
        Next

        For minute = 0 To 60
            If Len(CStr(minute)) = 2 Then

            ElseIf Len(CStr(minute)) = 1 Then

            End If
        Next


        Dim moji As String
        moji = "A"

        Dim i As Integer
        ' Fills cmbTiten1 with "A" through "Z". Chr(Asc(moji) + 1) steps each letter to the next.
        ' The 26th pass leaves moji as "[", and that value is never added.
        For i = 1 To 26
            cmbTiten1.Items.Add(moji)

            moji = Chr(Asc(moji) + 1)

        Next
        cmbTiten1.SelectedIndex = 0


        ' The order matters: timBtnOk_Tick sends cmbTiten2.SelectedIndex (0 or 1) to the device,
        ' not the text.
        cmbTiten2.Items.Add("水中")
        cmbTiten2.Items.Add("大気")
        cmbTiten2.SelectedIndex = 0

        ' Item positions must match the index-to-seconds table in timBtnOk_Tick (index 0 gives 60,
        ' up to index 13, which gives 43200). Inserting or reordering an item shifts every
        ' mapping.
        cmbInterval.Items.Add("1分")
        cmbInterval.Items.Add("2分")
        cmbInterval.Items.Add("3分")
        cmbInterval.Items.Add("5分")
        cmbInterval.Items.Add("10分")
        cmbInterval.Items.Add("20分")
        cmbInterval.Items.Add("30分")
        cmbInterval.Items.Add("1時間")
        cmbInterval.Items.Add("2時間")
        cmbInterval.Items.Add("3時間")
        cmbInterval.Items.Add("5時間")
        cmbInterval.Items.Add("6時間")
        cmbInterval.Items.Add("10時間")
        cmbInterval.Items.Add("12時間")
        ' The pickers show minutes only. timBtnOk_Tick rebuilds each time from the year to the
        ' minute and sets its own seconds, :59 or :00.
        dtpStart.Format = DateTimePickerFormat.Custom
        dtpStart.CustomFormat = "yyyy/MM/dd HH:mm"
        dtpEnd.Format = DateTimePickerFormat.Custom
        dtpEnd.CustomFormat = "yyyy/MM/dd HH:mm"
        cmbInterval.SelectedIndex = 0

        txtEndData.Text = "1"

        ' Pressing Escape raises BtnCancel's Click, so it also goes through the delayed cancel
        ' path rather than closing directly.
        Me.CancelButton = Me.BtnCancel
        ' Clock polling starts off. Within this form it is re-enabled at the end of each tick, by
        ' subBtnOkErr, and when a start or end time is refused.
        timNowTime.Interval = 1000
        timNowTime.Enabled = False

        ' Both button timers poll every 500 ms until the clock tick is no longer busy.
        timBtnCancel.Interval = 500
        timBtnCancel.Enabled = False

        timBtnOk.Interval = 500
        timBtnOk.Enabled = False

        'フォーム操作
        CLICK_FLAG = False

        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False

    End Sub


    ''' <summary>
    ''' The close is cancelled and the form is hidden instead, so the same instance is kept. Before
    ''' that, the main form's connect and data-read flags, its 5-minute timer and SW_MAIN are
    ''' restarted.
    ''' </summary>
    Private Sub frmMesureStart_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Stopping the clock timer first means the hidden form makes no more device reads.
        timNowTime.Enabled = False
        frmMain.FM_MS_SC_SHOW_FLAG = False

        frmMain.TIM_CONNECT_FLAG = True
        frmMain.TIM_DATA_READ_FLAG = True
        frmMain.tim5minutes.Enabled = True
        frmMain.SW_MAIN.Start()

        'キャンセルした事にする
        e.Cancel = True

        '隠す
        Me.Hide()

    End Sub


    ''' <summary>
    ''' The form is not hidden here. timBtnCancel does that once no clock tick is running, so the
    ''' main form's timers never resume in the middle of a device exchange.
    ''' </summary>
    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCancel.Click

        timNowTime.Enabled = False
        timBtnCancel.Enabled = True

        frmMain.timSaveTimeState.Enabled = True
        frmMain.STATE_TEXT = "データ受信中"

    End Sub


    ''' <summary>
    ''' Disabling the whole form blocks a second OK or other edits until timBtnOk_Tick either
    ''' finishes or re-enables the form after a refusal.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click

        btnOk.Enabled = False
        Me.Enabled = False

        timNowTime.Enabled = False
        timBtnOk.Enabled = True

    End Sub


    Private Sub timNowTime_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timNowTime.Tick

        Dim result As String

        ' TIM_NOW_TIME_BUSY_FLAG is True while this tick talks to the device, and the OK and Cancel
        ' timers wait on it. The timer is stopped for the duration and restarted at the end.
        TIM_NOW_TIME_BUSY_FLAG = True

        timNowTime.Enabled = False

        ' Both reads are skipped while CLICK_FLAG is set. The firmware check below still runs,
        ' using the last version that was read.
        If CLICK_FLAG = False Then
            ' fncNowTimeR fills R_NOW_TIME. That value is copied even when the result is not "OK",
            ' but it is shown only on success.
            result = frmMain.FM_SD.fncNowTimeR()

            NOW_RTC_TIME = frmMain.FM_SD.R_NOW_TIME
            If result = "OK" Then
                lblNowTime.Text = NOW_RTC_TIME.ToString("yyyy/MM/dd  HH:mm")
            Else
                ' On a failed clock read the label shows "-", and the tick goes on to the version
                ' read.
                TIM_NOW_TIME_BUSY_FLAG = False
                timNowTime.Enabled = True
                lblNowTime.Text = "-"

            End If

        End If
        If CLICK_FLAG = False Then
            ' A failed version read ends the tick with the flag cleared and the timer running, so
            ' the controls' visibility stays as it was.
            result = frmMain.FM_SD.fncVerR()

            If result = "OK" Then

            Else
                TIM_NOW_TIME_BUSY_FLAG = False
                timNowTime.Enabled = True
                Exit Sub

            End If
        End If

        ' R_FIRM_VER is a string. Versions above 11 show the free-text location box and the start
        ' picker. "10" and "11" show the letter combo and hide the picker. Any other value leaves
        ' the visibility unchanged. The changes apply to the form held in frmMain.FM_MS.
        If CInt(frmMain.FM_SD.R_FIRM_VER) > 11 Then
            frmMain.FM_MS.txtTiten1_20.Visible = True
            frmMain.FM_MS.cmbTiten1.Visible = False
            frmMain.FM_MS.dtpStart.Visible = True

        ElseIf (frmMain.FM_SD.R_FIRM_VER = "10" Or frmMain.FM_SD.R_FIRM_VER = "11") Then
            frmMain.FM_MS.txtTiten1_20.Visible = False
            frmMain.FM_MS.cmbTiten1.Visible = True
            frmMain.FM_MS.dtpStart.Visible = False

        End If

        timNowTime.Enabled = True
        TIM_NOW_TIME_BUSY_FLAG = False

    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)
        Const WM_NCLBUTTONDOWN As Integer = &HA1
        Const WM_NCLBUTTONUP As Integer = &HA2

        ' CLICK_FLAG is True while the left button is held on the title bar or border. During
        ' that time timNowTime_Tick skips both device reads. A caption click or drag returns from
        ' MyBase.WndProc only on release, which then clears the flag too.
        Select Case m.Msg
            Case WM_NCLBUTTONDOWN

                CLICK_FLAG = True
                MyBase.WndProc(m)
                CLICK_FLAG = False


            Case WM_NCLBUTTONUP

                CLICK_FLAG = False
                MyBase.WndProc(m)

            Case Else
                MyBase.WndProc(m)

        End Select

    End Sub


    ''' <summary>
    ''' Marking every key press as handled blocks typing, so a value can only be chosen from the
    ''' list. The two handlers below do the same.
    ''' </summary>
    Private Sub cmbTiten1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbTiten1.KeyPress

        e.Handled = True

    End Sub


    Private Sub cmbTiten2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbTiten2.KeyPress

        e.Handled = True

    End Sub

    Private Sub cmbInterval_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbInterval.KeyPress

        e.Handled = True

    End Sub


    ''' <summary>
    ''' Focusing the start picker selects the timed-start option, so the picker's value is the one
    ''' used.
    ''' </summary>
    Private Sub dtpStart_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpStart.GotFocus

        rdbTime1Start.Checked = True

    End Sub


    Private Sub timBtnCancel_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timBtnCancel.Tick

        ' If a clock tick is still running, this tick returns and the handler tries again 500 ms
        ' later.
        If TIM_NOW_TIME_BUSY_FLAG = True Then
            Exit Sub

        End If

        ' Both timers stop before the main form's flags, data-read timer, 5-minute timer and
        ' SW_MAIN are restarted, so no device call comes from this form afterward.
        timNowTime.Enabled = False
        timBtnCancel.Enabled = False

        frmMain.FM_MS_SC_SHOW_FLAG = False

        frmMain.TIM_CONNECT_FLAG = True
        frmMain.timDataRead.Enabled = True
        frmMain.TIM_DATA_READ_FLAG = True
        frmMain.tim5minutes.Enabled = True
        frmMain.SW_MAIN.Start()

        Me.Hide()

    End Sub


    ''' <summary>
    ''' Every device step in timBtnOk_Tick calls this only when a failure finds TRY_CT at 3. It
    ''' undoes the disabling done in btnOk_Click, restarts the clock display, and then reports the
    ''' error.
    ''' </summary>
    Private Sub subBtnOkErr()

        timNowTime.Enabled = True
        btnOk.Enabled = True
        Me.Enabled = True

        MessageBox.Show("通信エラー" & vbCr & "再度やり直してください", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Sub


    Private Sub timBtnOk_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timBtnOk.Tick

        Dim i As Integer

        Dim result As String
        Dim moji As String

        Dim Minute As String
        Dim hour As String
        Dim day As String
        Dim year As String
        Dim month As String

        Dim interval As String

        Dim span As TimeSpan

        Dim rtcNowTime As DateTime
        Dim staTime As DateTime


        If TIM_NOW_TIME_BUSY_FLAG = True Then
            Exit Sub

        End If

        ' The timer is stopped at once, so a refused input or a communication error does not rerun
        ' the whole sequence every 500 ms.
        timBtnOk.Enabled = False

        Dim TRY_CT As Integer

        ' TRY_CT is never reset, so it counts failures across the whole sequence. For example, two
        ' failures in fncWriteBeforeChk raise it to 3, and then a single failure in any later step
        ' ends the flow.
        TRY_CT = 1


        '地点1のテキストボックスエラーチェック
        If Len(txtTiten1_20.Text.Trim) > 20 Then
            MessageBox.Show("地点1エラー" & vbCr & "地点1は20文字以下にしてください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

            btnOk.Enabled = True
            Me.Enabled = True

            Exit Sub
        End If

        ' With euc-jp, the byte count equals the character count only when every character takes
        ' one byte. For example, "AB1" is 3 bytes for 3 characters, while a full-width character
        ' takes two or more bytes and is refused.
        If System.Text.Encoding.GetEncoding("euc-jp").GetByteCount(txtTiten1_20.Text.Trim) <> Len(txtTiten1_20.Text.Trim) Then
            MessageBox.Show("地点1エラー" & vbCr & "地点1は半角英数字を入力して下さい。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

            btnOk.Enabled = True
            Me.Enabled = True

            Exit Sub
        End If

        ' A comma anywhere in the trimmed text is refused.
        If txtTiten1_20.Text.Trim.IndexOf(",") <> -1 Then
            MessageBox.Show("地点1エラー" & vbCr & " , は使用しないで下さい", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

            btnOk.Enabled = True
            Me.Enabled = True

            Exit Sub
        End If


        ' The data count is validated only when the data-count end condition is selected.
        If rdbEndData.Checked = True Then

            ' IsNumeric also accepts decimals and numbers beyond Integer; the range is checked on
            ' the Double, and fncStopDataW rounds an accepted decimal with CInt.
            If IsNumeric(txtEndData.Text) = True Then

                ' Both bounds are inclusive: 1 and 32000 pass, while 0.5 and 32000.5 are refused.
                If CDbl(txtEndData.Text) > 32000 Or CDbl(txtEndData.Text) < 1 Then
                    MessageBox.Show("指定データ数エラー" & vbCr & "指定データ数は1～32000データを入力してください", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

                    btnOk.Enabled = True
                    Me.Enabled = True

                    Exit Sub
                End If
            Else
                MessageBox.Show("指定データ数エラー" & vbCr & "指定データ数は数値を入力してください", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

                btnOk.Enabled = True
                Me.Enabled = True

                Exit Sub
            End If

        End If

        ' The clock display stops only once the input is accepted; a refused input keeps it going.
        timNowTime.Enabled = False

        ' Each device step below is tried at most three times. When a failure finds TRY_CT at 3,
        ' subBtnOkErr restores the form and shows the communication error, and the handler
        ' returns.
        For i = 1 To 3

            ' The pre-write check is the first device exchange. Nothing is written until it
            ' answers "OK".
            result = frmMain.FM_SD.fncWriteBeforeChk()

            If result = "OK" Then
                Exit For
            End If

            If TRY_CT = 3 Then
                subBtnOkErr()

                Exit Sub
            End If
            TRY_CT = TRY_CT + 1

        Next

        ' moji collects a readable summary of what was programmed, shown in the final message box.
        moji = "測定条件----------" & vbCr & vbLf

        For i = 1 To 3

            ' rtcNowTime is the device's clock, not the PC's. Every start and end check below
            ' compares against it.
            result = frmMain.FM_SD.fncNowTimeR()

            If result = "OK" Then
                rtcNowTime = frmMain.FM_SD.R_NOW_TIME

                Exit For
            End If

            If TRY_CT = 3 Then
                subBtnOkErr()

                Exit Sub
            End If
            TRY_CT = TRY_CT + 1

        Next


        If rdbTime1Start.Checked = True Then

            ' Seconds are set to :59 so a start within the device's current minute still passes.
            ' With a device time of 10:15:30, a start of 10:15 becomes 10:15:59 and is accepted; a
            ' start of 10:14 becomes 10:14:59 and is refused.
            staTime = CDate(CStr(dtpStart.Value.Year) & "/" & CStr(dtpStart.Value.Month) & "/" & CStr(dtpStart.Value.Day) & " " & _
                                     dtpStart.Value.Hour.ToString & ":" & dtpStart.Value.Minute.ToString & ":59")
            If DateTime.Compare(staTime, rtcNowTime) < 0 Then
                MessageBox.Show("測定開始年月日時間エラー" & vbCr & "測定開始年月日時間は「現在時刻以降の時間」に設定してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

                timNowTime.Enabled = True
                btnOk.Enabled = True
                Me.Enabled = True

                Exit Sub
            End If

        End If


        If rdbEndDateTime.Checked = True Then

            ' With quick start, the end time is checked against the device clock using the same
            ' :59 rule.
            If rdbQuickStart.Checked = True Then

                Dim stopTime As DateTime

                stopTime = CDate(CStr(dtpEnd.Value.Year) & "/" & CStr(dtpEnd.Value.Month) & "/" & CStr(dtpEnd.Value.Day) & " " & _
                             dtpEnd.Value.Hour.ToString & ":" & dtpEnd.Value.Minute.ToString & ":59")
                If DateTime.Compare(stopTime, rtcNowTime) < 0 Then
                    MessageBox.Show("測定終了年月日時間エラー" & vbCr & "測定終了年月日時間は「現在時刻以降の時間」に設定してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

                    timNowTime.Enabled = True
                    btnOk.Enabled = True
                    Me.Enabled = True

                    Exit Sub
                End If

            ElseIf rdbTime1Start.Checked = True Then

                Dim stopTime As DateTime

                ' With a timed start, both times use :00, so an end equal to the start passes and
                ' only an earlier end is refused.
                staTime = CDate(CStr(dtpStart.Value.Year) & "/" & CStr(dtpStart.Value.Month) & "/" & CStr(dtpStart.Value.Day) & " " & _
                                         dtpStart.Value.Hour.ToString & ":" & dtpStart.Value.Minute.ToString & ":00")

                stopTime = CDate(CStr(dtpEnd.Value.Year) & "/" & CStr(dtpEnd.Value.Month) & "/" & CStr(dtpEnd.Value.Day) & " " & _
                             dtpEnd.Value.Hour.ToString & ":" & dtpEnd.Value.Minute.ToString & ":00")
                If DateTime.Compare(stopTime, staTime) < 0 Then
                    MessageBox.Show("測定終了年月日時間エラー" & vbCr & "測定終了年月日時間は「現在時刻以降の時間」に設定してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

                    timNowTime.Enabled = True
                    btnOk.Enabled = True
                    Me.Enabled = True

                    Exit Sub
                End If
            End If

        End If


        ' A quick start writes a reservation only on firmware above 11. For "10" and "11", no
        ' start date or time is sent.
        If rdbQuickStart.Checked = True Then

            If CInt(frmMain.FM_SD.R_FIRM_VER) > 11 Then

                staTime = rtcNowTime

                ' The start is placed 90 seconds after the device time. For example, 10:15:40
                ' becomes 10:17:10, which is sent as 10:17 with seconds "00".
                staTime = staTime.AddSeconds(90)

                moji = moji & "開始日時＝" & staTime.ToString("yyyy/MM/dd  HH:mm") & vbCr & vbLf

                ' The year is sent as its last two digits, so 2024 becomes "24".
                year = CStr(staTime.Year).Substring(2, 2)

                ' Each field is zero-padded to two characters; a month of 7 becomes "07".
                If Len(CStr(staTime.Month)) = 1 Then
                    month = "0" & staTime.Month
                Else
                    month = staTime.Month
                End If

                If Len(CStr(staTime.Day)) = 1 Then
                    day = "0" & staTime.Day
                Else
                    day = staTime.Day
                End If

                If Len(CStr(staTime.Hour)) = 1 Then
                    hour = "0" & staTime.Hour
                Else
                    hour = staTime.Hour
                End If

                If Len(CStr(staTime.Minute)) = 1 Then
                    Minute = "0" & staTime.Minute
                Else
                    Minute = staTime.Minute
                End If

                For i = 1 To 3
                    result = frmMain.FM_SD.fncReserveYmdW(year, month, day)

                    If result = "OK" Then
                        Exit For
                    End If

                    If TRY_CT = 3 Then
                        subBtnOkErr()

                        Exit Sub
                    End If
                    TRY_CT = TRY_CT + 1

                Next

                For i = 1 To 3

                    ' The reserved time always has seconds "00", so the start falls on a whole
                    ' minute.
                    result = frmMain.FM_SD.fncReserveTimeW(hour, Minute, "00")

                    If result = "OK" Then
                        Exit For

                    End If

                    If TRY_CT = 3 Then
                        subBtnOkErr()

                        Exit Sub
                    End If
                    TRY_CT = TRY_CT + 1

                Next
            End If

        ElseIf rdbTime1Start.Checked = True Then

            If CInt(frmMain.FM_SD.R_FIRM_VER) > 11 Then

                staTime = CDate(CStr(dtpStart.Value.Year) & "/" & CStr(dtpStart.Value.Month) & "/" & CStr(dtpStart.Value.Day) & " " & _
                                         dtpStart.Value.Hour.ToString & ":" & dtpStart.Value.Minute.ToString & ":00")

                ' span is the gap between the device clock and the chosen start, at :00.
                span = staTime - rtcNowTime


                If span.TotalSeconds < 90 Then

                    ' A start less than 90 seconds away becomes device time plus 90 seconds. For
                    ' example, a device time of 10:15:30 and a start of 10:16:00 give a span of 30
                    ' seconds, so 60 seconds are added and the start becomes 10:17:00.
                    staTime = staTime.AddSeconds(90 - span.TotalSeconds)
                Else

                End If

                moji = moji & "開始日時＝" & staTime.ToString("yyyy/MM/dd  HH:mm") & vbCr & vbLf

                year = CStr(staTime.Year).Substring(2, 2)

                If Len(CStr(staTime.Month)) = 1 Then
                    month = "0" & staTime.Month
                Else
                    month = staTime.Month
                End If

                If Len(CStr(staTime.Day)) = 1 Then
                    day = "0" & staTime.Day
                Else
                    day = staTime.Day
                End If

                If Len(CStr(staTime.Hour)) = 1 Then
                    hour = "0" & staTime.Hour
                Else
                    hour = staTime.Hour
                End If

                If Len(CStr(staTime.Minute)) = 1 Then
                    Minute = "0" & staTime.Minute
                Else
                    Minute = staTime.Minute
                End If

                For i = 1 To 3
                    result = frmMain.FM_SD.fncReserveYmdW(year, month, day)

                    If result = "OK" Then
                        Exit For
                    End If

                    If TRY_CT = 3 Then
                        subBtnOkErr()

                        Exit Sub
                    End If
                    TRY_CT = TRY_CT + 1

                Next

                For i = 1 To 3

                    result = frmMain.FM_SD.fncReserveTimeW(hour, Minute, "00")


                    If result = "OK" Then
                        Exit For

                    End If

                    If TRY_CT = 3 Then
                        subBtnOkErr()

                        Exit Sub
                    End If
                    TRY_CT = TRY_CT + 1

                Next
            End If
        End If

        ' The stop-mode code sent depends on the end option: "0" for maximum data, "2" for a data
        ' count, and "1" for a date and time.
        If rdbEndMaxData.Checked = True Then

            For i = 1 To 3

                result = frmMain.FM_SD.fncStopModeW("0")

                If result = "OK" Then
                    Exit For

                End If

                If TRY_CT = 3 Then
                    subBtnOkErr()

                    Exit Sub
                End If
                TRY_CT = TRY_CT + 1

            Next

            moji = moji & "測定終了条件=データ最大時 " & vbCr & vbLf

        ElseIf rdbEndData.Checked = True Then

            For i = 1 To 3

                result = frmMain.FM_SD.fncStopModeW("2")

                If result = "OK" Then
                    Exit For

                End If

                If TRY_CT = 3 Then
                    subBtnOkErr()

                    Exit Sub
                End If
                TRY_CT = TRY_CT + 1

            Next

            For i = 1 To 3

                ' The count is sent as the raw text from the box, after the range check above.
                result = frmMain.FM_SD.fncStopDataW(txtEndData.Text)

                If result = "OK" Then
                    Exit For

                End If

                If TRY_CT = 3 Then
                    subBtnOkErr()

                    Exit Sub
                End If
                TRY_CT = TRY_CT + 1

            Next

            moji = moji & "測定終了条件=指定データ数 " & txtEndData.Text & vbCr & vbLf

        ElseIf rdbEndDateTime.Checked = True Then

            Dim endTime As DateTime

            endTime = CDate(CStr(dtpEnd.Value.Year) & "/" & CStr(dtpEnd.Value.Month) & "/" & CStr(dtpEnd.Value.Day) & " " & _
                                 dtpEnd.Value.Hour.ToString & ":" & dtpEnd.Value.Minute.ToString & ":00")

            ' staTime is the start worked out above. An end less than 90 seconds after it is set
            ' equal to the start; for example, a start of 10:17 and an end of 10:18 give 60
            ' seconds, so the end becomes 10:17.
            span = endTime - staTime

            If span.TotalSeconds < 90 Then

                endTime = staTime
            Else

            End If

            moji = moji & "測定終了条件=指定日時 " & endTime.ToString("yyyy/MM/dd  HH:mm") & vbCr & vbLf

            For i = 1 To 3

                result = frmMain.FM_SD.fncStopModeW("1")

                If result = "OK" Then
                    Exit For

                End If

                If TRY_CT = 3 Then
                    subBtnOkErr()

                    Exit Sub
                End If
                TRY_CT = TRY_CT + 1

            Next

            For i = 1 To 3

                ' The end date and time are passed as integers, unlike the zero-padded strings
                ' used for the start reservation.
                result = frmMain.FM_SD.fncStopYMDW(endTime.Year, endTime.Month, endTime.Day)

                If result = "OK" Then
                    Exit For

                End If

                If TRY_CT = 3 Then
                    subBtnOkErr()

                    Exit Sub
                End If
                TRY_CT = TRY_CT + 1

            Next

            For i = 1 To 3

                result = frmMain.FM_SD.fncStopHMW(endTime.Hour, endTime.Minute)

                If result = "OK" Then
                    Exit For

                End If

                If TRY_CT = 3 Then
                    subBtnOkErr()

                    Exit Sub
                End If
                TRY_CT = TRY_CT + 1

            Next
        End If

        ' Location 1 is the trimmed text on firmware above 11 and the combo letter on "10" or
        ' "11". Other versions send neither.
        If CInt(frmMain.FM_SD.R_FIRM_VER) > 11 Then
            For i = 1 To 3

                result = frmMain.FM_SD.fncTiten1_20W(txtTiten1_20.Text.Trim)

                If result = "OK" Then
                    Exit For

                End If

                If TRY_CT = 3 Then
                    subBtnOkErr()

                    Exit Sub
                End If
                TRY_CT = TRY_CT + 1

            Next

            moji = moji & "地点１=" & txtTiten1_20.Text.Trim & vbCr & vbLf

        ElseIf (frmMain.FM_SD.R_FIRM_VER = "10" Or frmMain.FM_SD.R_FIRM_VER = "11") Then
            For i = 1 To 3

                result = frmMain.FM_SD.fncTiten1W(cmbTiten1.Text)

                If result = "OK" Then
                    Exit For

                End If

                If TRY_CT = 3 Then
                    subBtnOkErr()

                    Exit Sub
                End If
                TRY_CT = TRY_CT + 1

            Next
        End If

        For i = 1 To 3

            ' Location 2 is sent as the combo index, which matches the item order set in New.
            result = frmMain.FM_SD.fncTiten2W(cmbTiten2.SelectedIndex)

            If result = "OK" Then
                Exit For

            End If

            If TRY_CT = 3 Then
                subBtnOkErr()

                Exit Sub
            End If
            TRY_CT = TRY_CT + 1

        Next

        moji = moji & "地点2=" & cmbTiten2.Text & vbCr & vbLf

        ' This maps the combo index to seconds. For example, index 7 ("1時間") gives "3600" and
        ' index 13 ("12時間") gives "43200".
        If cmbInterval.SelectedIndex = 0 Then
            interval = "60"

        ElseIf cmbInterval.SelectedIndex = 1 Then
            interval = "120"

        ElseIf cmbInterval.SelectedIndex = 2 Then
            interval = "180"

        ElseIf cmbInterval.SelectedIndex = 3 Then
            interval = "300"

        ElseIf cmbInterval.SelectedIndex = 4 Then
            interval = "600"

        ElseIf cmbInterval.SelectedIndex = 5 Then
            interval = "1200"

        ElseIf cmbInterval.SelectedIndex = 6 Then
            interval = "1800"

        ElseIf cmbInterval.SelectedIndex = 7 Then
            interval = "3600"

        ElseIf cmbInterval.SelectedIndex = 8 Then
            interval = "7200"

        ElseIf cmbInterval.SelectedIndex = 9 Then
            interval = "10800"

        ElseIf cmbInterval.SelectedIndex = 10 Then
            interval = "18000"

        ElseIf cmbInterval.SelectedIndex = 11 Then
            interval = "21600"

        ElseIf cmbInterval.SelectedIndex = 12 Then
            interval = "36000"

        ElseIf cmbInterval.SelectedIndex = 13 Then
            interval = "43200"
        End If

        For i = 1 To 3

            result = frmMain.FM_SD.fncIntervalW(interval)

            If result = "OK" Then
                Exit For

            End If

            If TRY_CT = 3 Then
                subBtnOkErr()

                Exit Sub
            End If
            TRY_CT = TRY_CT + 1

        Next

        moji = moji & "測定間隔=" & cmbInterval.Text & vbCr & vbLf


        For i = 1 To 3

            ' The start command is sent last, after every setting has been accepted.
            result = frmMain.FM_SD.fncMesStartW()

            If result = "OK" Then
                Exit For

            End If

            If TRY_CT = 3 Then
                subBtnOkErr()

                Exit Sub
            End If
            TRY_CT = TRY_CT + 1

        Next

        ' After a successful start, the main form is shown as disconnected, with CONNECT_FLAG
        ' cleared and its timers and SW_MAIN restarted.
        frmMain.timSaveTimeState.Enabled = False
        frmMain.lblState.Text = "未接続"
        frmMain.mnuConnect.Text = "接続"


        frmMain.FM_MS_SC_SHOW_FLAG = False

        frmMain.TIM_CONNECT_FLAG = True
        frmMain.TIM_DATA_READ_FLAG = True
        frmMain.CONNECT_FLAG = False
        frmMain.tim5minutes.Enabled = True
        frmMain.SW_MAIN.Start()

        ' Re-enabling the button and form here keeps them usable the next time this hidden form is
        ' shown.
        btnOk.Enabled = True
        Me.Enabled = True
        frmMain.mnuSetting.Enabled = True

        ' The serial port's baud rate is set to 1200, and BEFORE_SERIAL_NO is cleared, before the
        ' summary appears.
        frmMain.FM_SD.srlSenser.BaudRate = 1200

        frmMain.BEFORE_SERIAL_NO = ""


        Me.Hide()
        moji = moji & "-------------------" & vbCr & vbLf & vbCr & vbLf

        ' The summary lists the start, end condition, locations and interval that were programmed.
        MessageBox.Show(moji & "上記条件で測定開始しました。" & vbCr & "「測定停止」「データ回収」したい場合は、" & vbCr & _
                        "「再度センサをクレイドルに挿し直して」" & vbCr & "測定停止を押してください。", "測定開始", MessageBoxButtons.OK, MessageBoxIcon.None)

    End Sub

    Private Sub txtEndData_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEndData.Disposed

    End Sub

    ''' <summary>
    ''' Focusing or editing the count box selects the data-count end option, so the typed count is
    ''' the one validated and sent.
    ''' </summary>
    Private Sub txtEndData_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEndData.GotFocus
        rdbEndData.Checked = True

    End Sub

    Private Sub txtEndData_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEndData.TextChanged
        rdbEndData.Checked = True

    End Sub


    ''' <summary>
    ''' Focusing or changing the end picker selects the date-and-time end option in the same way.
    ''' </summary>
    Private Sub dtpEnd_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpEnd.GotFocus

        rdbEndDateTime.Checked = True

    End Sub

    Private Sub dtpEnd_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpEnd.ValueChanged

        rdbEndDateTime.Checked = True

    End Sub


    Private Sub cmbTime1Hour_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub frmMesureStart_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub dtpStart_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dtpStart.ValueChanged

    End Sub

End Class
