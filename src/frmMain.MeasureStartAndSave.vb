' Loads a reference atmospheric-pressure CSV into the application data folder and shows its header
' in menu items, and drives starting, stopping and collecting a measurement once a background read
' has finished. The two timer handlers follow one pattern: each tick increments INT_RETRY_CT, and
' they act only once TIM_DATA_READ_END_FLAG is true, giving up on the 20th tick. While talking to
' the sensor through FM_SD they keep timDataRead stopped. Afterwards they set TIM_CONNECT_FLAG and
' TIM_DATA_READ_FLAG, enable tim5minutes and call SW_MAIN.Start to resume polling. The
' reference-data menu items are filled either from the imported file or from a download just saved
' as reference data.
Imports System.IO
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Imports a reference file chosen by the user. Only the first 13 rows are read, and each row
    ''' used below must have at least two fields, because column 1 holds the value for each item.
    ''' </summary>
    Private Sub mnuCopyDeltaAirFromFile_Click(sender As Object, e As EventArgs) Handles mnuCopyDeltaAirFromFile.Click
        Dim OFD As New OpenFileDialog() 'ダイアログ表示
        OFD.Title = "CSVファイル形式で読込"
        OFD.InitialDirectory = "C:\"
        OFD.Filter = "csv files (*.csv)|*.csv|All files (*.*)|*.*"
        OFD.FilterIndex = 1
        OFD.RestoreDirectory = True
        OFD.ShowHelp = False

        If OFD.ShowDialog() = DialogResult.OK Then
            Dim aryFldBuf As New ArrayList
            Dim intLoop As Integer
            Dim strCsvFileName As String

            ' The chosen file is parsed first and copied over the stored reference file only after
            ' its header rows were read, so a file that cannot be read leaves the old reference.
            strCsvFileName = OFD.FileName
            ' Code page 932 is Shift_JIS, so the file is decoded as Japanese text rather than
            ' UTF-8.
            Dim objParser As New Microsoft.VisualBasic.FileIO.TextFieldParser(strCsvFileName, System.Text.Encoding.GetEncoding(932))
            objParser.TextFieldType = FileIO.FieldType.Delimited
            objParser.Delimiters = New String() {","}
            objParser.HasFieldsEnclosedInQuotes = True
            objParser.TrimWhiteSpace = True

            Try
                'csvファイルを１行ずつ処理(先頭行も含む)
                For intLoop = 0 To 12
                    Dim strLine As String()
                    strLine = objParser.ReadFields
                    aryFldBuf.Add(strLine) '行を配列へ追加
                Next
            Catch ex As Exception
                aryFldBuf.Add(Nothing) '読めない行は欠けた行と同じ扱い
            Finally
                objParser.Close()
            End Try
            ' A file with fewer than 13 rows, or with a line that cannot be parsed, is not taken.
            If aryFldBuf(aryFldBuf.Count - 1) Is Nothing Then
                MessageBox.Show(OFD.FileName & "は基準大気圧データとして読み込めません", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            ' Overwrites any earlier reference file. The fixed name under CommonAppDataPath is
            ' where the stored reference is kept.
            System.IO.File.Copy(OFD.FileName, Application.CommonAppDataPath & "\基準大気圧.csv", True)

            ' The row indexes are fixed positions in the header: 1 serial number, 2 and 3 the two
            ' sites, 5 the interval, 8 the water scale, 9 start, 10 stop, 11 data count and 12
            ' stop kind.
            mnuDeltaAirSerial.Text = "製番:" & aryFldBuf(1)(1)

            ' The scale loses its "mH2O" suffix before the test. For example, "00mH2O" becomes
            ' "00" and is labelled as the atmospheric model, while any other value is labelled as
            ' the water-pressure model.
            If Replace(aryFldBuf(8)(1), "mH2O", "") = "00" Then
                mnuDeltaAirType.Text = "型番:RALVONIA-" & Replace(aryFldBuf(8)(1), "mH2O", "") & "M（大気圧用）"
            Else
                mnuDeltaAirType.Text = "型番:RALVONIA-" & Replace(aryFldBuf(8)(1), "mH2O", "") & "M（水圧用）"
            End If

            mnuDeltaAirTiten1.Text = "地点1:" & aryFldBuf(2)(1)
            mnuDeltaAirTiten2.Text = "地点2:" & aryFldBuf(3)(1)
            mnuDeltaAirInterval.Text = "測定間隔:" & aryFldBuf(5)(1)
            mnuDeltaAirStart.Text = "測定開始:" & aryFldBuf(9)(1)
            mnuDeltaAirStop.Text = "測定停止:" & aryFldBuf(10)(1)
            mnuDeltaAirMesCt.Text = "測定データ数:" & aryFldBuf(11)(1)
            mnuDeltaAirStopKind.Text = "停止の種類:" & aryFldBuf(12)(1)
            mnuWaterLevel.Text = "水圧スケール:" & aryFldBuf(8)(1)

            MessageBox.Show(OFD.FileName & "を基準大気圧に設定しました")
        End If
    End Sub
    ''' <summary>
    ''' Truncates toward zero at iDigits decimal places. For example, 1.239 with 2 digits gives
    ''' Floor(123.9)/100 = 1.23, and -1.239 gives Ceiling(-123.9)/100 = -1.23. Zero goes through
    ''' Ceiling and stays 0.
    ''' </summary>
    Public Shared Function ToRoundDown(dValue As Double, iDigits As Integer) As Double
        Dim coef As Double = System.Math.Pow(10, iDigits)
        Return If(dValue > 0, Math.Floor(dValue * coef), Math.Ceiling(dValue * coef)) / coef
    End Function
    ''' <summary>
    ''' Shows a new state message in black and resets every sensor reading label to "-". Stale
    ''' values therefore do not stay on screen while the state changes.
    ''' </summary>
    Private Sub subStateDisp(stateText As String)
        lblState.Text = stateText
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

    End Sub
    ''' <summary>
    ''' Polls until the background read reports completion, then acts on the menu caption. "測定開始"
    ''' reads the sensor's current settings into the FM_MS measurement form. "測定停止" asks for
    ''' confirmation and stops the sensor.
    ''' </summary>
    Private Sub timMesureStart_Tick(sender As Object, e As EventArgs) Handles timMesureStart.Tick
        INT_RETRY_CT = INT_RETRY_CT + 1
        Call subDispYokobouAll()
        ' After 20 ticks without a finished read, the attempt is abandoned and normal polling is
        ' restored before the error is shown. The timer is disabled so the handler does not run
        ' again.
        If INT_RETRY_CT = 20 Then
            FM_MS_SC_SHOW_FLAG = False '測定設定
            TIM_CONNECT_FLAG = True 'CONNECT TRUE
            TIM_DATA_READ_FLAG = True 'データ読込み実行TRUE
            CONNECT_RETRY_CT = 0 'Connectカウントクリア
            DATAREAD_RETRY_CT = 0 'データ読込カウントクリア
            tim5minutes.Enabled = True '5分タイマスタート
            SW_MAIN.Start() '通信開始
            timMesureStart.Enabled = False
            MessageBox.Show("リトライエラー" & vbCr & "再度実行してください", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Both timers are stopped first, so the sensor exchange below is not interrupted by
        ' another tick.
        If TIM_DATA_READ_END_FLAG = True Then
            timDataRead.Enabled = False
            timMesureStart.Enabled = False

            If mnuMesureStart.Text = "測定開始" Then
                STATE_TEXT = "測定前準備中"
                Dim strHour As String
                Dim strMinute As String
                Dim dtNow As Date
                Dim strRet As String
                ' The firmware version must be read first, because the later branches choose the
                ' site-1 format and the form layout from R_FIRM_VER.
                strRet = FM_SD.fncVerR()
                If strRet <> "OK" Then
                    MesureStartErr()
                    Exit Sub
                End If
                ' Versions "10" and "11" store site 1 as a single value for the combo box.
                ' Numerically higher versions use a text of up to 20 characters, read one
                ' character at a time.
                If FM_SD.R_FIRM_VER = "10" Or FM_SD.R_FIRM_VER = "11" Then
                    strRet = FM_SD.fncTiten1NowR()
                    If strRet <> "OK" Then
                        MesureStartErr()
                        Exit Sub
                    End If
                    FM_MS.cmbTiten1.Text = FM_SD.R_TITEN1
                ElseIf CInt(FM_SD.R_FIRM_VER) > 11 Then
                    strRet = FM_SD.fncTiten1_Now_CT_20R()
                    If strRet <> "OK" Then
                        MesureStartErr()
                        Exit Sub
                    End If
                    Dim strTiten1_20 As String = ""
                    Dim wkCt As String
                    ' Firmware above 11 stores site 1 as numbered characters; each position is
                    ' sent as two digits, so 1 becomes "01" and 12 stays "12", and the characters
                    ' are joined in order.
                    For ct As Long = 1 To FM_SD.R_TITEN1_CT_20
                        ' Builds the two-digit index, for example 1 becomes "01" and 12 stays
                        ' "12".
                        If ct < 10 Then
                            wkCt = "0" & ct
                        Else
                            wkCt = ct
                        End If
                        strRet = FM_SD.fncTiten1_Now_20R(wkCt)
                        If strRet = "OK" Then
                            strTiten1_20 = strTiten1_20 & FM_SD.R_TITEN1_20_1
                        Else
                            MesureStartErr()
                            Exit Sub
                        End If
                    Next
                    FM_SD.R_TITEN1_20 = strTiten1_20
                    FM_MS.txtTiten1_20.Text = strTiten1_20
                End If
                strRet = FM_SD.fncTiten2NowR()
                If strRet <> "OK" Then
                    MesureStartErr()
                    Exit Sub
                Else
                    ' The code "00" maps to underwater and "01" to air. Any other code leaves the
                    ' combo box unchanged.
                    If FM_SD.R_TITEN2 = "00" Then
                        FM_MS.cmbTiten2.Text = "水中"
                    ElseIf FM_SD.R_TITEN2 = "01" Then
                        FM_MS.cmbTiten2.Text = "大気"
                    End If
                End If

                strRet = FM_SD.fncIntervalNowR()
                If strRet <> "OK" Then
                    MesureStartErr()
                    Exit Sub
                Else
                    ' R_INTERVAL is in seconds. For example, 600 shows as "10分" and 7200 as "2時間".
                    ' Because "/" is floating division, 90 shows as "1.5分".
                    If CLng(FM_SD.R_INTERVAL) < 3600 Then
                        FM_MS.cmbInterval.Text = CLng(FM_SD.R_INTERVAL) / 60 & "分"
                    ElseIf CLng(FM_SD.R_INTERVAL) >= 3600 Then
                        FM_MS.cmbInterval.Text = CLng(FM_SD.R_INTERVAL) / 3600 & "時間"
                    End If

                End If
                ' A failed time read is the only failure in this branch that restarts the connect
                ' and read flags, the 5-minute timer and SW_MAIN before MesureStartErr is called.
                strRet = FM_SD.fncNowTimeR()
                If strRet <> "OK" Then
                    TIM_CONNECT_FLAG = True 'CONNECT TRUE
                    TIM_DATA_READ_FLAG = True 'データ読込み実行TRUE
                    tim5minutes.Enabled = True '5分タイマスタート
                    SW_MAIN.Start() '通信開始
                    MesureStartErr()
                    Exit Sub
                ElseIf strRet = "OK" Then
                    dtNow = FM_SD.R_NOW_TIME
                    ' Pads a single-digit hour to two characters, for example 7 becomes "07".
                    If Len(CStr(dtNow.Hour)) = 1 Then
                        strHour = "0" & dtNow.Hour
                    Else
                        strHour = dtNow.Hour
                    End If

                    If Len(CStr(dtNow.Minute)) = 1 Then
                        strHour = "0" & dtNow.Minute
                    Else
                        strMinute = dtNow.Minute
                    End If
                    ' Both date pickers are preset to the sensor's clock only for firmware above
                    ' 11, which is also the only case where dtpStart is shown.
                    If CInt(FM_SD.R_FIRM_VER) > 11 Then
                        FM_MS.dtpStart.Value = dtNow '測定開始日時初期設定
                        FM_MS.dtpEnd.Value = dtNow '測定終了日時初期設定
                    End If

                End If
                If CInt(FM_SD.R_FIRM_VER) > 11 Then
                    FM_MS.txtTiten1_20.Visible = True
                    FM_MS.cmbTiten1.Visible = False
                    FM_MS.dtpStart.Visible = True
                    FM_MS.gpbTiten.Text = "地点情報1（半角英数字　最大20文字）"
                ElseIf FM_SD.R_FIRM_VER = "10" Or FM_SD.R_FIRM_VER = "11" Then
                    FM_MS.txtTiten1_20.Visible = False
                    FM_MS.cmbTiten1.Visible = True
                    FM_MS.dtpStart.Visible = False
                    FM_MS.gpbTiten.Text = "地点情報1（A～Z）"
                End If
                ' Each time the form opens, the end condition defaults to "maximum data count".
                ' The menus stay disabled while FM_MS is shown, and SHOWN_FORM records which form
                ' is open.
                FM_MS.rdbEndMaxData.Checked = True
                FM_MS_SC_SHOW_FLAG = True '測定設定
                FM_MS.Show()
                subStateDisp("測定前準備中")
                mnuMesureStart.Enabled = False 'メニュー使用不可
                mnuDataSave.Enabled = False 'メニュー使用不可
                FM_MS.timNowTime.Enabled = True '現在時刻表示タイマスタート
                SHOWN_FORM = FM_MS.Name
            ElseIf mnuMesureStart.Text = "測定停止" Then
                timDataRead.Enabled = False '状態表示タイマストップ
                subStateDisp("測定停止")
                STATE_TEXT = "測定停止"
                ' The default button is No. Whether the user answers Yes or No, execution
                ' continues to the polling restart below; only a failed stop command exits early.
                If MessageBox.Show("測定停止しますか？", "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                    STATE_TEXT = "データ受信中"
                    If FM_SD.fncMesStopW() <> "OK" Then
                        MessageBox.Show("センサと通信出来ません。再度センサをクレイドルに挿し直して下さい。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        TIM_CONNECT_FLAG = True 'CONNECT TRUE
                        timDataRead.Enabled = True '状態表示タイマ再開
                        TIM_DATA_READ_FLAG = True 'データ読込み実行TRUE
                        tim5minutes.Enabled = True '5分タイマスタート
                        SW_MAIN.Start() '通信開始
                        MesureStartErr()
                        Exit Sub
                    Else
                        ' After a successful stop, the start/stop menu stays disabled until a
                        ' later state update enables it again.
                        mnuMesureStart.Enabled = False 'メニュー使用不可


                    End If
                End If
                ' Resumes background reading and re-enables the settings menu after the stop
                ' prompt.
                STATE_TEXT = "データ受信中"
                TIM_CONNECT_FLAG = True 'CONNECT TRUE
                timDataRead.Enabled = True '状態表示タイマ再開
                TIM_DATA_READ_FLAG = True 'データ読込み実行TRUE
                tim5minutes.Enabled = True '5分タイマスタート
                mnuSetting.Enabled = True '設定メニュー使用可
                SW_MAIN.Start() '通信開始

            End If
        End If
    End Sub
    ''' <summary>
    ''' Collects measurement data after the background read finishes. It checks that the sensor is
    ''' ready, decides whether the data is corrected with or saved as reference data, saves it with
    ''' up to three attempts, and then restores polling and shows the result.
    ''' </summary>
    Private Sub timDataSave_Tick(sender As Object, e As EventArgs) Handles timDataSave.Tick
        INT_RETRY_CT = INT_RETRY_CT + 1
        Call subDispYokobouAll()
        ' This is the same 20-tick limit as the start handler. The form, disabled while the
        ' collection runs, is re-enabled here.
        If INT_RETRY_CT = 20 Then
            TIM_CONNECT_FLAG = True 'CONNECT TRUE
            timDataRead.Enabled = True '状態表示タイマ再開
            TIM_DATA_READ_FLAG = True 'データ読込み実行TRUE
            tim5minutes.Enabled = True '5分タイマスタート
            SW_MAIN.Start() '通信開始
            Me.Enabled = True
            CONNECT_RETRY_CT = 0 'Connectカウントクリア
            DATAREAD_RETRY_CT = 0 'データ読込カウントクリア
            timDataSave.Enabled = False
            '保存のタイマは使用せず
            MessageBox.Show("リトライエラー" & vbCr & "再度実行してください", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If TIM_DATA_READ_END_FLAG = True Then
            timDataSave.Enabled = False '状態表示タイマストップ
            timDataRead.Enabled = False '状態表示タイマストップ
            subStateDisp("測定データ回収")
            Dim Rtn As String
            Rtn = FM_SD.fncWriteBeforeChk() '読み出し処理
            STATE_TEXT = "保存中"
            Dim strMes As String
            Dim strMesFix As String
            ' Each of the three readiness errors shows its own message, restores polling,
            ' re-enables the form and leaves without saving. Any other result continues to the
            ' save.
            If Rtn = "PORT_OPEN_ERR" Then
                MessageBox.Show("通信エラー" & vbCr & "PCとクレイドルを接続してください", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                TIM_CONNECT_FLAG = True 'CONNECT TRUE
                timDataRead.Enabled = True '状態表示タイマ再開
                TIM_DATA_READ_FLAG = True 'データ読込み実行TRUE
                tim5minutes.Enabled = True '5分タイマスタート
                lblState.Text = "-"
                SW_MAIN.Start() '通信開始
                STATE_TEXT = "データ受信中"
                Me.Enabled = True
                Exit Sub
            ElseIf Rtn = "CONNECT_ERR" Then
                MessageBox.Show("通信エラー" & vbCr & "再度センサをクレイドルへ挿し直して下さい", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                TIM_CONNECT_FLAG = True 'CONNECT TRUE
                timDataRead.Enabled = True '状態表示タイマ再開
                TIM_DATA_READ_FLAG = True 'データ読込み実行TRUE
                tim5minutes.Enabled = True '5分タイマスタート
                lblState.Text = "-"
                SW_MAIN.Start() '通信開始
                STATE_TEXT = "データ受信中"
                Me.Enabled = True
                Exit Sub
            ElseIf Rtn = "STOP_ERR" Then
                MessageBox.Show("「測定停止」してから再度データ回収を行ってください。", "警告", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                TIM_CONNECT_FLAG = True 'CONNECT TRUE
                timDataRead.Enabled = True '状態表示タイマ再開
                TIM_DATA_READ_FLAG = True 'データ読込み実行TRUE
                tim5minutes.Enabled = True '5分タイマスタート
                lblState.Text = "-"
                SW_MAIN.Start() '通信開始
                STATE_TEXT = "データ受信中"
                Me.Enabled = True
                Exit Sub

            End If

            ' The reference-save flag is cleared first, so it is true only after an explicit Yes
            ' below.
            FM_SD.DELTA_AIR_SAVE_MODE_FLAG = False
            Dim dret As DialogResult
            ' In reference mode the user first chooses whether to store this download as reference
            ' data. Declining leads to a second choice: whether to correct the data with the
            ' existing reference. Outside reference mode both flags are cleared and a plain save
            ' is done.
            If DELTA_AIR_RUN_FLAG Then    '基準大気圧データモードか通常モードか
                dret = MessageBox.Show("このデータを基準大気圧データに設定しますか？", "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
                If dret = System.Windows.Forms.DialogResult.Yes Then
                    FM_SD.DELTA_AIR_SAVE_MODE_FLAG = True
                    strMesFix = vbCr & "基準大気圧データに保存しました。" & vbCr & "この基準大気圧データを使用して大気圧補正を行いたい場合は" &
                                    vbCr & "再度「測定データ回収」を行い、「大気圧補正をする」を選択してください。"
                Else
                    FM_SD.DELTA_AIR_SAVE_MODE_FLAG = False
                    dret = MessageBox.Show("基準大気圧データを使用して、大気圧補正の計算をしますか？", "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
                    If dret = System.Windows.Forms.DialogResult.Yes Then
                        FM_SD.DELTA_AIR_CALC_FLAG = True
                        strMesFix = "基準大気圧データで大気圧補正をして、データ保存しました。"
                    Else
                        FM_SD.DELTA_AIR_CALC_FLAG = False
                        strMesFix = "データを保存しました。"
                    End If
                End If
            ElseIf DELTA_AIR_RUN_FLAG = False Then
                FM_SD.DELTA_AIR_SAVE_MODE_FLAG = False
                FM_SD.DELTA_AIR_CALC_FLAG = False
                strMesFix = "データを保存しました。"
            End If

            RETRY_FLAG = True
            ' Tries fncSaveCsv up to three times. "OK" ends the loop with the success message. The
            ' cancel code "fncDataSaveShow" restores polling and leaves at once. Any other code is
            ' kept as a message and retried, so after three failures strMes holds the last error,
            ' for example "... リトライ回数=3".
            For iCt As Integer = 1 To 3
                Rtn = FM_SD.fncSaveCsv(False) '保存処理
                If Rtn = "OK" Then
                    strMes = strMesFix
                    Exit For
                Else
                    RETRY_FLAG = False
                    If Rtn = "fncDataSaveShow" Then    'キャンセル
                        TIM_CONNECT_FLAG = True 'CONNECT TRUE
                        timDataRead.Enabled = True '状態表示タイマ再開
                        TIM_DATA_READ_FLAG = True 'データ読込み実行TRUE
                        tim5minutes.Enabled = True '5分タイマスタート
                        lblState.Text = "-"
                        SW_MAIN.Start() '通信開始
                        STATE_TEXT = "データ受信中"
                        Me.Enabled = True
                        Exit Sub
                    ElseIf Rtn = "KIJUN_ERR" Then
                        strMes = "基準大気圧データがありません。"
                    ElseIf Rtn = "SAVE_FILE_OPEN_ERR" Then 'ファイルオープンエラー
                        strMes = "測定ファイルに書き込めません"
                    ElseIf Rtn = "KIJUN_FILE_OPEN_ERR" Then
                        strMes = "基準大気圧ファイルに書き込めません"
                    ElseIf Rtn = "MESURE_ZERO" Then
                        strMes = "測定データがありません"
                    Else    'その他のエラー
                        strMes = "データ通信エラー " & Rtn & " リトライ回数=" & iCt
                    End If
                End If
            Next

            ' The directory from FM_SD is written to the ini file whether or not the save
            ' succeeded.
            Call IniWrite("Setting", "IniDirectory", FM_SD.INI_DIRECTORY)

            ' When the download was kept as reference data, the menu items mirror its header from
            ' FM_SD, the same items the file import fills from CSV rows.
            If FM_SD.DELTA_AIR_SAVE_MODE_FLAG Then
                mnuDeltaAirSerial.Text = "製番:" & FM_SD.R_SERIAL_NO
                If FM_SD.R_WATER_LEVEL = "00" Then
                    mnuDeltaAirType.Text = "型番:RALVONIA-" & FM_SD.R_WATER_LEVEL & "M（大気圧用）"
                Else
                    mnuDeltaAirType.Text = "型番:RALVONIA-" & FM_SD.R_WATER_LEVEL & "M（水圧用）"
                End If
                If FM_SD.R_FIRM_VER = "10" Or FM_SD.R_FIRM_VER = "11" Then
                    mnuDeltaAirTiten1.Text = "地点1：" & FM_SD.R_TITEN1
                Else
                    If CInt(FM_SD.R_FIRM_VER) > 11 Then
                        mnuDeltaAirTiten1.Text = "地点1：" & FM_SD.R_TITEN1_20
                    End If
                End If
                If FM_SD.R_TITEN2 = "00" Then
                    mnuDeltaAirTiten2.Text = "地点2：" & "水中"
                ElseIf FM_SD.R_TITEN2 = "01" Then
                    mnuDeltaAirTiten2.Text = "地点2：" & "大気"
                End If
                mnuWaterLevel.Text = "水圧スケール：" & FM_SD.R_WATER_LEVEL
                ' The interval is shown in the largest unit that fits. For example, 30 shows as
                ' "30sec", 300 as "5min" and 7200 as "2hour".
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

            ' Polling is restored after every path that reaches this point, including failed
            ' saves, before the result message is shown.
            TIM_CONNECT_FLAG = True 'CONNECT TRUE
            timDataRead.Enabled = True '状態表示タイマ再開
            TIM_DATA_READ_FLAG = True 'データ読込み実行TRUE
            tim5minutes.Enabled = True '5分タイマスタート
            lblState.Text = "-"
            SW_MAIN.Start() '通信開始

            Me.Enabled = True

            FM_SDIG.Hide()
            STATE_TEXT = "データ受信中"
            Me.Enabled = True
            ' The measurement, collection and settings menus are disabled here and stay disabled
            ' until a later state update enables them again.
            mnuMesureStart.Enabled = False 'メニュー使用不可
            mnuDataSave.Enabled = False 'メニュー使用不可
            mnuSetting.Enabled = False
            MessageBox.Show(strMes, "確認", MessageBoxButtons.OK, MessageBoxIcon.None)
        End If
    End Sub
End Class
