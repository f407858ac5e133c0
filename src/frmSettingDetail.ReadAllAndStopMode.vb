' Reads a sensor's settings over the serial link into this form's labels, starts and stops its
' measurement, and provides read and write helpers for the stop mode, stop count, stop date and
' stop time. Each helper sends commands through fncCmdSend and returns "OK" or that call's error
' text; on success the reply is in REC_232C_DATA and is parsed into a shared R_ field that callers
' read afterwards. The read button handler chains these helpers in a fixed order and shows each
' value as it arrives. It stops at the first failure, except in the last few reads. The stop-mode,
' stop-count, stop-date and stop-time writers each read the item back and compare the echoed
' digits, returning a COMP_ERR text on a mismatch. The firmware version ("10", "11" or above 11)
' selects which commands and reply layouts the later steps use.
Partial Public Class frmSettingDetail
    Inherits Form

    Private Sub btnSenserSettingRead_Click(sender As Object, e As EventArgs) Handles btnSenserSettingRead.Click
        Dim DUM As String = ""

        Dim WK_TEXT As String
        Dim SET_TIME As String

        Dim START_TIME_H As String
        Dim START_TIME_M As String

        Dim LOOP_CT As Long

        ' Every result label is blanked first so that, after a failed read, values from an earlier
        ' run are not mixed with new ones. Labels after the failing step stay empty.
        lblVerR.Text = ""
        lblSerR.Text = ""
        lblTitenR.Text = ""
        lblTiten2R.Text = ""
        lblNowTimeR.Text = ""
        lblReserveR.Text = ""
        lblStatesR.Text = ""
        lblMesCtR.Text = ""
        lblNowMemoryR.Text = ""
        lblBatR.Text = ""
        lblIntervalR.Text = ""
        lblScaleLR.Text = ""
        lblScaleHR.Text = ""
        lblTotalCtR.Text = ""
        lblVrefR.Text = ""
        lblZeroR.Text = ""
        lblSpanR.Text = ""
        lblMesureStart.Text = ""
        lblMesureStop.Text = ""
        lblWaterLevelR.Text = ""
        lblTiten_20R.Text = ""

        ' The button stays disabled while the device is being queried, so a second click cannot
        ' start an overlapping command sequence. Every Exit Sub below re-enables it, as does the
        ' final line.
        btnSenserSettingRead.Enabled = False

        ''----------------------------------------------------------------------
        ''ステージ(チェック用)
        DUM = fncReadBeforeChk()
        ' fncReadBeforeChk must succeed before any command is sent. Its return text is not shown
        ' anywhere, so a failure here only re-enables the button.
        If DUM <> "OK" Then
            btnSenserSettingRead.Enabled = True
            Exit Sub
        End If


        ''----------------------------------------------------------------------
        ''ver
        DUM = fncVerR()
        If DUM = "OK" Then
            ' R_FIRM_VER is two digits, so "12" is shown as "Ver 1.2". Later steps compare this
            ' same value to choose the command set, which is why the version is read before
            ' anything else.
            lblVerR.Text = "Ver " & R_FIRM_VER.Substring(0, 1) & "." & R_FIRM_VER.Substring(1, 1)
        Else
            lblVerR.Text = DUM
            btnSenserSettingRead.Enabled = True
            Exit Sub
        End If

        ''----------------------------------------------------------------------
        ''ser
        DUM = fncSerR()
        If DUM = "OK" Then
            lblSerR.Text = R_SERIAL_NO
        Else
            lblSerR.Text = DUM
            btnSenserSettingRead.Enabled = True
            Exit Sub
        End If

        ''----------------------------------------------------------------------
        ''点数
        If R_FIRM_VER = "10" Or R_FIRM_VER = "11" Then
            lblTiten_20R.Visible = False
            lblTitenR.Visible = True
            DUM = fncTiten1NowR()
            If DUM = "OK" Then
                lblTitenR.Text = R_TITEN1
            Else
                lblTitenR.Text = DUM
                btnSenserSettingRead.Enabled = True
                Exit Sub
            End If
        ElseIf CInt(frmMain.FM_SD.R_FIRM_VER) > 11 Then
            Dim SOUTEN As String

            ' fncTiten1_Now_CT_20R fills R_TITEN1_CT_20, the number of entries the loop below
            ' requests.
            DUM = fncTiten1_Now_CT_20R()
            If DUM <> "OK" Then
                lblTitenR.Text = DUM
                btnSenserSettingRead.Enabled = True
                Exit Sub
            End If
            SOUTEN = ""
            ' Indexes start at 1 and are zero-padded: 1 becomes "01", 12 stays "12". A count of zero
            ' leaves the result empty.
            For LOOP_CT = 1 To R_TITEN1_CT_20
                If LOOP_CT < 10 Then
                    WK_TEXT = "0" & LOOP_CT
                Else
                    WK_TEXT = LOOP_CT
                End If

                ' Each successful indexed read leaves one entry in R_TITEN1_20_1, and the entries
                ' are appended in index order. The joined text is stored in R_TITEN1_20 and shown
                ' in lblTiten_20R. A failure at any index abandons the whole read.
                DUM = fncTiten1_Now_20R(WK_TEXT)
                If DUM = "OK" Then
                    SOUTEN += R_TITEN1_20_1
                Else
                    lblTitenR.Text = DUM
                    btnSenserSettingRead.Enabled = True
                    Exit Sub
                End If
            Next
            R_TITEN1_20 = SOUTEN
            lblTiten_20R.Text = SOUTEN
        End If


        ''----------------------------------------------------------------------
        ''点数2
        DUM = fncTiten2NowR()
        If DUM = "OK" Then
            ' "00" is shown as underwater and "01" as atmosphere. Any other code leaves the label
            ' blank. A failed read shows "NG" instead of the returned error text.
            If R_TITEN2 = "00" Then
                lblTiten2R.Text = "水中"
            ElseIf R_TITEN2 = "01" Then
                lblTiten2R.Text = "大気"
            End If
        Else
            lblTiten2R.Text = "NG"
            btnSenserSettingRead.Enabled = True
            Exit Sub
        End If

        ''----------------------------------------------------------------------
        ''現在時間
        DUM = fncNowTimeR()
        If DUM = "OK" Then
            lblNowTimeR.Text = R_NOW_TIME
        Else
            lblNowTimeR.Text = DUM
            btnSenserSettingRead.Enabled = True
            Exit Sub
        End If

        ''----------------------------------------------------------------------
        ''予約
        DUM = fncStartStopStateR()
        If DUM = "OK" Then
            lblReserveR.Text = R_RESERVE_TIME
        Else
            lblReserveR.Text = DUM
            btnSenserSettingRead.Enabled = True
            Exit Sub
        End If

        ''----------------------------------------------------------------------
        ''測定中かどうか
        DUM = fncStateAndReservTimeR()
        ' This first status pass writes lblStatesR. For version "10", "11" or above 11, the block
        ' after it calls fncStateAndReservTimeR again and replaces the text. A failure here is not
        ' reported; the second pass reports it.
        If DUM = "OK" Then
            If R_STATE = "00" Then
                ''状態 00:停止中
                lblStatesR.Text = "停止中"

            ElseIf R_STATE = "01" Then
                ''状態 01:測定中
                lblStatesR.Text = "測定中"

            ElseIf R_STATE = "02" Then
                ''状態 02:予約中
                lblStatesR.Text = "予約中 "
                ' R_RESERVE_TIME begins with HHMM, so "0830" becomes "08:30".
                START_TIME_H = R_RESERVE_TIME.Substring(0, 2)
                START_TIME_M = R_RESERVE_TIME.Substring(2, 2)
                SET_TIME = START_TIME_H & ":" & START_TIME_M

                If CInt(frmMain.FM_SD.R_FIRM_VER) > 11 Then
                    ''予約日
                    DUM = fncReservYmdR()
                    If DUM = "OK" Then
                        Dim RESERVE_YMD As String
                        Dim RESERVE_YMDT As String

                        ' R_RESERVE_YMD is YYMMDD with a two-digit year, which is expanded by
                        ' prefixing "20" and adding slashes, giving "20YY/MM/DD".
                        RESERVE_YMDT = "20" & R_RESERVE_YMD.Substring(0, 2) & "/" & R_RESERVE_YMD.Substring(2, 2) & "/" & R_RESERVE_YMD.Substring(4, 2)

                        RESERVE_YMD = lblStatesR.Text & " " & RESERVE_YMDT & " " & SET_TIME
                        lblStatesR.Text = RESERVE_YMD
                    Else
                        lblStatesR.Text = DUM
                        btnSenserSettingRead.Enabled = True
                        Exit Sub
                    End If
                End If

            ElseIf R_STATE = "03" Then
                ''状態 03:測定中
                lblStatesR.Text = "測定中"
            End If
        End If

        ' Old firmware shows only a reservation time. Newer firmware also reads the reservation
        ' date. In both cases the text replaces what the first pass wrote.
        If R_FIRM_VER = "10" Or R_FIRM_VER = "11" Then
            ''----------------------------------------------------------------------
            ''測定中かどうか
            DUM = fncStateAndReservTimeR()
            If DUM = "OK" Then
                Select Case R_STATE
                    Case "00"
                        ''状態 00:停止中
                        lblStatesR.Text = "予約なし停止中"
                    Case "01"
                        ''状態 01:測定中
                        lblStatesR.Text = "予約なし測定中"
                    Case "02"
                        ''状態 02:予約中
                        lblStatesR.Text = "予約あり時間まで待機中 " &
                       R_RESERVE_TIME.Substring(0, 2) & ":" &
                       R_RESERVE_TIME.Substring(2, 2) & "開始"
                    Case "03"
                        ''状態 03:測定中
                        lblStatesR.Text = "予約あり測定中 " &
                       R_RESERVE_TIME.Substring(0, 2) & ":" &
                       R_RESERVE_TIME.Substring(2, 2) & "開始"
                End Select
            Else
                lblStatesR.Text = DUM
                btnSenserSettingRead.Enabled = True
                Exit Sub
            End If
        ElseIf CInt(frmMain.FM_SD.R_FIRM_VER) > 11 Then
            ''----------------------------------------------------------------------
            ''測定中かどうか
            DUM = fncStateAndReservTimeR()
            If DUM = "OK" Then
                Dim RESERVE_YMD As String
                Dim RESERVE_HM_TEXT As String

                RESERVE_YMD = ""
                RESERVE_HM_TEXT = ""
                ' RESERVE_HM_TEXT is filled only for states "02" and "03". The date read below
                ' runs for every state, so stopped or running states still get a date appended,
                ' followed by an empty time part.
                Select Case R_STATE
                    Case "00"
                        ''状態 00:停止中
                        lblStatesR.Text = "予約なし停止中"
                    Case "01"
                        ''状態 01:測定中
                        lblStatesR.Text = "予約なし測定中"
                    Case "02"
                        ''状態 02:予約中
                        lblStatesR.Text = "予約あり時間まで待機中 "
                        RESERVE_HM_TEXT = R_RESERVE_TIME.Substring(0, 2) & ":" & R_RESERVE_TIME.Substring(2, 2) & "開始"
                    Case "03"
                        ''状態 03:測定中
                        lblStatesR.Text = "予約あり測定中 "
                        RESERVE_HM_TEXT = R_RESERVE_TIME.Substring(0, 2) & ":" & R_RESERVE_TIME.Substring(2, 2) & "開始"
                End Select
                ''予約日
                DUM = fncReservYmdR()
                If DUM = "OK" Then
                    RESERVE_YMD = "20" & R_RESERVE_YMD.Substring(0, 2) & "/" & R_RESERVE_YMD.Substring(2, 2) & "/" & R_RESERVE_YMD.Substring(4, 2)
                    lblStatesR.Text = lblStatesR.Text & " " & RESERVE_YMD & " " & RESERVE_HM_TEXT
                Else
                    lblStatesR.Text = DUM
                    btnSenserSettingRead.Enabled = True
                    Exit Sub
                End If
            Else
                lblStatesR.Text = DUM
                btnSenserSettingRead.Enabled = True
                Exit Sub
            End If
        End If


        ''-------------------------------------------------------------------
        ''測定数
        DUM = fncMesCtRamR()
        If DUM = "OK" Then
            lblMesCtR.Text = R_MES_CT
        Else
            lblMesCtR.Text = DUM
            btnSenserSettingRead.Enabled = True
            Exit Sub
        End If

        ''-------------------------------------------------------------------
        ''現在のメモリー
        DUM = fncNowMemoryR()
        If DUM = "OK" Then
            lblNowMemoryR.Text = R_NOW_MEMORY
        Else
            lblNowMemoryR.Text = DUM
            btnSenserSettingRead.Enabled = True
            Exit Sub
        End If

        ''-------------------------------------------------------------------
        ''バッテリー
        DUM = fncBatR()
        If DUM = "OK" Then
            If R_NOW_BAT = "OK" Then
                lblBatR.Text = "NORMAL"
            Else
                lblBatR.Text = "LOW_BAT"
            End If
        Else
            lblBatR.Text = DUM
            btnSenserSettingRead.Enabled = True
            Exit Sub
        End If

        ''-------------------------------------------------------------------
        ''時間間隔
        DUM = fncIntervalNowR()
        If DUM = "OK" Then
            '秒に
            If CLng(R_INTERVAL) < 60 Then
                lblIntervalR.Text = R_INTERVAL & "sec"
            ElseIf CLng(R_INTERVAL) < 3600 Then
                lblIntervalR.Text = CLng(R_INTERVAL) / 60 & "min"
            ElseIf CLng(R_INTERVAL) >= 3600 Then
                lblIntervalR.Text = CLng(R_INTERVAL) / 3600 & "hour"
            End If
        Else
            lblIntervalR.Text = DUM
            btnSenserSettingRead.Enabled = True
            Exit Sub
        End If


        ''-------------------------------------------------------------------
        ''スケールL（下）
        'R_SCALE_L
        DUM = fncScaleLNowR()
        If DUM = "OK" Then
            lblScaleLR.Text = R_SCALE_L
        Else
            lblScaleLR.Text = DUM
            btnSenserSettingRead.Enabled = True
            Exit Sub
        End If

        ''-------------------------------------------------------------------
        ''スケールH（上）
        'R_SCALE_H
        DUM = fncScaleHNowR()
        If DUM = "OK" Then
            lblScaleHR.Text = R_SCALE_H
        Else
            lblScaleHR.Text = DUM
            btnSenserSettingRead.Enabled = True
            Exit Sub
        End If

        ''-------------------------------------------------------------------
        ''トータルカウント数
        'R_TOTAL_CT
        DUM = fncTotalCtR()
        If DUM = "OK" Then
            lblTotalCtR.Text = R_TOTAL_CT
        Else
            lblTotalCtR.Text = DUM
            btnSenserSettingRead.Enabled = True
            Exit Sub
        End If
        ''-------------------------------------------------------------------
        ''VREF
        DUM = fncVrefR()
        If DUM = "OK" Then
            lblVrefR.Text = VREF
        Else
            lblVrefR.Text = DUM
            btnSenserSettingRead.Enabled = True
            Exit Sub
        End If
        ''-------------------------------------------------------------------
        ''ZERO値
        DUM = fncZeroAdR()
        If DUM = "OK" Then
            ' The zero and span values are shown with four decimals, so 0.5 becomes "0.5000".
            lblZeroR.Text = Format(CDbl(R_ZERO_AD), "0.0000")
        Else
            lblZeroR.Text = DUM
            btnSenserSettingRead.Enabled = True
            Exit Sub
        End If
        ''-------------------------------------------------------------------
        ''SPAN値
        DUM = fncSpanAdR()
        If DUM = "OK" Then
            lblSpanR.Text = Format(CDbl(R_SPAN_AD), "0.0000")
        Else
            lblSpanR.Text = DUM
            btnSenserSettingRead.Enabled = True
            Exit Sub
        End If
        ''-------------------------------------------------------------------
        ''測定開始日付
        'R_MES_START_DATE
        DUM = fncMesStartDateNowR()
        If DUM = "OK" Then
            ' WK_TEXT holds the start date until the start time arrives; the label then shows
            ' "date time".
            WK_TEXT = R_MES_START_DATE

            '基本設定にある時分
            'R_MES_START_TIME
        Else
            lblMesureStart.Text = DUM
            btnSenserSettingRead.Enabled = True
            Exit Sub
        End If

        DUM = fncMesStartTimeNowR()
        If DUM = "OK" Then
            lblMesureStart.Text = WK_TEXT & " " & R_MES_START_TIME
        Else
            lblMesureStart.Text = DUM
            btnSenserSettingRead.Enabled = True
            Exit Sub
        End If
        ''-------------------------------------------------------------------
        ''測定停止日付

        If R_STATE = "00" Or R_STATE = "02" Then
            'R_MES_STOP_DATE
            DUM = fncMesStopDateNowR()
            If DUM = "OK" Then
                WK_TEXT = R_MES_STOP_DATE

                '基本設定にある時分
                'R_MES_STOP_TIME
            Else
                lblMesureStop.Text = DUM
                btnSenserSettingRead.Enabled = True
                Exit Sub
            End If
            DUM = fncMesStopTimeNowR()
            If DUM = "OK" Then
                lblMesureStop.Text = WK_TEXT & " " & R_MES_STOP_TIME
            Else
                lblMesureStop.Text = DUM
                btnSenserSettingRead.Enabled = True
                Exit Sub
            End If
        Else
            lblMesureStop.Text = "測定中"
        End If

        ''-------------------------------------------------------------------
        ''時刻合わせ日付
        'R_RTC_SET_DATE
        DUM = fncRtcSetDate()
        If DUM = "OK" Then
            lblRtcSetDate.Text = R_RTC_SET_DATE
        Else
            lblRtcSetDate.Text = DUM
        End If

        ''-------------------------------------------------------------------
        '' Water_level    | 水位
        DUM = fncWaterLevelNowR()
        If DUM = "OK" Then
            lblWaterLevelR.Text = R_WATER_LEVEL
        Else
            lblWaterLevelR.Text = DUM
        End If

        ''-------------------------------------------------------------------
        ''BAT_Level
        DUM = fncBattLevelR()
        If DUM = "OK" Then
            lblBatLevel.Text = R_BAT_LEVEL
        Else
            lblBatLevel.Text = DUM
        End If

        ''-------------------------------------------------------------------
        ''d_gain
        DUM = fncDgainR()
        If DUM = "OK" Then
            lblDgain.Text = R_D_GAIN
        Else
            lblDgain.Text = DUM
        End If

        ''-------------------------------------------------------------------
        ''D_OFFSET
        DUM = fncDoffsetpR()
        ' A sign read error is written to lblDoffset but remains only until the offset read below
        ' writes the label again. A failed sign read leaves R_D_OFFSET_P at its earlier value.
        If DUM <> "OK" Then
            lblDoffset.Text = DUM
        End If

        DUM = fncDoffsetR()
        If DUM = "OK" Then
            ' The signed offset is the sign times the magnitude: R_D_OFFSET_P "-1" converts to -1,
            ' so a magnitude of 1.0 is shown as -1.
            lblDoffset.Text = CLng(R_D_OFFSET_P) * R_D_OFFSET
        Else
            lblDoffset.Text = DUM
        End If


        btnSenserSettingRead.Enabled = True

    End Sub
    ''----------------------------------------------------------------------
    ''D_OFFSET_P
    Public Function fncDoffsetpR() As String
        Dim OKNG As String

        ' The three "00" bytes are payload placeholders for a read command. The reply layout is
        ' fixed by the command code.
        OKNG = fncCmdSend(HEX_STX, HEX_D_OFFSET_P_R, "00", "00", "00", REC_DATA_BYTE)

        If OKNG <> "OK" Then
            fncDoffsetpR = OKNG
            Exit Function
        End If
        OKNG = REC_232C_DATA
        ' The first reply byte encodes the sign: "00" means "+1" and "01" means "-1". Any other
        ' code leaves R_D_OFFSET_P unchanged, but the function still returns "OK".
        If OKNG.Substring(0, 2) = "00" Then
            R_D_OFFSET_P = "+1"
        ElseIf OKNG.Substring(0, 2) = "01" Then
            R_D_OFFSET_P = "-1"
        End If

        fncDoffsetpR = "OK"
    End Function
    ''----------------------------------------------------------------------
    ''D_OFFSET
    Public Function fncDoffsetR() As String
        Dim OKNG As String

        OKNG = fncCmdSend(HEX_STX, HEX_D_OFFSET_R, "00", "00", "00", REC_DATA_BYTE)

        If OKNG <> "OK" Then
            fncDoffsetR = OKNG
            Exit Function
        End If
        OKNG = REC_232C_DATA

        ' The first six hex digits are an unsigned count scaled by 100000, so "0186A0" (100000)
        ' gives 1.0.
        R_D_OFFSET = CInt("&H" & OKNG.Substring(0, 6)) / 100000

        fncDoffsetR = "OK"
    End Function
    ''----------------------------------------------------------------------
    ''D_GAIN
    Public Function fncDgainR() As String
        Dim OKNG As String

        OKNG = fncCmdSend(HEX_STX, HEX_D_GAIN_R, "00", "00", "00", REC_DATA_BYTE)

        If OKNG <> "OK" Then
            fncDgainR = OKNG
            Exit Function
        End If
        OKNG = REC_232C_DATA

        ' Same encoding as the offset: six hex digits divided by 100000.
        R_D_GAIN = CInt("&H" & OKNG.Substring(0, 6)) / 100000

        fncDgainR = "OK"
    End Function
    ''----------------------------------------------------------------------
    ''VREF
    Public Function fncVrefR() As String
        Dim OKNG As String

        OKNG = fncCmdSend(HEX_STX, HEX_VREF_R, "00", "00", "00", REC_DATA_BYTE)

        If OKNG <> "OK" Then
            fncVrefR = OKNG
            Exit Function
        End If
        OKNG = REC_232C_DATA

        ' Four hex digits scaled by 1000, so "0CE4" (3300) gives 3.3.
        VREF = CInt("&H" & OKNG.Substring(0, 4)) / 1000

        fncVrefR = "OK"
    End Function

    Private Sub btnMesStart_Click(sender As Object, e As EventArgs) Handles btnMesStart.Click
        Dim DUM As String

        ' The button stays off during the write. It is re-enabled only when the start fails, so
        ' after a successful start only btnMesStop can be clicked.
        btnMesStart.Enabled = False

        ''----------------------------------------------------------------------
        ''書き込む前のチェック
        DUM = fncWriteBeforeChk()
        If DUM = "OK" Then
            DUM = fncMesStartW()
            If DUM = "OK" Then
                btnMesStart.Enabled = False
                btnMesStop.Enabled = True
            Else
                btnMesStart.Enabled = True
            End If
            lblMesStartOkNg.Text = DUM
        Else
            lblMesStartOkNg.Text = DUM
            btnMesStart.Enabled = True
            Exit Sub
        End If

    End Sub

    ''----------------------------------------------------------------------
    ''ストップモード読み込み
    Public Function fncStopModeR() As String
        Dim OKNG As String
        Dim WK As String

        OKNG = fncCmdSend(HEX_STX, HEX_STOP_MODE_R, "00", "00", "00", REC_DATA_BYTE)

        If OKNG <> "OK" Then
            fncStopModeR = OKNG
            Exit Function
        End If
        WK = REC_232C_DATA
        ' Only the first reply byte is kept. It holds the mode with its leading "0", so "01..."
        ' becomes "01".
        WK = WK.Substring(0, 2) '0が前に入っているのをカットする
        R_STOP_MODE = WK
        fncStopModeR = "OK"

    End Function
    ''----------------------------------------------------------------------
    ''ストップモード書く
    Public Function fncStopModeW(WK_DATA As String) As String

        Dim OKNG As String
        Dim WK As String

        ' The mode is sent as a two-character byte by prefixing "0", so "1" becomes "01". The same
        ' padded value is later compared with the read-back.
        WK = "0" & WK_DATA

        OKNG = fncCmdSend(HEX_STX, HEX_STOP_MODE_W, WK, "00", "00", REC_DATA_BYTE)

        If OKNG <> "OK" Then
            fncStopModeW = OKNG
            Exit Function
        Else
            ' Reads the mode back after writing to confirm the device stored it. The error text
            ' carries this method's name from reflection so the failing step can be identified.
            OKNG = fncCmdSend(HEX_STX, HEX_STOP_MODE_R, "00", "00", "00", REC_DATA_BYTE)

            If OKNG <> "OK" Then
                fncStopModeW = OKNG
                Exit Function
            Else
                WK = REC_232C_DATA
                WK = WK.Substring(0, 2) '0が前に入っているのをカットする
                If WK <> "0" & WK_DATA Then
                    fncStopModeW = "COMP_ERR_fncStopModeW " & System.Reflection.MethodBase.GetCurrentMethod().Name
                Else
                    fncStopModeW = "OK"
                End If
            End If
        End If

    End Function

    ''-------------------------------------------------------------------------
    ''指定時間停止回数(W)
    Public Function fncStopDataW(ByVal dat As String) As String

        Dim SD As String, SD1 As String, SD2 As String

        Dim OKNG As String, OKNG1 As String
        Dim DUM As String

        ' The raw text is also kept in W_SCALE_L.
        W_SCALE_L = dat

        ' The count is converted to hex and left-padded to four digits, then split into high and
        ' low bytes. For example, 300 becomes "12C", which gives SD1 "01" and SD2 "2C". Only hex
        ' forms of one to four digits, meaning 0 to 65535, are handled by these branches.
        DUM = Hex(CInt(dat))
        If Len(DUM) = 4 Then
            SD1 = DUM.Substring(0, 2)
            SD2 = DUM.Substring(2, 2)

        ElseIf Len(DUM) = 3 Then
            SD1 = "0" & DUM.Substring(0, 1)
            SD2 = DUM.Substring(1, 2)

        ElseIf Len(DUM) = 2 Then
            SD1 = "00"
            SD2 = DUM.Substring(0, 2)

        ElseIf Len(DUM) = 1 Then
            SD1 = "00"
            SD2 = "0" & DUM.Substring(0, 1)

        End If

        SD = SD1 & SD2
        OKNG = fncCmdSend(HEX_STX, HEX_STOP_DATA_CT_W, SD1, SD2, "00", REC_DATA_BYTE)
        If OKNG <> "OK" Then
            fncStopDataW = OKNG
            Exit Function
        End If
        OKNG1 = fncCmdSend(HEX_STX, HEX_STOP_DATA_CT_R, "00", "00", "00", REC_DATA_BYTE)
        If OKNG1 <> "OK" Then
            fncStopDataW = OKNG1
            Exit Function
        End If
        OKNG1 = REC_232C_DATA

        ' The first four hex digits read back must equal the written SD1 & SD2. Hex() yields
        ' uppercase, so the device must echo uppercase digits for a match.
        OKNG1 = Mid(OKNG1, 1, 4)
        If OKNG1 <> SD Then
            fncStopDataW = "COMP_ERR"
        Else
            fncStopDataW = "OK"
        End If
    End Function
    ''-------------------------------------------------------------------------
    ''指定時間停止回数(R)
    Public Function fncStopDataR() As String
        Dim DUM1 As String
        Dim OKNG As String

        OKNG = fncCmdSend(HEX_STX, HEX_STOP_DATA_CT_R, "00", "00", "00", REC_DATA_BYTE)

        If OKNG <> "OK" Then
            fncStopDataR = OKNG
            Exit Function
        End If
        DUM1 = REC_232C_DATA

        ' Four hex digits are converted back to a number, so "012C" gives 300.
        R_STOP_DATA_CT = CInt("&H" & DUM1.Substring(0, 4))
        fncStopDataR = "OK"
    End Function
    ''-------------------------------------------------------------------------
    ''指定時間停止年月日(W)
    Public Function fncStopYMDW(ByVal Year As String, ByVal Month As String, ByVal Day As String) As String
        Dim wM As String
        Dim wD As String
        Dim wY As String
        Dim DUM As String

        ' Only the last two digits of a four-digit year are sent. Month and day are padded to two
        ' digits, so "7" becomes "07", giving one byte each.
        wY = Year.Substring(2, 2)

        If Len(Month) = 1 Then
            wM = "0" & Month
        Else
            wM = Month
        End If

        If Len(Day) = 1 Then
            wD = "0" & Day
        Else
            wD = Day
        End If

        DUM = fncCmdSend(HEX_STX, HEX_STOP_YMD_W, wY, wM, wD, REC_DATA_BYTE)

        If DUM <> "OK" Then
            fncStopYMDW = DUM
            Exit Function
        End If
        DUM = fncCmdSend(HEX_STX, HEX_STOP_YMD_R, "00", "00", "00", REC_DATA_BYTE)

        If DUM <> "OK" Then
            fncStopYMDW = DUM
            Exit Function
        End If

        ' The date read back must match all three written bytes, YY, MM and DD, in that order at
        ' the start of the reply.
        If REC_232C_DATA.Substring(0, 2) <> wY Or REC_232C_DATA.Substring(2, 2) <> wM Or REC_232C_DATA.Substring(4, 2) <> wD Then
            fncStopYMDW = "COMP_ERR"
            Exit Function
        End If
        fncStopYMDW = "OK"
    End Function
    ''-------------------------------------------------------------------------
    ''指定時間停止年月日(R)
    Public Function fncStopYMDR() As String
        Dim OKNG As String

        OKNG = fncCmdSend(HEX_STX, HEX_STOP_YMD_R, "00", "00", "00", REC_DATA_BYTE)

        If OKNG <> "OK" Then
            fncStopYMDR = OKNG
            Exit Function
        End If
        ' The YYMMDD reply is expanded to "20YY/MM/DD", the same layout used for the reservation
        ' date.
        R_STOP_YMD = "20" & REC_232C_DATA.Substring(0, 2) & "/" &
                           REC_232C_DATA.Substring(2, 2) & "/" &
                           REC_232C_DATA.Substring(4, 2)

        fncStopYMDR = "OK"
    End Function
    ''-------------------------------------------------------------------------
    ''指定時間停止時分(R)
    Public Function fncStopHMR() As String
        Dim OKNG As String
        Dim DUM As String, DUM1 As String, DUM2 As String, DUM3 As String

        OKNG = fncCmdSend(HEX_STX, HEX_STOP_HM_R, "00", "00", "00", REC_DATA_BYTE)

        If OKNG <> "OK" Then
            fncStopHMR = OKNG
            Exit Function
        End If
        DUM = REC_232C_DATA
        DUM2 = Mid(DUM, 1, 2)
        DUM3 = Mid(DUM, 3, 2)
        ' The reply starts with HHMM, and seconds are fixed at zero, so "1230" becomes "12:30:00".
        DUM1 = DUM2 & ":" & DUM3 & ":" & "00"

        R_STOP_HM = DUM1

        fncStopHMR = "OK"
    End Function
    ''-------------------------------------------------------------------------
    ''指定時間停止時分(W)
    Public Function fncStopHMW(ByVal hour As String, ByVal min As String) As String
        Dim wH As String
        Dim wM As String
        Dim OKNG As String

        ' Hour and minute are padded to two digits, so they match the HHMM layout compared after
        ' the read-back.
        If Len(hour) = 1 Then
            wH = "0" & hour
        Else
            wH = hour
        End If

        If Len(min) = 1 Then
            wM = "0" & min
        Else
            wM = min
        End If

        OKNG = fncCmdSend(HEX_STX, HEX_STOP_HM_W, wH, wM, "00", REC_DATA_BYTE)

        If OKNG <> "OK" Then
            fncStopHMW = OKNG
            Exit Function
        End If
        OKNG = fncCmdSend(HEX_STX, HEX_STOP_HM_R, "00", "00", "00", REC_DATA_BYTE)

        If OKNG <> "OK" Then
            fncStopHMW = OKNG
            Exit Function
        End If
        If REC_232C_DATA.Substring(0, 2) <> wH Or REC_232C_DATA.Substring(2, 2) <> wM Then
            fncStopHMW = "COMP_ERR"
            Exit Function
        End If
        fncStopHMW = "OK"
    End Function
    ''-------------------------------------------------------------------------
    ''測定開始(W)
    Public Function fncMesStartW() As String
        Dim OKNG As String

        ' Firmware above 11 gets start code "01", which per the comment starts measurement with
        ' water surface level. Versions "10" and "11" get "00". Unlike the stop writers, nothing
        ' is read back to confirm.
        If CInt(frmMain.FM_SD.R_FIRM_VER) > 11 Then
            '' 0x01測定(水面レベルあり）
            OKNG = fncCmdSend(HEX_STX, HEX_MES_START_W, "01", "00", "00", REC_DATA_BYTE)
        ElseIf R_FIRM_VER = "10" Or R_FIRM_VER = "11" Then
            OKNG = fncCmdSend(HEX_STX, HEX_MES_START_W, "00", "00", "00", REC_DATA_BYTE)
        End If

        If OKNG <> "OK" Then
            fncMesStartW = OKNG
            Exit Function
        End If

        fncMesStartW = "OK"

    End Function

    Private Sub btnMesStop_Click(sender As Object, e As EventArgs) Handles btnMesStop.Click
        Dim DUM As String

        ' Same pattern as the start button: on success the stop button stays off and btnMesStart
        ' is enabled, so only one of the two can be clicked.
        btnMesStop.Enabled = False

        ''----------------------------------------------------------------------
        ''書き込む前のチェック
        DUM = fncReadBeforeChk()
        If DUM = "OK" Then
            DUM = fncMesStopW()
            If DUM = "OK" Then
                btnMesStop.Enabled = False
                btnMesStart.Enabled = True
            Else
                btnMesStop.Enabled = True
            End If
            lblMesStopOkNg.Text = DUM
        Else
            lblMesStopOkNg.Text = DUM
            btnMesStop.Enabled = True
            Exit Sub
        End If

    End Sub
    ''------------------------------------------------------------------------
    ''測定停止
    Public Function fncMesStopW() As String
        Dim OKNG As String

        ' Sends the stop command and returns its status only; the device's state is not read back.
        OKNG = fncCmdSend(HEX_STX, HEX_MES_STOP_W, "00", "00", "00", REC_DATA_BYTE)

        If OKNG <> "OK" Then
            fncMesStopW = OKNG
            Exit Function
        End If
        fncMesStopW = "OK"

    End Function

End Class
