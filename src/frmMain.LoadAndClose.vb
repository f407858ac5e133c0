' Handles the main form's startup and shutdown, loads port settings from setting.ini, and handles
' sensor clock checks and data-read failures. Load calls IniStart first, which fills the FM_SC
' controls and the FM_SD connection fields. Load then sets every timer's interval and fills the
' reference-pressure menu from a CSV file under the common application data folder. The close
' handler and subDataReadErrProc share the connection flags, retry counters and timers with the
' rest of the partial class, so they must leave those in a consistent state when they stop or
' resume reading.
Imports System.Threading
Imports System.Text
Imports System.IO
Imports Microsoft.VisualBasic.DateAndTime
Imports Microsoft.VisualBasic.FileIO


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks before exiting, with "No" as the default button, so pressing Enter keeps the program
    ''' running. Answering Yes stops reading and releases the helper forms. Answering No cancels the
    ''' close and resumes reading.
    ''' </summary>
    Private Sub frmMain_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If MessageBox.Show("RALVONIA-PG-" & SOFT_VER & "を終了しますか？", "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
            STATE_TEXT = "終了処理中"
            timSaveTimeState.Enabled = False
            CONNECT_FLAG = False
            mnuConnect.Text = "接続"
            timDataRead.Enabled = False
            Me.Enabled = True
            mnuMesureStart.Enabled = False
            mnuDataSave.Enabled = False
            mnuSetting.Enabled = False
            ' Timers and menus are shut off before the five FM_ objects are disposed, so no tick
            ' or menu click can reach a disposed form afterwards.
            FM_MS.Dispose()
            FM_SC.Dispose()
            FM_PC.Dispose()
            FM_SDIG.Dispose()
            FM_SD.Dispose()
        Else
            ' Restores the receiving state and clears both retry counters, so retries start again
            ' from zero. The data-read and 5-minute timers are re-armed.
            STATE_TEXT = "データ受信中"
            timEnd.Enabled = False
            FM_MS_SC_SHOW_FLAG = False
            TIM_CONNECT_FLAG = True
            timDataRead.Enabled = True
            TIM_DATA_READ_FLAG = True
            CONNECT_RETRY_CT = 0
            DATAREAD_RETRY_CT = 0
            tim5minutes.Enabled = True
            ' Setting Cancel keeps the form open. Without it the form would close even though the
            ' user answered No.
            e.Cancel = True
            Exit Sub
        End If
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ChrW(12288) is the full-width ideographic space that separates the two parts of the
        ' title.
        Me.Text = "メイン画面" & ChrW(12288) & "RALVONIA-PG-" & SOFT_VER
        mnuDeltaAir.Visible = False
        lblState.Text = "未接続"
        ' Runs before the menus and timers below are set up, so the settings form and FM_SD
        ' already hold the port configuration when the rest of Load runs.
        IniStart()
        R_RTC_SET_DATE_FLAG = False
        TIM_5MIN_FLAG = False
        TIM_DATA_READ_END_FLAG = True
        lblState.ForeColor = Color.Black
        ' Seven timers share a 300 ms interval and all start disabled. Later code enables each one
        ' when it is needed.
        timMesureStart.Interval = 300
        timDataSave.Interval = 300
        timBeforeData.Interval = 300
        timAdjustRtc.Interval = 300
        timComSetting.Interval = 300
        timConnect.Interval = 300
        timEnd.Interval = 300
        timMesureStart.Enabled = False
        timDataSave.Enabled = False
        timBeforeData.Enabled = False
        timAdjustRtc.Enabled = False
        timComSetting.Enabled = False
        timConnect.Enabled = False
        timEnd.Enabled = False
        timDataRead.Interval = 500
        timDataRead.Enabled = False
        tim5minutes.Interval = 1000
        tim5minutes.Enabled = False
        ' Only the interval is set here. This timer is disabled later, in the close handler and
        ' after repeated read failures.
        timSaveTimeState.Interval = 500
        TIM_CONNECT_FLAG = True
        TIM_DATA_READ_FLAG = True
        timNowPcTime.Interval = 1000
        ' The PC clock timer is the one timer Load switches on.
        timNowPcTime.Enabled = True
        timCaution.Interval = 1000
        timCaution.Enabled = False
        lblCaution1.Visible = False
        lblCaution2.Visible = False
        lblCaution3.Visible = False
        mnuRtcTime.Enabled = False
        mnuPcTime.Enabled = False
        mnuMesureStart.Enabled = False
        Me.FormBorderStyle = FormBorderStyle.FixedSingle '画面の最大化無効
        Me.MaximizeBox = False '画面の最大化無効
        FM_MS_SC_SHOW_FLAG = False
        CLICK_FLAG = False

        ' Without the reference-pressure CSV, every delta-air menu item shows "-" in place of its
        ' value.
        If File.Exists(Application.CommonAppDataPath & "\基準大気圧.csv") = False Then
            mnuDeltaAirSerial.Text = "製番:-"
            mnuDeltaAirType.Text = "型番:-"
            mnuWaterLevel.Text = "水圧スケール:-"
            mnuDeltaAirTiten1.Text = "地点1:-"
            mnuDeltaAirTiten2.Text = "地点2:-"
            mnuDeltaAirInterval.Text = "測定間隔:-"
            mnuDeltaAirStart.Text = "測定開始:-"
            mnuDeltaAirStop.Text = "測定停止:-"
            mnuDeltaAirMesCt.Text = "測定データ数:-"
            mnuDeltaAirStopKind.Text = "停止の種類:-"
        Else

            ' 配列を作成する
            Dim MyAray As ArrayList = New ArrayList
            Dim S_FILE_NAME As String
            ' The file is decoded with code page 932 (Shift_JIS). Quoted fields are honoured and
            ' whitespace is trimmed from each field.
            S_FILE_NAME = Application.CommonAppDataPath & "\基準大気圧.csv"
            '読み込むCSVファイルがある場所のパス
            Dim MyReader As New TextFieldParser _
            (S_FILE_NAME, System.Text.Encoding.GetEncoding(932))
            '区切り方法を指定
            MyReader.TextFieldType = FieldType.Delimited
            '区切り文字を指定（ここでは","を指定）
            MyReader.Delimiters = New String() {","}
            ' フィールドが引用符で囲まれているかを表す値を指定
            MyReader.HasFieldsEnclosedInQuotes = True
            ' フィールドの前後からスペースを削除するかを指定
            MyReader.TrimWhiteSpace = True


            Dim currentRow As String()
            Dim i As Integer
            ' Reads exactly 13 rows, indexed 0 to 12, and stores each as a string array. Rows 0,
            ' 4, 6 and 7 are read but not displayed.
            For i = 0 To 12
                '行を読み込む
                currentRow = MyReader.ReadFields()
                ' 配列に格納
                MyAray.Add(currentRow)
            Next
            'クローズ
            MyReader.Close()


            ' Each displayed value comes from column 1 of its row; column 0 is not used.
            mnuDeltaAirSerial.Text = "製番:" & MyAray(1)(1)
            ' Row 8 holds the scale with "mH2O" removed before the comparison. For example,
            ' "00mH2O" becomes "00" and is labelled for atmospheric use, while "10mH2O" becomes
            ' "10" and gives "RALVONIA-10M" labelled for water pressure.
            If Replace(MyAray(8)(1), "mH2O", "") = "00" Then
                mnuDeltaAirType.Text = "型番:" & "RALVONIA-" & Replace(MyAray(8)(1), "mH2O", "") & "M（大気圧用）"
            Else
                mnuDeltaAirType.Text = "型番:" & "RALVONIA-" & Replace(MyAray(8)(1), "mH2O", "") & "M（水圧用）"
            End If


            mnuDeltaAirTiten1.Text = "地点1:" & MyAray(2)(1)
            mnuDeltaAirTiten2.Text = "地点2:" & MyAray(3)(1)
            mnuDeltaAirInterval.Text = "測定間隔:" & MyAray(5)(1)
            mnuDeltaAirStart.Text = "測定開始:" & MyAray(9)(1)
            mnuDeltaAirStop.Text = "測定停止:" & MyAray(10)(1)
            mnuDeltaAirMesCt.Text = "測定データ数:" & MyAray(11)(1)
            mnuDeltaAirStopKind.Text = "停止の種類:" & MyAray(12)(1)
            mnuWaterLevel.Text = "水圧スケール:" & MyAray(8)(1)
        End If

        ' The program always starts disconnected. Only Setting stays enabled, so a port can be
        ' chosen before connecting.
        CONNECT_FLAG = False
        mnuConnect.Text = "接続"
        mnuBeforeData.Enabled = False
        mnuAdjustRtc.Enabled = False
        mnuDataSave.Enabled = False
        mnuSetting.Enabled = True
    End Sub

    ''' <summary>
    ''' Estimates how far the sensor clock may have drifted since it was last set.
    ''' FM_SD.fncReadBeforeChk and FM_SD.fncRtcSetDate must both return "OK"; otherwise nothing
    ''' happens.
    ''' </summary>
    Private Sub subRtcSetCheck()
        Dim STR_RTN As String
        Dim DATE_MM As Integer
        Dim DATE_YY As Integer
        Dim DATE_DD As Integer
        Dim DATE_TOTAL As Integer
        Dim RTC_SET_DATE As Date

        STR_RTN = FM_SD.fncReadBeforeChk()
        If STR_RTN = "OK" Then
            STR_RTN = FM_SD.fncRtcSetDate()
            If STR_RTN = "OK" Then
                ' The stored date string gets midnight appended before CDate parses it, so only
                ' the date part is compared.
                RTC_SET_DATE = CDate(FM_SD.R_RTC_SET_DATE & " 00:00:00")
                If RTC_SET_DATE.Year < Now.Year Then
                    DATE_YY = Now.Year - RTC_SET_DATE.Year
                    DATE_YY = DATE_YY * 12
                End If
                ' The month difference is added whenever the months differ, so a clock set in
                ' December of the year before adds 12 - 11 = 1. Days are added only when the stored
                ' month is earlier than the current month; the same month adds nothing for them.
                If RTC_SET_DATE.Month <> Now.Month Then
                    DATE_MM = Now.Month - RTC_SET_DATE.Month
                    DATE_MM = DATE_MM
                End If
                If RTC_SET_DATE.Month < Now.Month Then
                    ' The day difference is divided by 30 and stored in an Integer, so it is
                    ' rounded. For example, month 3 day 1 against month 5 day 20 in the same year
                    ' gives 2 months plus 19/30 ≈ 0.63, which rounds to 1, for a total of 3.
                    DATE_DD = Now.Day - RTC_SET_DATE.Day
                    DATE_DD = DATE_DD / 30
                End If
                DATE_TOTAL = DATE_YY + DATE_MM + DATE_DD
                ' The flag is set as soon as the set date has been read, whether or not a warning
                ' follows.
                R_RTC_SET_DATE_FLAG = True
                If DATE_TOTAL >= 1 Then
                    MessageBox.Show("前回センサの時計設定日：" & RTC_SET_DATE.ToString("yy/MM/dd") & Chr(13) & "センサの時間が" & DATE_TOTAL & "分以上ずれている可能性があります。" & Chr(13) & "「PCの時間が正確であること」を確認して、" & Chr(13) & "「設定」→「センサの時間をPCの時間に合わせる」を行って下さい。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Makes sure the common data folder exists, then either creates setting.ini with defaults or
    ''' reads the saved values into FM_SC and FM_SD.
    ''' </summary>
    Public Sub IniStart()
        Dim ret As Integer
        Dim iniValue As String


        If System.IO.Directory.Exists(Application.CommonAppDataPath) = False Then
            Dim di As IO.DirectoryInfo
            di = System.IO.Directory.CreateDirectory(Application.CommonAppDataPath)
        End If

        ' When setting.ini is missing, each default is written to the file and also copied into
        ' the matching control or field. This keeps the file and the in-memory state the same on
        ' first run.
        If File.Exists(Application.CommonAppDataPath & "\setting.ini") = False Then     '設定値格納用iniファイルが存在しない
            IniWrite("Setting", "HowPortSearch", "0") '"0":自動探索　"1":マニュアル探索
            IniWrite("Setting", "DeviceName", "USB Serial Port") 'シリアルポートのデバイス名セット
            FM_SC.rdbComSelAuto.Checked = True
            IniWrite("Setting", "ComPort", "COM1") 'COMポートの初期値セット
            FM_SC.cmbComNo.Text = "COM1"
            IniWrite("Setting", "DeltaAirRun", "0")
            DELTA_AIR_RUN_FLAG = False
            mnuDeltaAir.Checked = False
            IniWrite("Setting", "Baurate", "1200") 'COMポートのボーレートの初期値セット
            FM_SD.BAURATE = 1200

            IniWrite("Setting", "BaurateCheck", "0")
            BAUDRATE_CHECK = False

            IniWrite("Setting", "IniDirectory", "C:\") 'ファイルオープン時init値
            FM_SD.INI_DIRECTORY = "C:\"
            FM_SD.HOW_CONNECT = False
            FM_SD.DEVICE_NAME = "USB Serial Port"
            FM_SD.COM_PORT = "COM1"
            DELTA_AIR_RUN_FLAG = False
            mnuDeltaAir.Checked = False

        Else
            ret = IniRead("Setting", "HowPortSearch", iniValue)
            ' A HowPortSearch value other than "0" or "1" leaves both the radio buttons and
            ' HOW_CONNECT as they were.
            If iniValue = "0" Then
                FM_SC.rdbComSelAuto.Checked = True
                FM_SD.HOW_CONNECT = False
            ElseIf (iniValue = "1") Then
                FM_SC.rdbComSelManu.Checked = True
                FM_SD.HOW_CONNECT = True
            End If
            ret = IniRead("Setting", "DeviceName", iniValue) 'シリアルポートのデバイス名セット
            FM_SC.txtDeviceName.Text = Trim(iniValue)
            FM_SD.DEVICE_NAME = Trim(iniValue)
            ret = IniRead("Setting", "ComPort", iniValue) 'COMポートの設定値を読む
            FM_SC.cmbComNo.Text = Trim(iniValue)
            FM_SD.COM_PORT = Trim(iniValue)
            ret = IniRead("Setting", "IniDirectory", iniValue) 'ファイルオープン時init値
            ' An empty IniDirectory falls back to "C:\", which is the same value the default file
            ' would hold.
            If iniValue = "" Then
                iniValue = "C:\"
            End If
            FM_SD.INI_DIRECTORY = Trim(iniValue)

            ' This branch reads HowPortSearch, DeviceName, ComPort, IniDirectory and DeltaAirRun.
            ' Baurate and BaurateCheck are written only when the file is first created.
            ret = IniRead("Setting", "DeltaAirRun", iniValue) 'ファイル測定時1
            If iniValue = "0" Then
            ElseIf iniValue = "1" Then
            End If
            ' DeltaAirRun is read, but the flag is set False whatever its value.
            DELTA_AIR_RUN_FLAG = False
            ret = IniRead("Setting", "HowPortSearch", iniValue)
        End If
    End Sub
    ''' <summary>
    ''' Called after a failed data read. Each failure increases the retry counter. Below three
    ''' failures the read timer is simply restarted; the third failure puts the whole screen back to
    ''' the disconnected state.
    ''' </summary>
    Private Sub subDataReadErrProc()
        TIM_DATA_READ_END_FLAG = True
        DATAREAD_RETRY_CT += 1
        ' For example, the counter going 0→1 or 1→2 leads to another read, while 2→3 disconnects
        ' and sets the counter back to 0 for the next connection.
        If DATAREAD_RETRY_CT >= 3 Then
            mnuMesureStart.Enabled = False
            mnuAdjustRtc.Enabled = False
            mnuBeforeData.Enabled = False
            mnuDataSave.Enabled = False
            mnuSetting.Enabled = True
            lblState.Text = "未接続"
            lblState.ForeColor = Color.Black
            timSaveTimeState.Enabled = False
            lblNowPress.Text = "-"
            lblNowTemp.Text = "-"
            lblTime.Text = "-"
            lblSerial.Text = "-"
            lblTiten1.Text = "-"
            lblTiten2.Text = "-"
            lblMemory.Text = "-"
            lblBattery.Text = "-"
            lblInterval.Text = "-"
            lblStart.Text = "-"
            lblStop.Text = "-"
            lblWaterLevel.Text = "-"
            lblSenserState.Text = "-"
            lblType.Text = "-"
            lblVer.Text = "-"
            lblEndType.Text = "-"
            tim5minutes.Enabled = False
            timDataRead.Enabled = False
            CONNECT_FLAG = False
            mnuConnect.Text = "接続"
            DATAREAD_RETRY_CT = 0
            timCaution.Enabled = False
            lblCaution1.Visible = False
            lblCaution2.Visible = False
            lblCaution3.Visible = False
            Exit Sub
        Else
            ' Re-enabling the timer retries the read on its next 500 ms tick.
            timDataRead.Enabled = True
        End If
    End Sub

End Class
