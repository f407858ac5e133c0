' Runs two timer-driven waits on the main form. Each waits for the current data read to finish and
' then either connects to the sensor, disconnects from it, or closes the form. On connect, the
' sensor is reached through the cradle: the handler settles the baud rate, tunes the link speed
' and reads the serial number, state, correction values, firmware-dependent settings and recording
' interval from FM_SD into the DISP_ fields and menus. Both handlers share INT_RETRY_CT as a tick
' counter and give up on tick 20, restarting the data-read and five-minute timers. The read steps
' share one failure budget, and failures across all of them end the attempt through
' subCennectErrProc.
Imports System.IO.Ports

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form



    'FirmVer1.0用

    Private Sub timConnect_Tick(sender As Object, e As EventArgs) Handles timConnect.Tick
        ' The single loop variable i is reused by every retry loop below, including the 100-pass
        ' delay loop inside the speed-tuning While, which runs outside any other For on i.
        Dim i As Integer = 0
        ' Counts ticks of this wait. The check below uses equality with 20, so a count already
        ' past 20 never reaches the give-up branch.
        INT_RETRY_CT = INT_RETRY_CT + 1

        ' The display refresh runs on every tick, including the tick that gives up.
        Call Me.subDispYokobouAll()
        ' On the 20th tick the wait is abandoned: this timer stops, the data-read and five-minute
        ' timers and the stopwatch are restarted and the user is told to try again. The counter is
        ' not reset here.
        If INT_RETRY_CT = 20 Then
            FM_MS_SC_SHOW_FLAG = False
            TIM_CONNECT_FLAG = True
            timDataRead.Enabled = True
            TIM_DATA_READ_FLAG = True
            CONNECT_RETRY_CT = 0
            DATAREAD_RETRY_CT = 0
            tim5minutes.Enabled = True
            SW_MAIN.Start()

            timMesureStart.Enabled = False
            timConnect.Enabled = False
            Me.Enabled = True
            MessageBox.Show("リトライエラー" & vbCr & "再度実行してください", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If


        ' The data-read timer is stopped on each waiting tick, so no new read starts while this
        ' handler waits for the running read to report that it has finished.
        timDataRead.Enabled = False

        ' Until the running read sets TIM_DATA_READ_END_FLAG, the tick does nothing more and the
        ' timer fires again.
        If TIM_DATA_READ_END_FLAG = True Then
            Dim KEKKA As String

            ' This timer is stopped before the long blocking sequence below. Because that sequence
            ' pumps messages with Application.DoEvents, a still-running timer could re-enter this
            ' handler.
            timConnect.Enabled = False

            ' CONNECT_FLAG chooses the branch: False runs the full connect sequence, and True
            ' offers to disconnect.
            If CONNECT_FLAG = False Then
                ' KEKKA starts empty, and the data, clock, history and measurement menus and the
                ' caution display are cleared until the connect sequence decides their state
                ' again.
                KEKKA = ""
                mnuDataSave.Enabled = False
                mnuAdjustRtc.Enabled = False
                mnuBeforeData.Enabled = False
                mnuMesureStart.Enabled = False
                timCaution.Enabled = False
                lblCaution1.Visible = False
                lblCaution2.Visible = False
                lblCaution3.Visible = False


                'クレイドル接続チェック
                If FM_SD.fncCradleConnectCheck(FM_SD.HOW_CONNECT, FM_SD.COM_PORT, FM_SD.DEVICE_NAME) Then
                    ' The cradle answered. The form is disabled to block user input during the
                    ' sequence, and timSaveTimeState is enabled here and switched off again on the
                    ' early failure exits below.
                    timSaveTimeState.Enabled = True
                    STATE_TEXT = "クレイドル接続中"
                    lblState.ForeColor = Color.Black
                    Me.Enabled = False

                    '正しく切断できていない場合、テキストボックスに値が入ってこない
                    '故に、きちんとボーレートの状態が掴めず、通信エラーになる
                    '通信速度の調整前に、実際のボーレートの状態を取得するために３回同じ処理を実行
                    For i = 1 To 3
                        ' The baud check is tried up to three times and accepts only "LO", "MD" or
                        ' "HI". The test i > 2 fires on the third failure, which leaves the form
                        ' unconnected and asks for the sensor to be unplugged and replugged.
                        KEKKA = FM_SD.fncBaudrateCheck()

                        If KEKKA = "LO" Or KEKKA = "MD" Or KEKKA = "HI" Then
                            Exit For
                        Else
                            If i > 2 Then
                                lblState.Text = "未接続"
                                timSaveTimeState.Enabled = False
                                MessageBox.Show("センサの　「抜き差し」　をして、再度接続ボタンを押して下さい", "警告", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Me.Enabled = True
                                Exit Sub
                            End If
                        End If
                    Next
                    ' These counters belong only to the speed-tuning loop below, and neither is
                    ' reset inside it.
                    Dim SENSER_CHECK_OK_CT As Integer = 0
                    Dim SENSER_CHECK_NG_CT As Integer = 0

                    ' When the rate is already "HI", tuning is skipped. Otherwise the loop ends
                    ' after the sixth "OK" (count > 5), and those results need not be consecutive.
                    ' It fails after the 101st non-OK result. Each pass waits about one second
                    ' (100 × 10 ms sleeps with DoEvents so the window keeps painting), so the
                    ' worst case is roughly 106 seconds.
                    If KEKKA <> "HI" Then
                        '通信速度のチェック何順番にチェックしないと通信速度は合わない
                        '通信速度チェックフロー
                        STATE_TEXT = "通信速度　調整中"
                        While True
                            KEKKA = FM_SD.fncCSConnectCheck()
                            If KEKKA = "OK" Then
                                SENSER_CHECK_OK_CT = SENSER_CHECK_OK_CT + 1
                                If SENSER_CHECK_OK_CT > 5 Then
                                    Exit While
                                End If
                            Else
                                SENSER_CHECK_NG_CT = SENSER_CHECK_NG_CT + 1
                                If SENSER_CHECK_NG_CT > 100 Then
                                    lblState.Text = "未接続"
                                    timSaveTimeState.Enabled = False
                                    Me.Enabled = True
                                    MessageBox.Show("センサの　「抜き差し」　をして、再度接続ボタンを押して下さい", "警告", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    Exit Sub
                                End If
                            End If

                            For i = 1 To 100
                                Application.DoEvents()
                                System.Threading.Thread.Sleep(10)
                            Next
                        End While
                    End If
                    ' The main stopwatch restarts from zero once the link speed is settled, before
                    ' the register reads begin.
                    SW_MAIN.Reset()
                    SW_MAIN.Start()

                    ' S_R_RETRY_CT is shared by every read step below and never reset between
                    ' them, so five failures in total, not five per step, abort the connection.
                    ' For example, three failed serial reads followed by two failed state reads
                    ' end in subCennectErrProc on the state read. Each step allows five passes, so
                    ' it either succeeds or exhausts the shared budget.
                    Dim S_R_RETRY_CT As Integer = 0
                    For i = 1 To 5
                        KEKKA = FM_SD.fncSerR()
                        If KEKKA = "OK" Then
                            ' The serial number just read is kept in BEFORE_SERIAL_NO, and the
                            ' loop ends on the first "OK".
                            BEFORE_SERIAL_NO = FM_SD.R_SERIAL_NO        '[一つ前のシリアル保持][診断データ読み込み]          2019/02/10
                            Exit For
                        Else
                            S_R_RETRY_CT = S_R_RETRY_CT + 1
                            If S_R_RETRY_CT = 5 Then
                                Call Me.subCennectErrProc()
                                Exit Sub
                            End If
                        End If
                    Next

                    ' The settings menu becomes available as soon as the serial number has been
                    ' read.
                    mnuSetting.Enabled = True

                    For i = 1 To 5
                        KEKKA = FM_SD.fncStateAndReservTimeR()
                        If KEKKA = "OK" Then
                            ' State "00" offers measurement start and enables data collection,
                            ' clock adjustment and the history menu. "01", "02" and "03" all offer
                            ' stop and disable those three. Any other state leaves the menus as
                            ' cleared above, with the start/stop text unchanged.
                            If FM_SD.R_STATE = "00" Then
                                mnuMesureStart.Text = "測定開始"
                                mnuDataSave.Enabled = True
                                mnuAdjustRtc.Enabled = True
                                mnuBeforeData.Enabled = True
                                mnuDataSave.Text = "測定データ回収"                      '[発展タイプのエラー時のみ回収処理するための対応]2012/01/06 
                            ElseIf FM_SD.R_STATE = "01" Then
                                mnuMesureStart.Text = "測定停止"
                                mnuDataSave.Enabled = False
                                mnuAdjustRtc.Enabled = False
                                mnuBeforeData.Enabled = False
                            ElseIf FM_SD.R_STATE = "02" Then
                                mnuMesureStart.Text = "測定停止"
                                mnuDataSave.Enabled = False
                                mnuAdjustRtc.Enabled = False
                                mnuBeforeData.Enabled = False
                            ElseIf FM_SD.R_STATE = "03" Then
                                mnuMesureStart.Text = "測定停止"
                                mnuDataSave.Enabled = False
                                mnuAdjustRtc.Enabled = False
                                mnuBeforeData.Enabled = False
                            End If
                            Exit For
                        Else
                            S_R_RETRY_CT = S_R_RETRY_CT + 1
                            If S_R_RETRY_CT = 5 Then
                                Call Me.subCennectErrProc()
                                Exit Sub
                            End If
                        End If
                    Next
                    ' The measurement menu is enabled whatever state was read, and the status text
                    ' moves on to collecting sensor information.
                    mnuMesureStart.Enabled = True
                    STATE_TEXT = "センサ情報 収集中"
                    lblState.ForeColor = Color.Black

                    ' The five-minute flag is cleared and its timer restarted, so the periodic
                    ' collection counts from this connection.
                    TIM_5MIN_FLAG = False
                    tim5minutes.Enabled = True

                    '#### センサ情報取得(5分に1度の定期取得項目) #####
                    '最新：センサ補正係数(電極反応物質検出、生物反応物質検出)(VREF)読み込み

                    For i = 1 To 5
                        ' Each value below is copied into its DISP_ field only after its read loop
                        ' ends, and that happens only on success because failure exits the
                        ' handler.
                        If FM_SD.fncVrefR() = "OK" Then
                            Exit For
                        Else
                            S_R_RETRY_CT = S_R_RETRY_CT + 1
                            If S_R_RETRY_CT = 5 Then
                                Call Me.subCennectErrProc()
                                Exit Sub
                            End If
                        End If
                    Next
                    DISP_VREF = FM_SD.VREF

                    '最新：　センサ補正係数(電極反応物質検出)(SPAN_AD)読み込み
                    For i = 1 To 5
                        If FM_SD.fncSpanAdR() = "OK" Then
                            Exit For
                        Else
                            S_R_RETRY_CT = S_R_RETRY_CT + 1
                            If S_R_RETRY_CT = 5 Then
                                Call Me.subCennectErrProc()
                                Exit Sub
                            End If
                        End If
                    Next
                    ' The SPAN correction value is copied for display.
                    DISP_SPAN = FM_SD.R_SPAN_AD


                    '最新：　補正項目(ゼロ点補正信号)(ゼロ点補正係数：ZERO)読み込み
                    For i = 1 To 5
                        If FM_SD.fncZeroAdR() = "OK" Then
                            Exit For
                        Else
                            S_R_RETRY_CT = S_R_RETRY_CT + 1
                            If S_R_RETRY_CT = 5 Then
                                Call Me.subCennectErrProc()
                                Exit Sub
                            End If
                        End If
                    Next
                    ' The ZERO correction value is copied for display.
                    DISP_ZERO = FM_SD.R_ZERO_AD

                    '最新：　センサ作動範囲(L)読み込み
                    For i = 1 To 5
                        If FM_SD.fncScaleLNowR() = "OK" Then
                            Exit For
                        Else
                            S_R_RETRY_CT = S_R_RETRY_CT + 1
                            If S_R_RETRY_CT = 5 Then
                                Call Me.subCennectErrProc()
                                Exit Sub
                            End If
                        End If
                    Next
                    ' The low end of the working range is copied for display.
                    DISP_SCALE_L = FM_SD.R_SCALE_L

                    '最新：　センサ作動範囲(H)読み込み
                    For i = 1 To 5
                        If FM_SD.fncScaleHNowR() = "OK" Then
                            Exit For
                        Else
                            S_R_RETRY_CT = S_R_RETRY_CT + 1
                            If S_R_RETRY_CT = 5 Then
                                Call Me.subCennectErrProc()
                                Exit Sub
                            End If
                        End If
                    Next
                    ' The high end of the working range is copied for display.
                    DISP_SCALE_H = FM_SD.R_SCALE_H

                    'ファームバージョン
                    For i = 1 To 5
                        KEKKA = FM_SD.fncVerR()
                        If FM_SD.fncVerR() = "OK" Then
                            Exit For
                        Else
                            S_R_RETRY_CT = S_R_RETRY_CT + 1
                            If S_R_RETRY_CT = 5 Then
                                Call Me.subCennectErrProc()
                                Exit Sub
                            End If
                        End If
                    Next
                    ' The firmware version string read here decides which of the following reads
                    ' are done.
                    DISP_VER = FM_SD.R_FIRM_VER


                    'ファームバージョンによる対応（ VER 1.0 ）
                    If FM_SD.R_FIRM_VER = "10" Then
                        FM_SD.R_D_OFFSET_P = "+1"
                        FM_SD.R_D_OFFSET = "0"
                        FM_SD.R_D_GAIN = "1" '[ファーム補正前のデータも出荷時のデータに修正][簡易診断][統合オフセット][統合ゲイン]          2019/02/22
                    Else
                        For i = 1 To 5
                            KEKKA = FM_SD.fncDoffsetpR()
                            If KEKKA = "OK" Then
                                Exit For
                            Else
                                S_R_RETRY_CT = S_R_RETRY_CT + 1
                                If S_R_RETRY_CT = 5 Then
                                    Call Me.subCennectErrProc()
                                    Exit Sub
                                End If
                            End If
                        Next

                        For i = 1 To 5
                            KEKKA = FM_SD.fncDoffsetR()
                            If KEKKA = "OK" Then
                                Exit For
                            Else
                                S_R_RETRY_CT = S_R_RETRY_CT + 1
                                If S_R_RETRY_CT = 5 Then
                                    Call Me.subCennectErrProc()
                                    Exit Sub
                                End If
                            End If
                        Next

                        For i = 1 To 5
                            If FM_SD.fncDgainR() = "OK" Then
                                Exit For
                            Else
                                S_R_RETRY_CT = S_R_RETRY_CT + 1
                                If S_R_RETRY_CT = 5 Then
                                    Call Me.subCennectErrProc()
                                    Exit Sub
                                End If
                            End If
                        Next
                    End If
                    ' Versions "10" and "11" read a single TITEN1 value. A numerically larger
                    ' version reads a count followed by indexed pieces. A numeric version below 10
                    ' takes neither branch, and DISP_TITEN1 and DISP_TITEN1_20 are then left
                    ' untouched.
                    If FM_SD.R_FIRM_VER = "10" Or FM_SD.R_FIRM_VER = "11" Then
                        'VER_1_1以前の対応           2019/01/30
                        'LTのプラスチック電極付着防止機能
                        For i = 1 To 5
                            KEKKA = FM_SD.fncTiten1NowR()
                            If FM_SD.fncTiten1NowR() = "OK" Then
                                Exit For
                            Else
                                S_R_RETRY_CT = S_R_RETRY_CT + 1
                                If S_R_RETRY_CT = 5 Then
                                    Call Me.subCennectErrProc()
                                    Exit Sub
                                End If
                            End If
                        Next
                        DISP_TITEN1 = FM_SD.R_TITEN1
                    ElseIf CInt(FM_SD.R_FIRM_VER) > 11 Then
                        For i = 1 To 5
                            KEKKA = FM_SD.fncTiten1_Now_CT_20R()
                            If KEKKA = "OK" Then
                                Exit For
                            Else
                                S_R_RETRY_CT = S_R_RETRY_CT + 1
                                If S_R_RETRY_CT = 5 Then
                                    Call Me.subCennectErrProc()
                                    Exit Sub
                                End If
                            End If
                        Next

                        Dim SOEJI As String
                        Dim TITEN1_20_TEXT As String = ""
                        SOEJI = ""

                        ' Reads R_TITEN1_CT_20 pieces in index order and pads each index to two
                        ' digits (7 → "07", 12 → "12"). The pieces are appended in order into one
                        ' string. A count of 0 skips the loop and leaves the text empty, and the
                        ' upper bound is evaluated once, when the loop starts.
                        For i = 1 To CLng(FM_SD.R_TITEN1_CT_20)
                            If i < 10 Then
                                SOEJI = "0" & i
                            Else
                                SOEJI = CStr(i)
                            End If
                            KEKKA = FM_SD.fncTiten1_Now_20R(SOEJI)
                            If KEKKA = "OK" Then
                                TITEN1_20_TEXT = TITEN1_20_TEXT & FM_SD.R_TITEN1_20_1
                            Else
                                S_R_RETRY_CT = S_R_RETRY_CT + 1
                                If S_R_RETRY_CT = 5 Then
                                    Call Me.subCennectErrProc()
                                    Exit Sub
                                End If
                                ' Decrementing i cancels the coming Next, so the same index is
                                ' requested again. A failed piece therefore retries in place,
                                ' limited only by the shared S_R_RETRY_CT budget.
                                i = i - 1
                            End If
                        Next

                        ' The joined text is written back into FM_SD as well as into its display
                        ' copy.
                        FM_SD.R_TITEN1_20 = TITEN1_20_TEXT
                        DISP_TITEN1_20 = TITEN1_20_TEXT

                    End If

                    '最新：　プラスチック電極付着防止機能2設定時間データデータ読み込み
                    For i = 1 To 5
                        ' The TITEN2 setting is read for every firmware version.
                        KEKKA = FM_SD.fncTiten2NowR()
                        If KEKKA = "OK" Then
                            Exit For
                        Else
                            S_R_RETRY_CT = S_R_RETRY_CT + 1
                            If S_R_RETRY_CT = 5 Then
                                Call Me.subCennectErrProc()
                                Exit Sub
                            End If
                        End If
                    Next
                    DISP_TITEN2 = FM_SD.R_TITEN2


                    '       データ記録時間(データ記録間隔)　読み込み
                    For i = 1 To 5
                        ' The recording interval is the last value read before the connection is
                        ' marked complete.
                        KEKKA = FM_SD.fncIntervalNowR()
                        If KEKKA = "OK" Then
                            Exit For
                        Else
                            S_R_RETRY_CT = S_R_RETRY_CT + 1
                            If S_R_RETRY_CT = 5 Then
                                Call Me.subCennectErrProc()
                                Exit Sub
                            End If
                        End If
                    Next
                    DISP_INTERVAL = FM_SD.R_INTERVAL
                    ' From here the connection counts as established. CONNECT_FLAG True makes the
                    ' next run of this handler take the disconnect branch, and the menu now reads
                    ' "切断".
                    CONNECT_RETRY_CT = 0
                    CONNECT_FLAG = True
                    mnuConnect.Text = "切断"

                    STATE_TEXT = "データ受信中"

                    ' Periodic data reading resumes only after every value above has been
                    ' collected.
                    timDataRead.Enabled = True
                    TIM_DATA_READ_FLAG = True

                    Me.Enabled = True
                Else
                    ' No cradle answered. After the error procedure, the reading and five-minute
                    ' timers and the sensor menus are switched off and the form is unlocked.
                    Call Me.subCennectErrProc()

                    lblState.Text = "クレイドルが未接続です"
                    lblState.ForeColor = Color.Red
                    timDataRead.Enabled = False
                    tim5minutes.Enabled = False
                    mnuMesureStart.Enabled = False
                    mnuAdjustRtc.Enabled = False
                    mnuBeforeData.Enabled = False
                    mnuDataSave.Enabled = False
                    Me.Enabled = True

                End If

            Else

                ' Disconnecting asks first, with No as the default button. timSaveTimeState is
                ' stopped while the dialog is open.
                If CONNECT_FLAG = True Then
                    timSaveTimeState.Enabled = False
                    If MessageBox.Show("切断しますか？",
"確認", MessageBoxButtons.YesNo,
MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                        ' After the disconnect call, every sensor label is reset to "-" and the
                        ' flag and menu text go back to the unconnected state, so the next run
                        ' takes the connect branch.
                        KEKKA = FM_SD.fncDisConnect()
                        lblState.Text = "未接続"
                        timSaveTimeState.Enabled = False
                        lblState.ForeColor = Color.Black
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
                        CONNECT_FLAG = False
                        mnuConnect.Text = "接続"
                        timDataRead.Enabled = False
                        Me.Enabled = True
                        mnuMesureStart.Enabled = False
                        mnuDataSave.Enabled = False
                        mnuSetting.Enabled = True

                        ' The serial port rate returns to 1200 after disconnecting.
                        FM_SD.srlSenser.BaudRate = 1200
                    Else
                        ' On No, the connection is kept and the timers stopped for the wait are
                        ' restarted.
                        timSaveTimeState.Enabled = True
                        timDataRead.Enabled = True
                        Me.Enabled = True
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the same wait-for-read pattern before closing the form. Unlike timConnect_Tick, it does
    ''' not stop timDataRead on waiting ticks.
    ''' </summary>
    Private Sub timEnd_Tick(sender As Object, e As EventArgs) Handles timEnd.Tick
        INT_RETRY_CT = INT_RETRY_CT + 1
        Call Me.subDispYokobouAll()
        ' On the 20th tick the close is abandoned without a message: this timer stops and the
        ' data-read, five-minute and stopwatch timing are restarted, so the form stays open.
        If INT_RETRY_CT = 20 Then
            Me.timEnd.Enabled = False
            FM_MS_SC_SHOW_FLAG = False
            TIM_CONNECT_FLAG = True
            timDataRead.Enabled = True
            TIM_DATA_READ_FLAG = True
            CONNECT_RETRY_CT = 0
            DATAREAD_RETRY_CT = 0
            tim5minutes.Enabled = True
            SW_MAIN.Start()

            Exit Sub
        End If
        ' Once the running read has finished, the status text is set and the form is closed. The
        ' timer is stopped first so it cannot tick again during closing.
        If TIM_DATA_READ_END_FLAG = True Then
            STATE_TEXT = "終了処理中"
            Me.timEnd.Enabled = False
            Me.Close()
            Exit Sub
        End If
    End Sub
End Class
