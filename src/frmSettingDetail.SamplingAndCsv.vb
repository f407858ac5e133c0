' Runs live pressure and temperature sampling from the connected logger and exports its stored
' measurements to CSV. Every device read returns "OK" or an error string, and the read functions
' leave their results in shared R_ fields that later steps read. The start button reads the
' calibration values and then starts a timer. Each tick reads the current pressure and temperature
' and adds a row to the log list, until the stop button turns the timer off and unlocks the form.
' fncSaveCsv picks a memory bank, reads the header values, builds and pre-opens the output file,
' reads all measurements and hands them to one of two CSV writers.
Option Strict Off
Imports System.IO.Ports
Imports System.IO.File
Imports System.Runtime.InteropServices

Partial Public Class frmSettingDetail
    Inherits System.Windows.Forms.Form

    '今の気圧測定
    Private Sub btnNowSampleStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNowSampleStart.Click
        ' Each device read below must return "OK" before the next one runs. On the first failure
        ' all three labels show CONNECT_ERROR and sampling does not start.
        Dim rec_data As String
        rec_data = fncReadBeforeChk()
        If rec_data <> "OK" Then
            lblNowTemp.Text = "CONNECT_ERROR"
            lblNowPressKpa.Text = "CONNECT_ERROR"
            lblNowPressV.Text = "CONNECT_ERROR"
            Return
        End If
        '基準電圧01						@VrefR()
        rec_data = fncVrefR()
        If rec_data <> "OK" Then
            lblNowTemp.Text = "CONNECT_ERROR"
            lblNowPressKpa.Text = "CONNECT_ERROR"
            lblNowPressV.Text = "CONNECT_ERROR"
            Return
        End If
        '満点電圧01						@SpanAdR()
        rec_data = fncSpanAdR()
        If rec_data <> "OK" Then
            lblNowTemp.Text = "CONNECT_ERROR"
            lblNowPressKpa.Text = "CONNECT_ERROR"
            lblNowPressV.Text = "CONNECT_ERROR"
            Return
        End If
        '零点電圧01				0		@ZeroAdR()
        rec_data = fncZeroAdR()
        If rec_data <> "OK" Then
            lblNowTemp.Text = "CONNECT_ERROR"
            lblNowPressKpa.Text = "CONNECT_ERROR"
            lblNowPressV.Text = "CONNECT_ERROR"
            Return
        End If
        '現在圧力下限01    (現在アナログ下限/ＯＦＳ電圧)		@ScaleLNowR()
        rec_data = fncScaleLNowR()
        If rec_data <> "OK" Then
            lblNowTemp.Text = "CONNECT_ERROR"
            lblNowPressKpa.Text = "CONNECT_ERROR"
            lblNowPressV.Text = "CONNECT_ERROR"
            Return
        End If
        '現在圧力上限01    (現在アナログ上限/FS電圧)		@ScaleHNowR()
        rec_data = fncScaleHNowR()
        If rec_data <> "OK" Then
            lblNowTemp.Text = "CONNECT_ERROR"
            lblNowPressKpa.Text = "CONNECT_ERROR"
            lblNowPressV.Text = "CONNECT_ERROR"
            Return
        End If
        '基準電圧01						@VrefR()
        rec_data = fncVrefR()
        If rec_data <> "OK" Then
            lblNowTemp.Text = "CONNECT_ERROR"
            lblNowPressKpa.Text = "CONNECT_ERROR"
            lblNowPressV.Text = "CONNECT_ERROR"
            Return
        End If
        '@@VerR()
        rec_data = fncVerR()
        If rec_data <> "OK" Then
            lblNowTemp.Text = "CONNECT_ERROR"
            lblNowPressKpa.Text = "CONNECT_ERROR"
            lblNowPressV.Text = "CONNECT_ERROR"
            Return
        End If


        ' Firmware "10" gets fixed correction values: sign +1, offset 0, gain 1. The tick formula
        ' then yields the raw kPa, so 100.0 stays 100.000. With Option Strict Off these strings
        ' convert to numbers when used in arithmetic.
        If R_FIRM_VER = "10" Then
            R_D_OFFSET_P = "+1"
            R_D_OFFSET = "0"
            R_D_GAIN = "1"
        Else
            '@@DoffsetpR()   ＤＯＦＦＳＥＴＰ
            rec_data = fncDoffsetpR()
            If rec_data <> "OK" Then
                lblNowTemp.Text = "CONNECT_ERROR"
                lblNowPressKpa.Text = "CONNECT_ERROR"
                lblNowPressV.Text = "CONNECT_ERROR"
                Return
            End If
            '@@DoffsetR()   ＤＯＦＦＳＥＴ
            rec_data = fncDoffsetR()
            If rec_data <> "OK" Then
                lblNowTemp.Text = "CONNECT_ERROR"
                lblNowPressKpa.Text = "CONNECT_ERROR"
                lblNowPressV.Text = "CONNECT_ERROR"
                Return
            End If
            '@@DgainR()    ＤＧＡＩＮ
            rec_data = fncDgainR()
            If rec_data <> "OK" Then
                lblNowTemp.Text = "CONNECT_ERROR"
                lblNowPressKpa.Text = "CONNECT_ERROR"
                lblNowPressV.Text = "CONNECT_ERROR"
                Return
            End If
        End If




        ' The header's four columns match, in order, the fields each timer tick appends:
        ' timestamp, kPa, volts and °C.
        lstLog.Items.Clear()
        lstLog.Items.Add("日時,圧力[kPa(abs)],圧力[V],温度[℃]")
        ' While the timer runs, every other panel and the main form's FM_PC are disabled.
        ' btnNowSampleStop_Click is the only place that turns them back on.
        timNowSampling.Enabled = True
        btnNowSampleStop.Enabled = True
        btnNowSampleStart.Enabled = False
        pnlRead.Enabled = False
        pnlWrite.Enabled = False
        pnlSave.Enabled = False
        grpMesure.Enabled = False
        frmMain.FM_PC.Enabled = False
        btnListDataSave.Enabled = False

    End Sub


    ''' <summary>
    ''' Runs on every timer tick. It rechecks the connection first, then reads pressure and
    ''' temperature separately, so one failing read does not block the other.
    ''' </summary>
    Private Sub timNowSampling_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timNowSampling.Tick
        Dim rec_data As String
        rec_data = fncReadBeforeChk()
        If rec_data = "OK" Then
            rec_data = fncNowPress()
            If rec_data = "OK" Then
                ' The displayed kPa is raw × gain + offset × sign. For example, raw 100, gain
                ' 1.002, offset 0.5 and sign -1 give 100.2 − 0.5 = 99.700.
                lblNowPressKpa.Text = Format(R_NOW_PRESS_KPA * R_D_GAIN + (R_D_OFFSET * R_D_OFFSET_P), "0.000")
                lblNowPressV.Text = Format(CDbl(R_NOW_PRESS_V), "0.0000")
            Else
                lblNowPressKpa.Text = rec_data
                lblNowPressV.Text = rec_data
            End If
            rec_data = fncNowTemp()
            If rec_data = "OK" Then
                lblNowTemp.Text = Format(CDbl(R_NOW_TEMP), "0.000")
                ' A log row is added only when the temperature read succeeds. Its pressure columns
                ' use whatever R_NOW_PRESS_KPA and R_NOW_PRESS_V hold at that moment. Volts are
                ' logged to three decimals, while the label shows four.
                lstLog.Items.Add(Now.ToString + " , " + Format(R_NOW_PRESS_KPA * R_D_GAIN + (R_D_OFFSET * R_D_OFFSET_P), "0.000") + " , " + Format(CDbl(R_NOW_PRESS_V), "0.000") + " , " + Format(CDbl(R_NOW_TEMP), "0.000"))
            Else
                lblNowTemp.Text = rec_data
            End If

        Else
            ' If the pre-read check fails, its own message replaces all three readings for this
            ' tick.
            lblNowPressKpa.Text = rec_data
            lblNowPressV.Text = rec_data
            lblNowTemp.Text = rec_data
        End If

    End Sub
    '現在温度取得
    Public Function fncNowTemp() As String
        Dim msg As String
        ' Sends the current-temperature command with three "00" parameter fields. On "OK" the
        ' reply payload is read from REC_232C_DATA.
        msg = fncCmdSend(HEX_STX, HEX_NOW_TEMP_R, "00", "00", "00", REC_DATA_BYTE)
        If msg <> "OK" Then
            Return msg
        End If
        'STRconv
        R_NOW_TEMP = fncTempConvert(REC_232C_DATA.Substring(0, 4))
        Return "OK"

    End Function
    '現在圧力取得
    Public Function fncNowPress() As String
        Dim msg As String
        msg = fncCmdSend(HEX_STX, HEX_NOW_PRESS_R, "00", "00", "00", REC_DATA_BYTE)
        If msg <> "OK" Then
            Return msg
        End If
        'STRconv
        R_NOW_PRESS_V = fncStr16bitToDbl(REC_232C_DATA)
        R_NOW_PRESS_KPA = CDbl(fncKpaConvert(R_NOW_PRESS_V))
        Return "OK"

    End Function
    ''' <summary>
    ''' Undoes exactly the enable and disable changes made by btnNowSampleStart_Click.
    ''' </summary>
    Private Sub btnNowSampleStop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNowSampleStop.Click
        timNowSampling.Enabled = False
        btnNowSampleStop.Enabled = False
        btnNowSampleStart.Enabled = True
        pnlRead.Enabled = True
        pnlWrite.Enabled = True
        pnlSave.Enabled = True
        grpMesure.Enabled = True
        frmMain.FM_PC.Enabled = True
        btnListDataSave.Enabled = True
    End Sub

    ''' <summary>
    ''' Opens CSV_PATH as file number 1 in output mode, which creates or truncates it. On success
    ''' the file stays open for the caller. Only an IOException is mapped to "FILE_OPEN_ERR".
    ''' </summary>
    Public Function fncSaveFileCheck() As String
        Dim ERR_DATA As System.IO.IOException
        Try
            FileOpen(1, CSV_PATH, OpenMode.Output)
        Catch ERR_DATA
            Return "FILE_OPEN_ERR"
        End Try
        Return "OK"

    End Function


    ''' <summary>
    ''' Trims the input, then replaces each kin1 with kin2 one match at a time until none is left.
    ''' kin1 is treated as one character, because one character is removed at each match. For
    ''' example, "a/b/" with "/" and "／" becomes "a／b／". An input that is blank after trimming
    ''' returns "".
    ''' </summary>
    Private Function fncKinsoku2Byte(ByVal s As String, ByVal kin1 As String, ByVal kin2 As String) As String

        'スペース削除
        Dim tgtstr As String = s.Trim()
        If tgtstr.Length = 0 Then
            Return ""
        End If

        '総当り
        While True
            ' A match at the start has no head part, so the rest of the string is taken from index
            ' 1.
            If tgtstr.IndexOf(kin1) = 0 Then
                tgtstr = kin2 + tgtstr.Substring(1, tgtstr.Length - 1)
            ElseIf tgtstr.IndexOf(kin1) <> -1 Then
                Dim head As String = tgtstr.Substring(0, tgtstr.IndexOf(kin1))
                Dim lastIndex As Integer = tgtstr.Length - 1
                ' A match at the last character has no tail, so only the head and kin2 are kept.
                If lastIndex = tgtstr.IndexOf(kin1) Then
                    tgtstr = head + kin2
                Else
                    Dim tailLength As String = tgtstr.Length - tgtstr.IndexOf(kin1) - 1
                    Dim tail As String = tgtstr.Substring(tgtstr.IndexOf(kin1) + 1, tailLength)
                    tgtstr = head + kin2 + tail
                End If
            Else
                Exit While
            End If
        End While
        Return tgtstr

    End Function

    Public Function fncSaveCsv(ByVal readBefore As Boolean) As String

        Dim tmp_data, tiden1_data As String
        Dim j As Long
        Dim ERR_DATA As System.IO.IOException


        Dim tmp As String
        Dim CSV_PATH_KIJUN As String = Application.CommonAppDataPath & "\基準大気圧.csv"
        '２個目読みに行く
        tmp = fncNowMemoryR()
        If tmp <> "OK" Then Return tmp

        'もし0個目だったら１個目を読む
        If readBefore = False Then


            ' readBefore=False reads memory 01 when the device reports "000000" and 02 when it
            ' reports "010000". A forced save (readBefore=True) reverses this. Any other value keeps
            ' the previous R_NOW_MEMORY_CMD.
            If R_NOW_MEMORY = "000000" Then
                R_NOW_MEMORY_CMD = "01"
            ElseIf R_NOW_MEMORY = "010000" Then
                R_NOW_MEMORY_CMD = "02"
            End If
        ElseIf readBefore = True Then

            '強制保存はもし読んだのが二個目なら一個目を読む
            If R_NOW_MEMORY = "000000" Then
                'もし00 00だったら２個目を読む
                R_NOW_MEMORY_CMD = "02"
            ElseIf R_NOW_MEMORY = "010000" Then
                'もし01 00だったら１個目を読む
                R_NOW_MEMORY_CMD = "01"
            End If
        End If

        tmp = fncMesCtR()
        If tmp <> "OK" Then
            Return tmp
        End If
        ' A stored measurement count of zero ends the save before any further device reads.
        If CInt(R_MES_CT) = "0" Then
            Return "MESURE_ZERO"
        End If
        tmp = fncVerR()
        If tmp <> "OK" Then
            Return tmp
        End If

        tmp = fncSerR()
        If tmp <> "OK" Then
            Return tmp
        End If
        ' Firmware "10" and "11" store the point name in a single read. Above 11 the name is read
        ' in chunks and joined. Other versions leave R_TITEN1_20 as it was. R_FIRM_VER must be
        ' numeric here, because CInt is applied to it.
        If R_FIRM_VER = "10" Or R_FIRM_VER = "11" Then
            tmp = fncTiten1R()
            If tmp <> "OK" Then
                Return tmp
            End If
            R_TITEN1_20 = R_TITEN1

        ElseIf CInt(R_FIRM_VER) > 11 Then
            tmp = fncTiten1_CT_20R()
            If tmp <> "OK" Then
                Return tmp
            End If
            tiden1_data = ""
            ' Each chunk index is sent as two digits. A count of 3 requests "01", "02" and "03",
            ' and a count of zero leaves the name empty.
            For j = 1 To R_TITEN1_CT_20
                If j < 10 Then
                    tmp_data = "0" & j
                Else
                    tmp_data = j
                End If
                tmp = fncTiten1_20R(tmp_data)
                If tmp = "OK" Then
                    tiden1_data = tiden1_data & R_TITEN1_20_1
                Else
                    Return tmp
                End If
            Next j

            R_TITEN1_20 = tiden1_data
        End If

        tmp = fncTiten2R()
        If tmp <> "OK" Then
            Return tmp
        End If
        tmp = fncIntervalR()
        If tmp <> "OK" Then
            Return tmp
        End If
        tmp = fncScaleLR()
        If tmp <> "OK" Then
            Return tmp
        End If
        tmp = fncScaleHR()
        If tmp <> "OK" Then
            Return tmp
        End If
        tmp = fncMesStartDateR()
        If tmp <> "OK" Then
            Return tmp
        End If
        tmp = fncMesStartTimeR()
        If tmp <> "OK" Then
            Return tmp
        End If
        tmp = fncMesStopDateR()
        If tmp <> "OK" Then
            Return tmp
        End If
        tmp = fncMesStopTimeR()
        If tmp <> "OK" Then
            Return tmp
        End If
        tmp = fncStopTypeR()
        If tmp <> "OK" Then
            Return tmp
        End If
        tmp = fncVrefR()
        If tmp <> "OK" Then
            Return tmp
        End If
        tmp = fncZeroAdR()
        If tmp <> "OK" Then
            Return tmp
        End If
        tmp = fncSpanAdR()
        If tmp <> "OK" Then
            Return tmp
        End If
        tmp = fncWaterLevelNowR()
        If tmp <> "OK" Then
            Return tmp
        End If

        If R_FIRM_VER = "10" Then
            R_D_OFFSET_P = "+1"
            R_D_OFFSET = "0"
            R_D_GAIN = "1"
        Else
            'タグではなくなり、ＣＳＶ記入動作へ！
            '@@DoffsetpR()   ＤＯＦＦＳＥＴＰ
            tmp = fncDoffsetpR()
            If tmp <> "OK" Then
                Return tmp
            End If
            '@@DoffsetR()   ＤＯＦＦＳＥＴ
            tmp = fncDoffsetR()
            If tmp <> "OK" Then
                Return tmp
            End If
            '@@DgainR()    ＤＧＡＩＮ
            tmp = fncDgainR()
            If tmp <> "OK" Then
                Return tmp
            End If
        End If


        Dim BUF_DATE1, BUF_DATE2 As Date
        Dim BUF_DATE3, BUF_DATE4, BUF_DATE_CSV As String
        Dim titen1_data As String
        Dim sMoji As Char()

        Dim SCREEN_SIZE As Size

        ' The start and stop date/time strings must be parseable by Date.Parse. They are then
        ' re-rendered with full-width '／' and '：', so that "12:05" becomes "12：05" and can be used
        ' in a file name.
        BUF_DATE1 = Date.Parse(R_MES_START_DATE & " " & R_MES_START_TIME)
        BUF_DATE2 = Date.Parse(R_MES_STOP_DATE & " " & R_MES_STOP_TIME)
        BUF_DATE3 = BUF_DATE1.ToString("yyyy/MM/dd") & " " & BUF_DATE1.ToString("HH:mm")
        BUF_DATE4 = BUF_DATE2.ToString("yyyy/MM/dd") & " " & BUF_DATE2.ToString("HH:mm")
        BUF_DATE3 = BUF_DATE3.Replace("/", "／")
        BUF_DATE3 = BUF_DATE3.Replace(":", "：")
        BUF_DATE4 = BUF_DATE4.Replace("/", "／")
        BUF_DATE4 = BUF_DATE4.Replace(":", "：")


        BUF_DATE_CSV = BUF_DATE3 & "～" & BUF_DATE4

        sMoji = System.IO.Path.GetInvalidFileNameChars()
        '禁則チェック
        If R_TITEN1_20.Trim().IndexOfAny(sMoji) < 0 Then
            titen1_data = R_TITEN1_20
        Else
            titen1_data = fncKinsoku2Byte(R_TITEN1_20, "\", "￥")
            titen1_data = fncKinsoku2Byte(titen1_data, "/", "／")
            titen1_data = fncKinsoku2Byte(titen1_data, ":", "：")
            titen1_data = fncKinsoku2Byte(titen1_data, "*", "＊")
            titen1_data = fncKinsoku2Byte(titen1_data, "?", "？")
            titen1_data = fncKinsoku2Byte(titen1_data, """", Chr(33127))
            titen1_data = fncKinsoku2Byte(titen1_data, "<", "＜")
            titen1_data = fncKinsoku2Byte(titen1_data, ">", "＞")
            titen1_data = fncKinsoku2Byte(titen1_data, "|", "｜")

        End If


        If DELTA_AIR_SAVE_MODE_FLAG = False Then
            If frmMain.RETRY_FLAG = True Then
                ' The file name is built only when frmMain.RETRY_FLAG is set. It joins serial
                ' number, water level with "mH2O", point name and date range with '┃'. Otherwise
                ' the existing CSV_PATH is used. A False result from fncDataSaveShow aborts with
                ' "fncDataSaveShow".
                CSV_PATH = R_SERIAL_NO & "┃" & R_WATER_LEVEL & "mH2O┃" & titen1_data & "┃" & BUF_DATE_CSV

                If fncDataSaveShow() = False Then
                    Return "fncDataSaveShow"
                End If

            End If

            ' Opening and closing at once creates or truncates the target file. An unwritable path
            ' therefore fails here, before the long data read starts.
            Try
                FileOpen(1, CSV_PATH, OpenMode.Output)
            Catch ERR_DATA
                FileClose()
                Return "SAVE_FILE_OPEN_ERR"
            End Try
            FileClose()


        ElseIf DELTA_AIR_SAVE_MODE_FLAG = True Then

        End If


        ' FM_SDIG is shown disabled. It is centred using this form's width and height, not its
        ' own.
        frmMain.FM_SDIG.Show()
        frmMain.FM_SDIG.Enabled = False

        'ディスプレイの解像度を得る
        SCREEN_SIZE = Screen.PrimaryScreen.Bounds.Size
        'フォームを画面中央に表示
        frmMain.FM_SDIG.Location = New Point((SCREEN_SIZE.Width - Me.Width) \ 2, _
                                              (SCREEN_SIZE.Height - Me.Height) \ 2)



        '全データの読み込み、種類によって処理を変更する。
        tmp = fncAllMesDataR()
        If tmp <> "OK" Then
            Return tmp
        End If

        'デルタエアーの場合は更に変換後保存
        If DELTA_AIR_SAVE_MODE_FLAG = False Then


            'csv書き込み
            tmp = fncArrayToCsv(R_MES_CT)
            If tmp <> "OK" Then
                Return tmp
            End If

        ElseIf DELTA_AIR_SAVE_MODE_FLAG = True Then
            'csv書き込み
            tmp = fncDeltaAirArrayToCsv(R_MES_CT)
            If tmp <> "OK" Then
                Return tmp
            End If

        End If

        Return "OK"

    End Function

    ''' <summary>
    ''' Deletes and recreates the reference atmospheric-pressure file in CommonAppDataPath. It
    ''' writes the header rows and then one row per measurement taken from TEMP_DATA and KPA_DATA,
    ''' which need at least datasu entries.
    ''' </summary>
    Public Function fncDeltaAirArrayToCsv(ByVal datasu As Integer) As String


        Dim i As Integer
        Dim csvLine As String
        Dim dateP As Date
        Dim datestr As String, timeStr As String
        Dim BUFF_INTER As String
        Dim ERR_DATA As System.IO.IOException

        Try
            System.IO.File.Delete(Application.CommonAppDataPath & "\基準大気圧.csv")
            FileOpen(1, Application.CommonAppDataPath & "\基準大気圧.csv", OpenMode.Output)
        Catch ERR_DATA
            Return "SAVE_FILE_OPEN"
        End Try

        ' Water level "00" selects the atmospheric-model label, and any other value selects the
        ' water-pressure label.
        If R_WATER_LEVEL = "00" Then
            PrintLine(1, "型番,RALVONIA-" & R_WATER_LEVEL & "M（大気圧用）")
        Else
            PrintLine(1, "型番,RALVONIA-" & R_WATER_LEVEL & "M（水圧用）")
        End If
        PrintLine(1, "製番," & R_SERIAL_NO)
        ' The branch for firmware above 11 reads R_FIRM_VER from frmMain.FM_SD rather than from
        ' this instance.
        If R_FIRM_VER = "10" Or R_FIRM_VER = "11" Then
            PrintLine(1, "地点1," & R_TITEN1)
        ElseIf CInt(frmMain.FM_SD.R_FIRM_VER) > 11 Then
            PrintLine(1, "地点1," & R_TITEN1_20)
        End If

        ' R_TITEN2 values other than "00" and "01" write no point-2 row.
        If R_TITEN2 = "00" Then
            PrintLine(1, "地点2,水中")
        ElseIf R_TITEN2 = "01" Then
            PrintLine(1, "地点2,大気")
        End If
        PrintLine(1, "大気圧補正,標準大気圧 101.325kPa")
        ' The interval in seconds picks the unit. 30 gives "30sec", 120 gives "2min", and 5400
        ' gives "1.5hour", because '/' keeps the fraction.
        If CLng(R_INTERVAL) < 60 Then
            BUFF_INTER = R_INTERVAL & "sec"
        ElseIf CLng(R_INTERVAL) < 3600 Then
            BUFF_INTER = (CLng(R_INTERVAL) / 60) & "min"
        ElseIf CLng(R_INTERVAL) >= 3600 Then
            BUFF_INTER = (CLng(R_INTERVAL) / 3600) & "hour"
        End If

        PrintLine(1, "測定インターバル," & BUFF_INTER)
        PrintLine(1, "圧力下限," & R_SCALE_L & "kPa(abs)")
        PrintLine(1, "圧力上限," & R_SCALE_H & "kPa(abs)")
        PrintLine(1, "水圧スケール," & R_WATER_LEVEL & "mH2O")
        PrintLine(1, "測定開始日時," & R_MES_START_DATE & R_MES_START_TIME)
        PrintLine(1, "測定停止日時," & R_MES_STOP_DATE & R_MES_STOP_TIME)
        PrintLine(1, "測定データ数," & R_MES_CT)
        PrintLine(1, "停止の種類," & R_STOP_TYPE)
        PrintLine(1, ",")
        PrintLine(1, "番号. ,日付,時間,温度[℃],圧力[Kpa(abs)]")


        i = 0
        ' With zero rows the file keeps only the header lines, is closed, and "NG" is returned.
        If datasu = 0 Then
            FileClose()
            Return "NG"
        End If

        ' Row i is stamped start + i × interval seconds, and the fields are not zero-padded. A
        ' 10:00:00 start with a 30 s interval gives 10:1:0 for row 3.
        dateP = CDate(R_MES_START_DATE & " " & R_MES_START_TIME)

        For i = 0 To datasu - 1

            datestr = dateP.Year & "/" & dateP.Month & "/" & dateP.Day
            timeStr = dateP.Hour & ":" & dateP.Minute & ":" & dateP.Second

            csvLine = Trim(Str(i + 1)) & "," & datestr & "," & timeStr & "," & TEMP_DATA(i) & "," & KPA_DATA(i)
            PrintLine(1, csvLine)
            dateP = dateP.AddSeconds(CInt(R_INTERVAL))

        Next

        FileClose()

        Return "OK"
    End Function

    ''' <summary>
    ''' Reports "OK" only if the reference atmospheric-pressure file already exists.
    ''' </summary>
    Public Function SaveBeforeKijunCheck() As String
        Dim kijunPath As String = Application.CommonAppDataPath & "\基準大気圧.csv"

        If Not System.IO.File.Exists(kijunPath) Then
            Return "NG"
        End If

        Return "OK"
    End Function

    ''' <summary>
    ''' Opens path as file number 1 for output, creating or truncating it. On success the file is
    ''' left open. Only an IOException turns into "NG".
    ''' </summary>
    Public Function SaveBeforeFileCheck(ByVal path As String) As String

        Dim ERR_DATA As System.IO.IOException
        Try
            FileOpen(1, path, OpenMode.Output)
        Catch ERR_DATA

            Return "NG"
        End Try

        Return "OK"
    End Function

End Class
