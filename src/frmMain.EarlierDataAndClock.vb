' Runs the form's timer-driven sensor jobs that must wait for the current data read to finish:
' saving the earlier collected data, setting the sensor clock from the PC, and opening the
' settings screen. Each job timer ticks repeatedly, blanking the status labels and adding one to
' the shared INT_RETRY_CT. On the 20th tick the job gives up, restores the normal receive timers
' and reports a retry error. Once TIM_DATA_READ_END_FLAG is True, the job stops timDataRead and
' its own timer, works with the sensor through FM_SD, and then restores the receive state.
' mnuConnect_Click zeroes the counter and hands control to timConnect, and subCennectErrProc
' clears the display and flags after a connection failure.
Imports System.IO.Ports

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>前回のデータ保存</summary>
    Private Sub timBeforeData_Tick(sender As Object, e As EventArgs) Handles timBeforeData.Tick
        ' The count is checked before TIM_DATA_READ_END_FLAG, so tick 20 abandons the job even if
        ' the read finished on that tick; ticks 1 to 19 only wait.
        INT_RETRY_CT += 1
        ' Labels are blanked on every waiting tick so that no stale sensor values show while the
        ' read is pending.
        subDispYokobouAll()
        If INT_RETRY_CT = 20 Then
            ' Abandon path: restore the normal receive state (flags, read timer, 5-minute timer,
            ' stopwatch and form input) and clear both retry counters.
            TIM_CONNECT_FLAG = True
            timDataRead.Enabled = True
            TIM_DATA_READ_FLAG = True
            tim5minutes.Enabled = True
            SW_MAIN.Start()
            Me.Enabled = True
            CONNECT_RETRY_CT = 0
            DATAREAD_RETRY_CT = 0
            ' The timer is stopped before the modal message box because WinForms timers keep
            ' firing while a dialog pumps messages; otherwise the tick would run again and push
            ' INT_RETRY_CT past 20.
            timBeforeData.Enabled = False
            STATE_TEXT = "データ受信中"
            MessageBox.Show("リトライエラー" & vbCr & "再度実行してください", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Dim iRetry As Integer
        Dim sMsg As String
        Dim sOkMsg As String = Nothing
        If TIM_DATA_READ_END_FLAG = True Then
            timDataRead.Enabled = False                     'データ受信停止
            ' Both timers are stopped before any dialog below, since the dialogs pump messages and
            ' an enabled timer would re-enter this handler in the middle of the save.
            timBeforeData.Enabled = False                   '自分を停止
            ' Each of the three error codes checked next ends the job with the same restore
            ' sequence; any other result goes on to the save.
            Dim rtn As String = FM_SD.fncWriteBeforeChk()   'タイデンの状態チェック
            STATE_TEXT = "前回のデータ保存"
            subStateDisp("前回のデータ保存")
            If rtn = "PORT_OPEN_ERR" Then
                MessageBox.Show("通信エラー" & vbCr & "PCとクレイドルを接続してください", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                TIM_CONNECT_FLAG = True
                timDataRead.Enabled = True
                TIM_DATA_READ_FLAG = True
                tim5minutes.Enabled = True
                lblState.Text = "-"
                SW_MAIN.Start()
                STATE_TEXT = "データ受信中"
                Me.Enabled = True
                Exit Sub
            End If
            If rtn = "CONNECT_ERR" Then
                MessageBox.Show("通信エラー" & vbCr & "再度センサをクレイドルへ挿し直して下さい", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                TIM_CONNECT_FLAG = True
                timDataRead.Enabled = True
                TIM_DATA_READ_FLAG = True
                tim5minutes.Enabled = True
                lblState.Text = "-"
                SW_MAIN.Start()
                STATE_TEXT = "データ受信中"
                Me.Enabled = True
                Exit Sub
            End If
            If rtn = "STOP_ERR" Then
                MessageBox.Show("「測定停止」してから再度データ回収を行ってください。", "警告", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                TIM_CONNECT_FLAG = True
                timDataRead.Enabled = True
                TIM_DATA_READ_FLAG = True
                tim5minutes.Enabled = True
                lblState.Text = "-"
                SW_MAIN.Start()
                STATE_TEXT = "データ受信中"
                Me.Enabled = True
                Exit Sub
            End If
            ' The save flags are decided before fncSaveCsv runs. With DELTA_AIR_RUN_FLAG set, Yes
            ' to the first dialog selects reference-pressure save mode, and in that mode
            ' DELTA_AIR_CALC_FLAG keeps whatever value it already had. No leads to a second
            ' question that sets DELTA_AIR_CALC_FLAG. Both dialogs default to No.
            FM_SD.DELTA_AIR_SAVE_MODE_FLAG = False
            If DELTA_AIR_RUN_FLAG Then
                Dim rtnDia As DialogResult = MessageBox.Show("このデータを基準大気圧データに設定しますか？", "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
                If rtnDia = DialogResult.Yes Then
                    FM_SD.DELTA_AIR_SAVE_MODE_FLAG = True
                    sOkMsg = vbCr & "基準大気圧データに保存しました。" & vbCr & "この基準大気圧データを使用して大気圧補正を行いたい場合は" & vbCr & "再度「測定データ回収」を行い、「大気圧補正をする」を選択してください。"
                Else
                    FM_SD.DELTA_AIR_SAVE_MODE_FLAG = False
                    rtnDia = MessageBox.Show("基準大気圧データを使用して、大気圧補正の計算をしますか？", "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
                    If rtnDia = DialogResult.Yes Then
                        FM_SD.DELTA_AIR_CALC_FLAG = True
                        sOkMsg = "データを保存しました。"
                    Else
                        FM_SD.DELTA_AIR_CALC_FLAG = False
                        sOkMsg = "データを保存しました。"
                    End If
                End If
            ElseIf Not DELTA_AIR_RUN_FLAG Then
                ' Without DELTA_AIR_RUN_FLAG, both flags are cleared and no question is asked.
                FM_SD.DELTA_AIR_SAVE_MODE_FLAG = False
                FM_SD.DELTA_AIR_CALC_FLAG = False
                sOkMsg = "データを保存しました。"
            End If
            '
            'データ保存（最大3回）
            RETRY_FLAG = True
            ' Up to three attempts are made, and only an "OK" result leaves early with the success
            ' text. Any other code sets sMsg and tries again, so after three failures sMsg holds
            ' the last one; for example, an unknown code X becomes "データ通信エラー X リトライ回数=3".
            For iRetry = 1 To 3
                rtn = FM_SD.fncSaveCsv(True)
                If rtn <> "OK" Then
                    ' RETRY_FLAG stays False once any attempt fails, even if a later attempt
                    ' returns "OK".
                    RETRY_FLAG = False
                    ' "fncDataSaveShow" ends the whole job at once with the restore sequence and
                    ' shows no result message.
                    If rtn = "fncDataSaveShow" Then
                        TIM_CONNECT_FLAG = True
                        timDataRead.Enabled = True
                        TIM_DATA_READ_FLAG = True
                        tim5minutes.Enabled = True
                        lblState.Text = "-"
                        SW_MAIN.Start()
                        STATE_TEXT = "データ受信中"
                        Me.Enabled = True
                        Exit Sub
                    End If
                    If rtn = "KIJUN_ERR" Then
                        sMsg = "基準大気圧データがありません。"
                    ElseIf rtn = "SAVE_FILE_OPEN_ERR" Then
                        sMsg = "測定ファイルに書き込めません"
                    ElseIf rtn = "KIJUN_FILE_OPEN_ERR" Then
                        sMsg = "基準大気圧ファイルに書き込めません"
                    ElseIf rtn = "MESURE_ZERO" Then
                        sMsg = "測定データがありません"
                    Else
                        sMsg = "データ通信エラー " & rtn & " リトライ回数=" & iRetry
                    End If
                Else
                    sMsg = sOkMsg
                    Exit For
                End If
            Next
            ' The INI directory is written after the loop whatever the save result was.
            IniWrite("Setting", "IniDirectory", FM_SD.INI_DIRECTORY)
            '
            '基準大気圧データの情報をメニューに表示
            If FM_SD.DELTA_AIR_SAVE_MODE_FLAG Then
                ' These menu items are filled only when this run saved reference-pressure data;
                ' otherwise they keep their earlier text.
                mnuDeltaAirSerial.Text = "製番:" & FM_SD.R_SERIAL_NO
                ' An R_WATER_LEVEL of "00" labels the reference sensor as the atmospheric type,
                ' and any other value labels it as the water-pressure type.
                If FM_SD.R_WATER_LEVEL = "00" Then
                    mnuDeltaAirType.Text = "型番:RALVONIA-" & FM_SD.R_WATER_LEVEL & "M（大気圧用）"
                Else
                    mnuDeltaAirType.Text = "型番:RALVONIA-" & FM_SD.R_WATER_LEVEL & "M（水圧用）"
                End If
                ' An R_FIRM_VER of "10" or "11" uses R_TITEN1, and a larger number uses
                ' R_TITEN1_20. CInt needs digit text here, and a version below 10 leaves the label
                ' unchanged.
                If FM_SD.R_FIRM_VER = "10" Or FM_SD.R_FIRM_VER = "11" Then
                    mnuDeltaAirTiten1.Text = "地点1：" & FM_SD.R_TITEN1
                ElseIf CInt(FM_SD.R_FIRM_VER) > 11 Then
                    mnuDeltaAirTiten1.Text = "地点1：" & FM_SD.R_TITEN1_20
                End If
                ' Codes other than "00" and "01" leave the label as it was.
                If FM_SD.R_TITEN2 = "00" Then
                    mnuDeltaAirTiten2.Text = "地点2：水中"
                ElseIf FM_SD.R_TITEN2 = "01" Then
                    mnuDeltaAirTiten2.Text = "地点2：大気"
                End If
                mnuWaterLevel.Text = "水圧スケール：" & FM_SD.R_WATER_LEVEL
                ' The interval is in seconds and picks the unit. The / operator yields a Double,
                ' so 45 gives "45sec", 90 gives "1.5min" and 7200 gives "2hour".
                If CLng(FM_SD.R_INTERVAL) < 60 Then
                    mnuDeltaAirInterval.Text = "測定間隔：" & FM_SD.R_INTERVAL & "sec"
                ElseIf CLng(FM_SD.R_INTERVAL) < 3600 Then
                    mnuDeltaAirInterval.Text = "測定間隔：" & CLng(FM_SD.R_INTERVAL) / 60 & "min"
                ElseIf CLng(FM_SD.R_INTERVAL) >= 3600 Then
                    mnuDeltaAirInterval.Text = "測定間隔：" & CLng(FM_SD.R_INTERVAL) / 3600 & "hour"
                End If
                mnuDeltaAirStart.Text = "測定開始：" & FM_SD.R_MES_START_DATE & FM_SD.R_MES_START_TIME
                mnuDeltaAirStop.Text = "測定停止：" & FM_SD.R_MES_STOP_DATE & FM_SD.R_MES_STOP_TIME
                mnuDeltaAirMesCt.Text = "測定データ数：" & FM_SD.R_MES_CT
                mnuDeltaAirStopKind.Text = "停止の種類：" & FM_SD.R_STOP_TYPE
            End If
            ' The receive state is restored and FM_SDIG is hidden before the result message, so
            ' reading resumes while the message is open.
            TIM_CONNECT_FLAG = True             'メインタイマー
            timDataRead.Enabled = True          'データ受信
            TIM_DATA_READ_FLAG = True           'データ受信タイマー
            tim5minutes.Enabled = True          '5分間隔タイマー
            lblState.Text = "-"
            SW_MAIN.Start()
            STATE_TEXT = "データ受信中"
            Me.Enabled = True                   'メインメニュー使用
            FM_SDIG.Hide()
            MessageBox.Show(sMsg, "確認", MessageBoxButtons.OK, MessageBoxIcon.None)
        End If
    End Sub

    ''' <summary>センサの時計設定</summary>
    Private Sub timAdjustRtc_Tick(sender As Object, e As EventArgs) Handles timAdjustRtc.Tick
        Dim NowDateTime As DateTime
        Dim sYear As String
        Dim sMonth As String
        Dim sDay As String
        Dim sHour As String
        Dim sMinute As String
        Dim sSecond As String
        Dim rtn As String = ""
        Dim rtnDia As DialogResult
        ' Same 20-tick limit as the save job; this abandon path does not restart SW_MAIN or reset
        ' the connect and read retry counters.
        INT_RETRY_CT += 1
        subDispYokobouAll()
        If INT_RETRY_CT = 20 Then
            TIM_CONNECT_FLAG = True
            timDataRead.Enabled = True
            TIM_DATA_READ_FLAG = True
            tim5minutes.Enabled = True
            Me.Enabled = True
            timAdjustRtc.Enabled = False
            STATE_TEXT = "データ受信中"
            MessageBox.Show("リトライエラー" & vbCr & "再度実行してください", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If TIM_DATA_READ_END_FLAG = True Then
            timDataRead.Enabled = False                     'データ受信停止

            ' Stopped before the confirmation dialog so that the tick cannot re-enter while the
            ' dialog is open; the clock menu is re-enabled here whatever the user answers.
            timAdjustRtc.Enabled = False                    '自分を停止
            mnuAdjustRtc.Enabled = True                     '時刻合わせメニュー使用可能

            subStateDisp("センサの時計設定")
            rtnDia = MessageBox.Show("センサの時間をPCの時間に合わせますか？" & vbCr & "「PCの時間が正確に合っている事」を確認してから行ってください。", "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
            ' Answering No skips straight to the restore below without touching the sensor.
            If rtnDia = DialogResult.Yes Then
                Me.Enabled = False                          'メインを使用不可
                ' Only STOP_ERR ends the job here; every other result goes on to the clock write.
                rtn = FM_SD.fncWriteBeforeChk               'タイデンの状態チェック
                If rtn = "STOP_ERR" Then
                    MessageBox.Show("測定中、または予約中です。" & vbCr & "測定停止後に時間設定を行ってください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    TIM_CONNECT_FLAG = True
                    timDataRead.Enabled = True
                    TIM_DATA_READ_FLAG = True
                    tim5minutes.Enabled = True
                    STATE_TEXT = "データ受信中"
                    Me.Enabled = True
                    Exit Sub
                End If
                '
                ''現在の時刻を取得
                NowDateTime = Now                           '現在時刻取得
                ' The time is read after the confirmation and the state check, so it reflects the
                ' moment of the write, not the moment the dialog opened. The integer parts become
                ' strings by implicit conversion.
                sYear = NowDateTime.Year                    '西暦年格納
                sMonth = NowDateTime.Month                  '月取得
                sDay = NowDateTime.Day                      '日取得
                sHour = NowDateTime.Hour                    '時取得
                sMinute = NowDateTime.Minute                '分取得
                sSecond = NowDateTime.Second                '秒取得
                ' Each field is padded to two digits: month 9 becomes "09", while 12 stays "12".
                If Len(sMonth) = 1 Then sMonth = "0" & sMonth   'イチケタなら０を足す
                If Len(sDay) = 1 Then sDay = "0" & sDay     'イチケタなら０を足す
                If Len(sHour) = 1 Then sHour = "0" & sHour  'イチケタなら０を足す
                If Len(sMinute) = 1 Then sMinute = "0" & sMinute    'イチケタなら０を足す
                If Len(sSecond) = 1 Then sSecond = "0" & sSecond    'イチケタなら０を足す
                '
                ''時刻設定モード
                rtn = FM_SD.fncNowTimeW(sYear.Substring(2, 2), sMonth, sDay, sHour, sMinute, sSecond) '現在時刻書き込み
                If rtn <> "OK" Then
                    MessageBox.Show("エラー", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If

            ' Restore the normal receive state; unlike the save job, this path does not touch
            ' lblState or SW_MAIN.
            TIM_CONNECT_FLAG = True             'メインタイマー
            timDataRead.Enabled = True          'データ受信
            TIM_DATA_READ_FLAG = True           'データ受信タイマー
            tim5minutes.Enabled = True          '5分間隔タイマー
            STATE_TEXT = "データ受信中"
            Me.Enabled = True                   'メインメニュー使用
        End If
    End Sub

    ''' <summary>全ての主項目にテキスト表示</summary>
    Private Sub subDispYokobouAll()
        ' Blanks every status label and resets the state colour. It is called on each retry tick
        ' so the display shows "-" while a job waits.
        lblState.ForeColor = Color.Black
        lblState.Text = "-"                         '状態
        lblNowPress.Text = "-"                      '水圧値表示
        lblNowTemp.Text = "-"                       '現在温度表示
        lblTime.Text = "-"                          '時刻表示
        lblSenserState.Text = "-"                   'センサ状態表示
        lblSerial.Text = "-"                        'シリアル表示
        lblTiten1.Text = "-"                        '地点１表示
        lblTiten2.Text = "-"                        '地点２表示
        lblMemory.Text = "-"                        '保存回数表示
        lblBattery.Text = "-"                       '電池表示
        lblInterval.Text = "-"                      '測定間隔表示
        lblStart.Text = "-"                         '測定開始予定表示
        lblStop.Text = "-"                          '測定停止予定表示
        lblWaterLevel.Text = "-"                    '測定レベル表示
        lblType.Text = "-"                          '型番表示
        lblVer.Text = "-"                           'ファームバージョン表示
        lblEndType.Text = "-"                       '停止の種類表示
    End Sub

    '測定設定とモデム設定
    Private Sub timComSetting_Tick(sender As Object, e As EventArgs) Handles timComSetting.Tick
        ' Same 20-tick limit; this abandon path clears FM_MS_SC_SHOW_FLAG and re-enables
        ' mnuMesureStart, but leaves STATE_TEXT and Me.Enabled unchanged.
        INT_RETRY_CT += 1
        subDispYokobouAll()
        If INT_RETRY_CT = 20 Then
            FM_MS_SC_SHOW_FLAG = False
            '
            'エラー処理
            TIM_CONNECT_FLAG = True             'メインタイマー
            timDataRead.Enabled = True          'データ受信
            TIM_DATA_READ_FLAG = True           'データ受信タイマー
            tim5minutes.Enabled = True          '5分間隔タイマー
            mnuMesureStart.Enabled = True       '測定スタート
            CONNECT_RETRY_CT = 0
            DATAREAD_RETRY_CT = 0

            SW_MAIN.Start()                     '経過時間計測開始
            timComSetting.Enabled = False       'タイマーを停止
            MessageBox.Show("リトライエラー" & vbCr & "再度実行してください", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If TIM_DATA_READ_END_FLAG = True Then
            ' On completion the read timer and this timer are stopped, and FM_SC is shown with
            ' Show(), which returns at once. This branch does not re-enable timDataRead or the
            ' other receive timers, so they stay off after this tick; SHOWN_FORM records
            ' FM_SC.Name.
            STATE_TEXT = "設定"
            '
            'データ受信停止
            timDataRead.Enabled = False
            '
            'タイマーを静止
            timComSetting.Enabled = False
            ' The flag is raised before Show(); within this file it is cleared only on the abandon
            ' path above.
            FM_MS_SC_SHOW_FLAG = True
            '
            '測定設定表示
            FM_SC.Show()
            '
            '全項目をメインに表示
            subDispYokobouAll()
            '
            'スタート停止を使用不可にする
            mnuMesureStart.Enabled = False
            '
            '詳細・測定設定用フラグ
            SHOWN_FORM = FM_SC.Name

        End If
    End Sub

    ''' <summary>
    ''' Starts a fresh connection attempt. It stops the periodic timers, zeroes INT_RETRY_CT, and
    ''' locks the form and the data menus, then enables timConnect last so that it starts only after
    ''' everything else has stopped.
    ''' </summary>
    Private Sub mnuConnect_Click(sender As Object, e As EventArgs) Handles mnuConnect.Click
        timSaveTimeState.Enabled = False                'タイマー停止

        '
        'タイマーを静止
        If timDataRead.Enabled = True Then timDataRead.Enabled = False
        ' INT_RETRY_CT is the counter that the tick handlers in this file compare with 20; zeroing
        ' it gives a job a full 20 ticks.
        INT_RETRY_CT = 0
        Me.Enabled = False                              'メインメニュー使用不可
        ' These items are disabled one by one, so they stay off even after Me.Enabled returns to
        ' True; timAdjustRtc_Tick re-enables mnuAdjustRtc.
        mnuAdjustRtc.Enabled = False                    '時刻合わせメニュー使用不可
        mnuBeforeData.Enabled = False                   '前回回収データ保存使用不可
        mnuDataSave.Enabled = False                     'データ保存使用不可
        tim5minutes.Enabled = False                     '5分待ち停止
        timConnect.Enabled = True                       'データ読み込みスタート
    End Sub

    '通信エラーが起きた時の処理
    Private Sub subCennectErrProc()
        ' Resets the display to the not-connected state after a connection failure. Unlike
        ' subDispYokobouAll, it sets lblState to "未接続" and leaves the label's colour unchanged.
        timSaveTimeState.Enabled = False                'タイマー一旦停止
        CONNECT_RETRY_CT = 0
        lblNowPress.Text = "-"                  '水圧値表示
        lblNowTemp.Text = "-"                   '現在温度表示
        lblTime.Text = "-"                      '時刻表示
        lblSerial.Text = "-"                    'シリアル表示
        lblTiten1.Text = "-"                    '地点１表示
        lblTiten2.Text = "-"                    '地点２表示
        lblMemory.Text = "-"                    '保存回数表示
        lblBattery.Text = "-"                   '電池表示
        lblInterval.Text = "-"                  '測定間隔表示
        lblStart.Text = "-"                     '測定開始予定表示
        lblStop.Text = "-"                      '測定停止予定表示
        lblWaterLevel.Text = "-"                '測定レベル表示
        lblState.Text = "未接続"
        lblSenserState.Text = "-"
        lblType.Text = "-"                      '型番表示
        lblVer.Text = "-"                       'ファームバージョン表示
        lblEndType.Text = "-"                       '停止の種類表示
        Me.Enabled = True                       'メインメニュー使用可能
        Dim rtnDia As DialogResult
        ' The flag and caution changes below run only after the user closes this dialog, so
        ' CONNECT_FLAG and timCaution keep their old state while it is open.
        rtnDia = MessageBox.Show("センサと接続出来ません" & vbCrLf & "センサを「抜き差し」を行って下さい", "エラー", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
        CONNECT_FLAG = False
        timCaution.Enabled = False
        lblCaution1.Visible = False
        lblCaution2.Visible = False
        lblCaution3.Visible = False
    End Sub
End Class
