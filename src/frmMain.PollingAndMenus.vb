' Polls a sensor in its cradle on a timer and shows its state, settings and readings in the main
' window's labels and menu items. Each poll asks FM_SD for one value at a time and checks for
' "OK", then reads the result from FM_SD's R_* fields. The poll keeps shared flags: CLICK_FLAG,
' which WndProc sets during a caption click, and TIM_DATA_READ_FLAG, which the menu handlers
' clear. While either blocks it, the poll skips every sensor call. Each menu handler stops polling
' and the five-minute count, then enables its own timer to do the work. tim5minutes sets
' TIM_5MIN_FLAG after 300000 ms of connection, and the next poll then puts the sensor to sleep and
' disconnects.
Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Public SOFT_VER As String = "11"

    ''' <summary>
    ''' The forms are created with the main form. FM_SD owns the serial port srlSenser and every
    ''' fnc* sensor call used by the poll, and each call leaves its result in an R_* field of FM_SD.
    ''' </summary>
    Public FM_SD As New frmSettingDetail      'フォームインスタンスの作成
    Public FM_PC As New frmProductCheck
    Public FM_MS As New frmMesureStart
    Public FM_SC As New frmSettingCustomer
    Public FM_SDIG As New frmSaveDialog

    ''' <summary>
    ''' SW_MAIN measures connected time for the five-minute limit. MesureStartErr starts it, and
    ''' every menu action stops it. Stopwatch.Start resumes without resetting, so the limit counts
    ''' the total of all running spans.
    ''' </summary>
    Public SW_MAIN As New Stopwatch


    '表示データ用定数

    '変数定義


    Private Sub timDataRead_Tick(sender As Object, e As EventArgs) Handles timDataRead.Tick  'クレイドルに挿されている時（常時チェック）
        ' One tick is one full poll. The timer is switched off for the whole poll, so a slow
        ' serial exchange cannot overlap the next tick. Values are read in a fixed order, each
        ' guarded by CLICK_FLAG = False and TIM_DATA_READ_FLAG = True. Any read that does not
        ' return "OK" calls subDataReadErrProc and leaves the tick without turning the timer back
        ' on. Only after every read succeeds are the DISP_* values copied into the labels and the
        ' timer re-enabled.
        Dim ret_text As String
        Dim R_DateTime, R_StopDateTime, R_NowDateTime As DateTime
        Dim R_RESERVED As Boolean

        'この上を通ってから
        TIM_DATA_READ_END_FLAG = False  'データ取得中
        ' Re-enabled only at the end of a successful pass, and only while TIM_DATA_READ_FLAG is
        ' still True.
        timDataRead.Enabled = False '一旦取得止める

        mnuSetting.Enabled = True

        'Rtc時間がおかしくなっている場合
        If CLICK_FLAG = False And TIM_DATA_READ_FLAG = True And R_RTC_SET_DATE_FLAG = False Then
            'センサ時間がおかしはフラグ、センサエラー出力
            Call subRtcSetCheck()
        End If
        '5分以上この処理からぬけない場合、バッテリー消費を抑える処理へ
        If CLICK_FLAG = False And TIM_DATA_READ_FLAG = True And TIM_5MIN_FLAG = True Then
            ' Five-minute cutoff, reached once tim5minutes has set TIM_5MIN_FLAG. It clears every
            ' label and marks the link as not connected, then sends the sleep command at 1200
            ' baud. After warning the user it stops the caution blinking. It returns with
            ' timDataRead off, so polling stays stopped until the user connects again. The reply
            ' of fncSoftSleep is not checked.
            tim5minutes.Enabled = False
            TIM_5MIN_FLAG = False
            TIM_DATA_READ_END_FLAG = True  'データ取得止める

            '各種ラベル削除
            lblWaterLevel.Text = "-"
            lblNowPress.Text = "-"
            lblNowTemp.Text = "-"
            lblTime.Text = "-"
            lblSenserState.Text = "-"
            lblSerial.Text = "-"
            lblTiten1.Text = "-"
            lblTiten2.Text = "-"
            lblMemory.Text = "-"
            lblBattery.Text = "-"
            lblInterval.Text = "-"
            lblStart.Text = "-"
            lblStop.Text = "-"
            lblType.Text = "-"
            lblState.Text = "未接続"
            lblVer.Text = "-"
            lblEndType.Text = "-"

            timSaveTimeState.Enabled = False

            CONNECT_FLAG = False
            mnuConnect.Text = "接続"

            timDataRead.Enabled = False            '一旦データリード止める

            Me.Enabled = True

            mnuMesureStart.Enabled = False
            mnuDataSave.Enabled = False
            mnuSetting.Enabled = True

            'センサとの通信を切断し、スリープモードにする
            FM_SD.srlSenser.BaudRate = 1200     '全部設定したらクレイドル待機に書き戻し
            ret_text = FM_SD.fncSoftSleep       '電池消費を抑える為一旦電源を切る→再起動で接続

            If timDataRead.Enabled = True Then
                timDataRead.Enabled = False
            End If
            MessageBox.Show("接続時間5分を超えました。バッテリー節電の為、センサとの通信を切断します。再度、通信をしたい時は「センサをクレイドルに」挿し直して、再度接続を押して下さい。", "警告", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            timCaution.Enabled = False
            lblCaution1.Visible = False
            lblCaution2.Visible = False
            lblCaution3.Visible = False

            Exit Sub

        End If

        'センサーの状態確認
        If CLICK_FLAG = False And TIM_DATA_READ_FLAG = True Then    'クリック時以外動く
            lblState.ForeColor = Color.Black
            DISP_SENSOR_STATE = "データ受信中"
        End If
        '状態確認
        If CLICK_FLAG = False And TIM_DATA_READ_FLAG = True Then
            ' The serial number is read first, so if this exchange fails, nothing else is read on
            ' this tick.
            ret_text = FM_SD.fncSerR()
            If ret_text = "OK" Then
                DISP_SERIAL_NO = FM_SD.R_SERIAL_NO     'シリアル番号
            Else
                Call subDataReadErrProc()
                Exit Sub
            End If
        End If
        ' This line sits outside the guard, so the menu is also enabled on ticks where the reads
        ' are skipped because of CLICK_FLAG or TIM_DATA_READ_FLAG.
        mnuMesureStart.Enabled = True
        '状態　データを取得し、それによって現状示す
        If CLICK_FLAG = False And TIM_DATA_READ_FLAG = True Then
            ret_text = FM_SD.fncStateAndReservTimeR()
            If ret_text = "OK" Then
                ' State codes: "00" stopped, "01" and "03" measuring, "02" reserved. Recovery,
                ' clock adjustment and the earlier-data menu are enabled only when stopped.
                ' R_RESERVED later forces the start time to "-".
                If FM_SD.R_STATE = "00" Then
                    DISP_STATE = "停止中"
                    DISP_END_TYPE = "-"
                    mnuMesureStart.Text = "測定開始"
                    mnuDataSave.Enabled = True
                    mnuAdjustRtc.Enabled = True
                    mnuBeforeData.Enabled = True
                    mnuDataSave.Text = "測定データ回収"
                    R_RESERVED = False
                ElseIf FM_SD.R_STATE = "01" Then
                    DISP_STATE = "測定中"
                    mnuMesureStart.Text = "測定停止"
                    mnuDataSave.Enabled = False
                    mnuAdjustRtc.Enabled = False
                    mnuBeforeData.Enabled = False
                    R_RESERVED = False
                ElseIf FM_SD.R_STATE = "02" Then
                    DISP_STATE = "予約中 "
                    Dim R_RESERVE_TIME As String
                    ' R_RESERVE_TIME is taken as four digits HHmm, for example "0930" becomes
                    ' "09:30".
                    R_RESERVE_TIME = FM_SD.R_RESERVE_TIME.Substring(0, 2) & ":" & FM_SD.R_RESERVE_TIME.Substring(2, 2)

                    ' For firmware numbers above 11, the reservation date is also read. Its six
                    ' digits yyMMdd become "20" + yy/MM/dd and are appended to the state text with
                    ' the time.
                    If CInt(FM_SD.R_FIRM_VER) > 11 Then
                        If CLICK_FLAG = False Then        'クリック時以外動く
                            ret_text = FM_SD.fncReservYmdR
                            If ret_text = "OK" Then
                                Dim R_DATE As String = "20" & FM_SD.R_RESERVE_YMD.Substring(0, 2) & "/" & FM_SD.R_RESERVE_YMD.Substring(2, 2) & "/" & FM_SD.R_RESERVE_YMD.Substring(4, 2)
                                DISP_STATE += " " & R_DATE & " " & R_RESERVE_TIME
                            Else
                                Call subDataReadErrProc()
                                Exit Sub
                            End If
                        End If
                    End If

                    mnuMesureStart.Text = "測定停止"
                    mnuDataSave.Enabled = False
                    mnuAdjustRtc.Enabled = False
                    mnuBeforeData.Enabled = False
                    R_RESERVED = True
                ElseIf FM_SD.R_STATE = "03" Then
                    DISP_STATE = "測定中"
                    mnuMesureStart.Text = "測定停止"
                    mnuDataSave.Enabled = False
                    mnuAdjustRtc.Enabled = False
                    mnuBeforeData.Enabled = False
                    R_RESERVED = False
                End If
            Else
                Call subDataReadErrProc()
                Exit Sub
            End If
        End If

        '測定終了の種別　測定中か予約中の時　
        If FM_SD.R_STATE = "01" Or FM_SD.R_STATE = "02" Or FM_SD.R_STATE = "03" Then
            ' The stop mode is read only while the sensor is measuring or reserved. When this read
            ' is skipped, the R_STOP_MODE left from an earlier poll decides the branch below.
            If CLICK_FLAG = False And TIM_DATA_READ_FLAG = True Then        'クリック時以外動く
                ret_text = FM_SD.fncStopModeR           'センサー停止→終了の種類
                If ret_text <> "OK" Then
                    Call subDataReadErrProc()
                    Exit Sub
                End If
            End If
            ' Stop mode "00" ends at the memory limit. "01" and "03" end at a set date and time,
            ' which needs two more reads. "02" ends after a set number of data points.
            If FM_SD.R_STOP_MODE = "00" Then
                DISP_END_TYPE = "データ数　最大時（32000データ）"     '（32000データ）
            ElseIf FM_SD.R_STOP_MODE = "01" Or FM_SD.R_STOP_MODE = "03" Then

                If CLICK_FLAG = False And TIM_DATA_READ_FLAG = True Then        'クリック時以外動く
                    ret_text = FM_SD.fncStopYMDR           '終了指定日時YmdR
                    If ret_text <> "OK" Then
                        Call subDataReadErrProc()
                        Exit Sub
                    End If
                End If

                If CLICK_FLAG = False And TIM_DATA_READ_FLAG = True Then        'クリック時以外動く
                    ret_text = FM_SD.fncStopHMR           '終了指定日時Hms
                    If ret_text <> "OK" Then
                        Call subDataReadErrProc()
                        Exit Sub
                    End If
                End If

                ' The stored date and the HH:mm part are joined with a space and parsed by CDate
                ' under the current culture, then shown in a fixed yyyy/MM/dd HH:mm format.
                R_StopDateTime = CDate(FM_SD.R_STOP_YMD & " " & FM_SD.R_STOP_HM)
                DISP_END_TYPE = "指定日時 " & R_StopDateTime.ToString("yyyy/MM/dd  HH:mm")

            ElseIf FM_SD.R_STOP_MODE = "02" Then         '終了指定データ数
                If CLICK_FLAG = False And TIM_DATA_READ_FLAG = True Then        'クリック時以外動く
                    ret_text = FM_SD.fncStopDataR           '終了指定データ数
                    If ret_text = "OK" Then
                        DISP_END_TYPE = "指定データ数 " & FM_SD.R_STOP_DATA_CT & " データ"
                    Else
                        Call subDataReadErrProc()
                        Exit Sub
                    End If
                End If
            End If
        End If

        If CLICK_FLAG = False And TIM_DATA_READ_FLAG = True Then
            '水位
            ret_text = FM_SD.fncWaterLevelNowR()
            If ret_text = "OK" Then
                ' The unit text is appended here. For the "00" water-level code, the label later
                ' shows "-" instead.
                DISP_WATER_LV = FM_SD.R_WATER_LEVEL & " mH2O"
            Else
                Call subDataReadErrProc()
                Exit Sub
            End If
        End If

        '圧力
        If CLICK_FLAG = False And TIM_DATA_READ_FLAG = True Then
            ret_text = FM_SD.fncNowPress()
            If ret_text = "OK" Then
                ' The displayed pressure is R_NOW_PRESS_KPA × R_D_GAIN + R_D_OFFSET ×
                ' R_D_OFFSET_P, formatted to three decimals. For example, 10.5 × 1 + 0.2 × 1 gives
                ' "10.700".
                DISP_NOW_PRESS = Format(CDbl(FM_SD.R_NOW_PRESS_KPA) * CDbl(FM_SD.R_D_GAIN) + CDbl(FM_SD.R_D_OFFSET) * CDbl(FM_SD.R_D_OFFSET_P), "0.000")
            Else
                Call subDataReadErrProc()
                Exit Sub
            End If
        End If

        '温度
        If CLICK_FLAG = False And TIM_DATA_READ_FLAG = True Then
            ret_text = FM_SD.fncNowTemp()
            If ret_text = "OK" Then
                DISP_TEMP = CDbl(FM_SD.R_NOW_TEMP)
            Else
                Call subDataReadErrProc()
                Exit Sub
            End If
        End If

        '20170328今のPC時間が推定であっているか出さない
        If CLICK_FLAG = False And TIM_DATA_READ_FLAG = True Then
            'センサー内部時計
            '      生データ:【yymmddhhmmss】
            '       　　　↓整形変更
            '      　生データ:【20yy/mm/dd HH:mm】
            ret_text = FM_SD.fncNowTimeR
            ' Only an "OK" reply is parsed. Any other reply is handled as a read error, like the
            ' other fields.
            If ret_text = "OK" Then
                Err.Clear()
                ' If CDate cannot parse R_NOW_TIME, control jumps to L0. DISP_DATETIME and the
                ' sensor-clock menu text then keep their previous values, and the poll goes on
                ' with the memory read instead of failing.
                On Error GoTo L0
                R_NowDateTime = CDate(FM_SD.R_NOW_TIME)
                DISP_DATETIME = R_NowDateTime.ToString("yyyy/MM/dd  HH:mm")

                mnuRtcTime.Text = "センサ内蔵時計の時間：" & DISP_DATETIME

            Else
                Call subDataReadErrProc()
                Exit Sub
            End If

        End If
        '日付読み取りエラーしたら無効にしている為の処理
L0:
        ' Turns the handler off again so that later errors in this poll are raised normally rather
        ' than jumping to L0.
        On Error GoTo 0

        'メモリ残量
        If CLICK_FLAG = False And TIM_DATA_READ_FLAG = True Then
            ret_text = FM_SD.fncMesCtRamR()
            If ret_text = "OK" Then
                Dim MEMORY_PERCENT As Double
                ' The percentage is the stored count out of 32000. For example, 8000 × 100 / 32000
                ' = 25 before ToRoundDown; the label adds the raw count over 32000.
                MEMORY_PERCENT = CDbl(Trim(FM_SD.R_MES_CT)) * 100 / 32000                  '（32000データ）
                DISP_MEMORY = ToRoundDown(MEMORY_PERCENT, 1) & "%(" & FM_SD.R_MES_CT & "/32000データ)"
            Else
                Call subDataReadErrProc()
                Exit Sub
            End If
        End If

        '電池残量
        If CLICK_FLAG = False And TIM_DATA_READ_FLAG = True Then
            ret_text = FM_SD.fncTotalCtR()
            If ret_text = "OK" Then
                Dim BATTERY_PERCENT As Double
                Dim TOTAL_CT_TEXT As String
                TOTAL_CT_TEXT = Trim(FM_SD.R_TOTAL_CT)         '電池使用量
                ' Battery left is 100 minus the used count as a share of 1500000. For example,
                ' 300000 gives 100 − 20 = 80, shown as "80.0%".
                BATTERY_PERCENT = 100 - CInt(TOTAL_CT_TEXT) * 100 / 1500000        'フル使用のデータ数は1500000
                DISP_BATTERY = Format(BATTERY_PERCENT, "0.0") & "%"
            Else
                Call subDataReadErrProc()
                Exit Sub
            End If
        End If

        '測定開始日時
        If CLICK_FLAG = False And TIM_DATA_READ_FLAG = True Then
            Dim R_STR_DATE As String
            ret_text = FM_SD.fncMesStartDateNowR
            ' The start date is still requested while reserved, but its reply is then ignored and
            ' the start is shown as "-". R_RESERVED comes from the state branch above.
            If R_RESERVED = True Then
                DISP_START = "-"
            Else
                If ret_text = "OK" Then
                    R_STR_DATE = FM_SD.R_MES_START_DATE
                    ret_text = FM_SD.fncMesStartTimeNowR
                    If ret_text = "OK" Then
                        R_DateTime = CDate(R_STR_DATE & " " & FM_SD.R_MES_START_TIME)
                        DISP_START = R_DateTime.ToString("yyyy/MM/dd  HH:mm")
                    Else
                        Call subDataReadErrProc()
                        Exit Sub
                    End If
                Else
                    Call subDataReadErrProc()
                    Exit Sub
                End If
            End If
        End If

        '測定終了
        If CLICK_FLAG = False And TIM_DATA_READ_FLAG = True Then
            ' The stop time is read only when the sensor is stopped ("00"). A failed time read
            ' after a good date read shows "-" instead of going to the error routine.
            If FM_SD.R_STATE = "00" Then
                Dim R_STR_DATE As String
                ret_text = FM_SD.fncMesStopDateNowR
                If ret_text = "OK" Then
                    R_STR_DATE = FM_SD.R_MES_STOP_DATE
                    ret_text = FM_SD.fncMesStopTimeNowR
                    If ret_text = "OK" Then
                        R_DateTime = CDate(R_STR_DATE & " " & FM_SD.R_MES_STOP_TIME)
                        DISP_STOP = R_DateTime.ToString("yyyy/MM/dd  HH:mm")
                    Else
                        DISP_STOP = "-"
                    End If
                Else
                    Call subDataReadErrProc()
                    Exit Sub
                End If
            Else
                DISP_STOP = "-"
            End If
        End If
        '基準電圧チェック
        If CLICK_FLAG = False And TIM_DATA_READ_FLAG = True Then
            ret_text = FM_SD.fncBatR()
            If ret_text = "OK" Then
                ' An "NG" reply starts timCaution, which blinks the three caution labels. Any
                ' other value stops it and hides them. A running timer is left as it is, so the
                ' blink phase is not reset.
                If FM_SD.R_NOW_BAT = "NG" Then
                    If timCaution.Enabled = False Then
                        timCaution.Enabled = True
                    End If
                Else
                    timCaution.Enabled = False
                    lblCaution1.Visible = False
                    lblCaution2.Visible = False
                    lblCaution3.Visible = False
                End If
            Else
                Call subDataReadErrProc()
                Exit Sub

            End If
        End If

        '通信中データ受信中のラベル表示
        STATE_TEXT = DISP_SENSOR_STATE  'センサー状態

        lblNowPress.Text = DISP_NOW_PRESS
        lblNowTemp.Text = DISP_TEMP

        lblTime.Text = DISP_DATETIME
        lblSenserState.Text = DISP_STATE
        lblSerial.Text = DISP_SERIAL_NO

        ' R_INTERVAL is read as seconds and divided with floating division. For example, 600 gives
        ' "10" minutes and 5400 gives "1.5" hours. Values of 3600 and above use hours.
        If CLng(FM_SD.R_INTERVAL) < 3600 Then
            DISP_INTERVAL = CLng(FM_SD.R_INTERVAL) / 60 & "分"
        ElseIf CLng(FM_SD.R_INTERVAL) >= 3600 Then
            DISP_INTERVAL = CLng(FM_SD.R_INTERVAL) / 3600 & "時間"
        End If
        lblInterval.Text = DISP_INTERVAL

        ' Codes other than "00" and "01" leave DISP_TITEN2 as it was.
        If FM_SD.R_TITEN2 = "00" Then
            DISP_TITEN2 = "水中"
        ElseIf FM_SD.R_TITEN2 = "01" Then
            DISP_TITEN2 = "大気"
        End If

        lblTiten2.Text = DISP_TITEN2

        lblMemory.Text = DISP_MEMORY

        lblBattery.Text = DISP_BATTERY

        ' This is an exact string compare with "0". When the count is zero, both start and stop
        ' show "-" whatever was read.
        If FM_SD.R_MES_CT = "0" Then  '測定データ数　測定データが1個もない時は開始終了時間は無し
            lblStart.Text = "-"
            lblStop.Text = "-"
        Else
            lblStart.Text = DISP_START
            lblStop.Text = DISP_STOP
        End If

        lblVer.Text = DISP_VER

        ' Firmware "10" and "11" use DISP_TITEN1, and numbers above 11 use DISP_TITEN1_20. Any
        ' other value leaves the label unchanged.
        If FM_SD.R_FIRM_VER = "10" Or FM_SD.R_FIRM_VER = "11" Then
            lblTiten1.Text = DISP_TITEN1
        ElseIf CInt(FM_SD.R_FIRM_VER) > 11 Then
            lblTiten1.Text = DISP_TITEN1_20
        End If

        ' Water-level code "00" selects the atmospheric-pressure model text, and the water level
        ' is then shown as "-".
        If FM_SD.R_WATER_LEVEL = "00" Then
            lblType.Text = "RALVONIA-" & FM_SD.R_WATER_LEVEL & "M（大気圧用）"
        Else
            lblType.Text = "RALVONIA-" & FM_SD.R_WATER_LEVEL & "M(水圧用)"
        End If

        If FM_SD.R_WATER_LEVEL = "00" Then
            lblWaterLevel.Text = "-"
        Else
            lblWaterLevel.Text = DISP_WATER_LV
        End If

        lblEndType.Text = DISP_END_TYPE

        ' The retry count is reset only after a full pass with no failed read.
        DATAREAD_RETRY_CT = 0       'エラー時リトライ回数退避
        ' If a menu action has cleared TIM_DATA_READ_FLAG, polling stays stopped.
        If TIM_DATA_READ_FLAG = True Then
            If timDataRead.Enabled = False Then
                timDataRead.Enabled = True
            End If
        End If

        TIM_DATA_READ_END_FLAG = True  'データ取得止める
    End Sub


    '測定開始作業
    Private Sub MesureStartErr()
        ' Restores the polling state after a measurement start could not reach the sensor. It
        ' turns on the poll timer and the five-minute count and resumes SW_MAIN, then asks the
        ' user to reseat the sensor.
        TIM_CONNECT_FLAG = True
        timDataRead.Enabled = True
        TIM_DATA_READ_FLAG = True
        tim5minutes.Enabled = True  '連結状態から5分計測
        mnuSetting.Enabled = True
        SW_MAIN.Start()
        MessageBox.Show("センサと通信出来ません。再度センサをクレイドルに挿し直して下さい。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Private Sub mnuMesureStart_Click(sender As Object, e As EventArgs) Handles mnuMesureStart.Click
        ' Menu handlers follow one pattern. They disable the affected menu items and stop SW_MAIN.
        ' They clear TIM_CONNECT_FLAG and TIM_DATA_READ_FLAG, so any poll guard skips sensor
        ' calls, and stop the poll and five-minute timers. After zeroing the retry counters, they
        ' enable a timer that does the actual work on its next tick, so the click returns at once.
        mnuMesureStart.Enabled = False
        mnuDataSave.Enabled = False

        SW_MAIN.Stop()
        TIM_CONNECT_FLAG = False
        TIM_DATA_READ_FLAG = False
        timDataRead.Enabled = False   '再起動時用一旦止める
        tim5minutes.Enabled = False     '5分カウント
        mnuSetting.Enabled = False
        CONNECT_RETRY_CT = 0       'エラー時リトライ回数退避
        DATAREAD_RETRY_CT = 0       'エラー時リトライ回数退避
        INT_RETRY_CT = 0 'エラー時リトライ回数退避
        ' Enabled last, so its first tick runs with polling already stopped and the counters
        ' cleared.
        timMesureStart.Enabled = True

    End Sub

    Private Sub tim5minutes_Tick(sender As Object, e As EventArgs) Handles tim5minutes.Tick

        ' 300000 ms is five minutes. This handler only raises TIM_5MIN_FLAG. The disconnect
        ' happens on the next poll tick that runs with CLICK_FLAG False and TIM_DATA_READ_FLAG
        ' True.
        If SW_MAIN.ElapsedMilliseconds > 300000 Then

            SW_MAIN.Stop()
            TIM_5MIN_FLAG = True
            tim5minutes.Enabled = False      '5分カウント
            ' The clock timer on FM_MS is stopped together with the count.
            FM_MS.timNowTime.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Unlike the communication-setting handler, this one disables the whole form and clears every
    ''' reading label. It also sets STATE_TEXT for the dot animation of timSaveTimeState.
    ''' </summary>
    Private Sub mnuDataSave_Click(sender As Object, e As EventArgs) Handles mnuDataSave.Click
        SW_MAIN.Stop()
        TIM_CONNECT_FLAG = False
        TIM_DATA_READ_FLAG = False
        timDataRead.Enabled = False '再起動時用一旦止める
        tim5minutes.Enabled = False     '5分カウント

        CONNECT_RETRY_CT = 0       'エラー時リトライ回数退避
        DATAREAD_RETRY_CT = 0       'エラー時リトライ回数退避
        ' Resets the dot animation so that it starts from one dot.
        BLINK_CT = 0
        INT_RETRY_CT = 0 'エラー時リトライ回数退避

        Me.Enabled = False                'プログラム実行中、全ての動作を止める。

        STATE_TEXT = "測定データ保存"        'プログレスバーの文字
        lblState.ForeColor = Color.Black

        lblNowPress.Text = "-"
        lblNowTemp.Text = "-"
        lblTime.Text = "-"
        lblSenserState.Text = "-"
        lblSerial.Text = "-"
        lblTiten1.Text = "-"
        lblTiten2.Text = "-"
        lblMemory.Text = "-"
        lblBattery.Text = "-"
        lblInterval.Text = "-"
        lblStart.Text = "-"
        lblStop.Text = "-"
        lblWaterLevel.Text = "-"
        lblType.Text = "-"
        lblVer.Text = "-"
        lblEndType.Text = "-"

        timDataSave.Enabled = True

    End Sub

    ''' <summary>
    ''' This one neither disables the form nor clears the labels; it only stops polling before
    ''' timComSetting takes over.
    ''' </summary>
    Private Sub mnuComSetting_Click(sender As Object, e As EventArgs) Handles mnuComSetting.Click
        mnuDataSave.Enabled = False
        mnuMesureStart.Enabled = False
        SW_MAIN.Stop()
        TIM_CONNECT_FLAG = False
        TIM_DATA_READ_FLAG = False
        timDataRead.Enabled = False '再起動時用一旦止める
        tim5minutes.Enabled = False     '5分カウント

        CONNECT_RETRY_CT = 0       'エラー時リトライ回数退避
        DATAREAD_RETRY_CT = 0       'エラー時リトライ回数退避
        INT_RETRY_CT = 0 'エラー時リトライ回数退避
        timComSetting.Enabled = True

    End Sub

    '測定データ回収作業
    Private Sub mnuBeforeData_Click(sender As Object, e As EventArgs) Handles mnuBeforeData.Click
        ' Same preparation as the data-save handler, but the work timer is timBeforeData and the
        ' progress text differs.
        mnuBeforeData.Enabled = False
        SW_MAIN.Stop()
        TIM_CONNECT_FLAG = False
        TIM_DATA_READ_FLAG = False
        timDataRead.Enabled = False '再起動時用一旦止める
        tim5minutes.Enabled = False     '5分カウント

        CONNECT_RETRY_CT = 0       'エラー時リトライ回数退避
        DATAREAD_RETRY_CT = 0       'エラー時リトライ回数退避
        BLINK_CT = 0

        Me.Enabled = False
        INT_RETRY_CT = 0 'エラー時リトライ回数退避

        '各種ラベル削除
        STATE_TEXT = "測定データ回収"        'プログレスバーの文字
        lblState.ForeColor = Color.Black

        lblNowPress.Text = "-"
        lblNowTemp.Text = "-"
        lblTime.Text = "-"
        lblSenserState.Text = "-"
        lblSerial.Text = "-"
        lblTiten1.Text = "-"
        lblTiten2.Text = "-"
        lblMemory.Text = "-"
        lblBattery.Text = "-"
        lblInterval.Text = "-"
        lblStart.Text = "-"
        lblStop.Text = "-"
        lblWaterLevel.Text = "-"
        lblVer.Text = "-"
        lblType.Text = "-"
        lblEndType.Text = "-"

        timBeforeData.Enabled = True

    End Sub
    Private Sub timNowPcTime_Tick(sender As Object, e As EventArgs) Handles timNowPcTime.Tick
        ' The PC clock is shown in the menu next to the sensor clock text set by the poll, so the
        ' two can be compared.
        mnuPcTime.Text = "PC時計の時間　　　　 " & "：" & Now.ToString("yyyy/MM/dd  HH:mm")
    End Sub

    '時計合わせ作業
    Private Sub mnuAdjustRtc_Click(sender As Object, e As EventArgs) Handles mnuAdjustRtc.Click
        ' Closes the open settings drop-down before the form is disabled.
        mnuSetting.HideDropDown()
        SW_MAIN.Stop()
        TIM_CONNECT_FLAG = False
        timDataRead.Enabled = False '再起動時用一旦止める
        TIM_DATA_READ_FLAG = False
        tim5minutes.Enabled = False     '5分カウント

        Me.Enabled = False

        CONNECT_RETRY_CT = 0       'エラー時リトライ回数退避
        DATAREAD_RETRY_CT = 0       'エラー時リトライ回数退避
        mnuAdjustRtc.Enabled = False
        INT_RETRY_CT = 0 'エラー時リトライ回数退避
        timAdjustRtc.Enabled = True

    End Sub

    ''' <summary>
    ''' Stops polling and everything tied to it before timEnd takes over.
    ''' </summary>
    Private Sub mnuEnd_Click(sender As Object, e As EventArgs) Handles mnuEnd.Click
        mnuMesureStart.Enabled = False
        mnuDataSave.Enabled = False
        SW_MAIN.Stop()
        TIM_CONNECT_FLAG = False
        TIM_DATA_READ_FLAG = False
        timDataRead.Enabled = False '再起動時用一旦止める
        tim5minutes.Enabled = False     '5分カウント

        CONNECT_RETRY_CT = 0       'エラー時リトライ回数退避
        DATAREAD_RETRY_CT = 0       'エラー時リトライ回数退避
        INT_RETRY_CT = 0 'エラー時リトライ回数退避
        timEnd.Enabled = True


    End Sub


    ''' <summary>
    ''' A caption click sets CLICK_FLAG so polling skips sensor calls while the window is held or
    ''' dragged. For a caption click or drag, MyBase.WndProc does not return until the button is
    ''' released, so the flag is cleared when it returns.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        Select Case m.Msg
            Case &HA1   ' WM_NCLBUTTONDOWN
                CLICK_FLAG = True
                MyBase.WndProc(m)
                CLICK_FLAG = False ' クリックモード解除
            Case &HA0      ' WM_NCMOUSEMOVE

                ' A non-client mouse move ends the click mode. The move is always passed on.
                If CLICK_FLAG = True Then
                    CLICK_FLAG = False '解除。
                End If
                MyBase.WndProc(m)
                If Me.WindowState = FormWindowState.Normal Then
                    Me.WindowState = FormWindowState.Normal
                End If
            ' The message is not passed to the base procedure, so the form does not act on it.
            Case &H7B ' WM_CONTEXTMENU
            Case Else
                MyBase.WndProc(m)
        End Select
    End Sub

    Private Sub mnuDeltaAir_Click(sender As Object, e As EventArgs) Handles mnuDeltaAir.Click

    End Sub

    Private Sub mnuSetting_Click(sender As Object, e As EventArgs) Handles mnuSetting.Click

    End Sub

    ''' <summary>
    ''' Cycles the status text through one, two and three dots, with BLINK_CT going 0 → 1 → 2 → 0.
    ''' Any other counter value leaves the text unchanged.
    ''' </summary>
    Private Sub timSaveTimeState_Tick(sender As Object, e As EventArgs) Handles timSaveTimeState.Tick
        If BLINK_CT = 0 Then
            lblState.Text = STATE_TEXT & "・"
            BLINK_CT = 1
        ElseIf BLINK_CT = 1 Then
            lblState.Text = STATE_TEXT & "・・"
            BLINK_CT = 2
        ElseIf BLINK_CT = 2 Then
            lblState.Text = STATE_TEXT & "・・・"
            BLINK_CT = 0
        End If

    End Sub

    ''' <summary>
    ''' Each label is flipped on its own, so the three blink together only if they had the same
    ''' visibility when the timer started; the shown code always hides all three together.
    ''' </summary>
    Private Sub timCaution_Tick(sender As Object, e As EventArgs) Handles timCaution.Tick
        If lblCaution1.Visible = True Then
            lblCaution1.Visible = False
        Else
            lblCaution1.Visible = True
        End If
        If lblCaution2.Visible = True Then
            lblCaution2.Visible = False
        Else
            lblCaution2.Visible = True
        End If
        If lblCaution3.Visible = True Then
            lblCaution3.Visible = False
        Else
            lblCaution3.Visible = True
        End If
    End Sub


    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Copies the reference atmospheric-pressure CSV from the common application-data folder to a
    ''' place the user chooses. If that file is missing, it reports this and stops.
    ''' </summary>
    Private Sub mnuCopyDeltaAirToFile_Click(sender As Object, e As EventArgs) Handles mnuCopyDeltaAirToFile.Click
        Dim N_DeltaAirDataPath As String
        N_DeltaAirDataPath = Application.CommonAppDataPath & "\基準大気圧.csv"
        If System.IO.File.Exists(N_DeltaAirDataPath) = False Then
            MessageBox.Show("基準大気圧データがありません")
            Exit Sub
        End If

        'yyyyMMdd HHmmss + コピー　基準大気圧データ
        Dim objFdlg As New System.Windows.Forms.SaveFileDialog()
        Dim N_NOW_DATE, NOW_BUFF As String

        ' The default name is yyyyMMdd HHmmss plus a fixed suffix. Each part from month on is
        ' padded to two digits, for example hour 7 becomes "07".
        N_NOW_DATE = CStr(Date.Now.Year)          '年

        NOW_BUFF = Date.Now.Month.ToString
        If Len(NOW_BUFF) = 1 Then
            NOW_BUFF = "0" & NOW_BUFF
        End If
        N_NOW_DATE &= NOW_BUFF                '月

        NOW_BUFF = Date.Now.Day.ToString
        If Len(NOW_BUFF) = 1 Then
            NOW_BUFF = "0" & NOW_BUFF
        End If
        N_NOW_DATE &= NOW_BUFF                '日

        N_NOW_DATE &= " "

        NOW_BUFF = Date.Now.Hour.ToString
        If Len(NOW_BUFF) = 1 Then
            NOW_BUFF = "0" & NOW_BUFF
        End If
        N_NOW_DATE &= NOW_BUFF                '時

        NOW_BUFF = Date.Now.Minute.ToString
        If Len(NOW_BUFF) = 1 Then
            NOW_BUFF = "0" & NOW_BUFF
        End If
        N_NOW_DATE &= NOW_BUFF                '分

        NOW_BUFF = Date.Now.Second.ToString
        If Len(NOW_BUFF) = 1 Then
            NOW_BUFF = "0" & NOW_BUFF
        End If
        N_NOW_DATE &= NOW_BUFF                '秒

        objFdlg.FileName = N_NOW_DATE & "コピー　基準大気圧データ"
        objFdlg.Title = "CSVファイル形式で保存"
        objFdlg.InitialDirectory = "C:\"
        objFdlg.Filter = "csv files (*.csv)|*.csv|All files (*.*)|*.*"
        objFdlg.FilterIndex = 1
        ' RestoreDirectory puts the current directory back after the dialog closes.
        objFdlg.RestoreDirectory = True
        objFdlg.ShowHelp = False
        objFdlg.CreatePrompt = False
        '選択されたならば
        If objFdlg.ShowDialog() = DialogResult.OK Then
            '.csvファイルに移し変え

            Try
                ' An existing target is overwritten. Any exception shows an error and leaves, so
                ' the success message appears only after a completed copy.
                System.IO.File.Copy(N_DeltaAirDataPath, objFdlg.FileName, True)
            Catch ex As Exception
                MessageBox.Show(objFdlg.FileName & "に書き出せませんでした。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try
            MessageBox.Show("基準大気圧データをcsvファイルに書き出しました。")
        End If

    End Sub

End Class
