' Writes the logged samples in shared fields (KPA_DATA, TEMP_DATA and the R_ header values) to the
' CSV file at CSV_PATH. Each sample's pressure is compared either with a reference atmospheric
' pressure series read from 基準大気圧.csv or with the fixed 101.325 kPa, as DELTA_AIR_CALC_FLAG
' chooses. With a reference file, each sample is first matched by time to a reference pressure.
' The header rows are then written beside the reference file's own header values. Each data row
' gets an Excel formula that turns the pressure difference into mH2O, while the frmMain.FM_SDIG
' dialog shows progress and is hidden at the end.
Partial Public Class frmSettingDetail
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' datasu is the number of data rows to write and must not exceed R_MES_CT, since the
    ''' per-sample arrays are sized from it. The result is "KIJUN_ERR" when the reference file is
    ''' missing, "False" when datasu is 0, and "OK" otherwise.
    ''' </summary>
    Public Function fncArrayToCsv(ByVal datasu As Integer) As String

        Dim STR_WORK1 As String
        Dim STR_ROW_DATA As String
        Dim varIdxI As Integer
        Dim varIdxJ As Integer
        Dim VAR_IDX_K As Integer
        Dim varIdxRow As Integer
        Dim STR_INTERVAL As String
        Dim ROW_TIME As DateTime
        Dim STR_WORK2 As String
        Dim STR_WORK3 As String
        Dim KIJUN_DATE() As DateTime

        Dim KIJUN_CT As Integer
        Dim KIJUN_TEMP() As String
        Dim KIJUN_PRESS() As String
        Dim DAY_START As DateTime
        Dim DAY_STOP As DateTime
        Dim DELTA_TIME As TimeSpan
        Dim DELTA_TIME_BY_SEC As Integer
        Dim ARR_DELTA_PRESS_DATE() As DateTime

        Dim PRESS_CALC_DATA() As String
        Dim PRESS_CALC_TEMP() As String
        Dim KIJUN_ATU_DATA() As String

        Dim DELTA_AIR() As String
        Dim TM_START_DATE As DateTime
        Dim TM_STOP_DATE As DateTime

        Dim CORRECTION_ARRAY As ArrayList
        Dim CORRECTION_ARRAY_PATH As String

        Dim tfp_File As Microsoft.VisualBasic.FileIO.TextFieldParser
        Dim line As String()

        Dim WORK_DEFF As Double

        'progress_bar表示
        frmMain.FM_SDIG.pgbSave.Value = 0
        ' The bar counts samples: the reference branch steps it once per R_MES_CT match, while the
        ' standard branch steps it once per written row.
        frmMain.FM_SDIG.pgbSave.Maximum = CLng(R_MES_CT)
        frmMain.FM_SDIG.pgbSave.Minimum = 0
        frmMain.FM_SDIG.lblStates.Text = "大気圧補正中"

        If DELTA_AIR_CALC_FLAG = True Then '基準大気圧のファイルがあるか否か
            '基準大気圧のファイルがある場合

            '基準大気圧データをCsvより取り込む
            CORRECTION_ARRAY = New ArrayList
            ' The reference file is read from the shared application data folder, not from beside
            ' the output file.
            CORRECTION_ARRAY_PATH = Application.CommonAppDataPath & "\基準大気圧.csv"

            '基準大気圧.csvに基準大気圧情報があるかないか？
            If System.IO.File.Exists(CORRECTION_ARRAY_PATH) = False Then

                ' This returns before any output file is opened, so nothing is written and the
                ' dialog stays shown.
                Return "KIJUN_ERR"

            End If

            ' 基準大気圧.csvファイルをShift JIS（932）として開く
            tfp_File = New Microsoft.VisualBasic.FileIO.TextFieldParser( _
                CORRECTION_ARRAY_PATH, System.Text.Encoding.GetEncoding(932))

            '区切文字 , で分割
            tfp_File.TextFieldType = FileIO.FieldType.Delimited
            ' Every parsed line becomes a String() row of CORRECTION_ARRAY, so the code below
            ' addresses it as (row)(column). Its layout is the one the standard branch below
            ' writes with both 地点 lines: header values in column 1 of rows 0–12 and samples from
            ' row 15.
            tfp_File.Delimiters = New String() {","}

            ''"で囲まれた値の解析
            tfp_File.HasFieldsEnclosedInQuotes = True
            ''スペースの削除指定
            tfp_File.TrimWhiteSpace = True

            ' フィールドが終わりになるまで繰り返す
            While Not tfp_File.EndOfData

                ' 1行読み取る
                line = tfp_File.ReadFields()
                ' 行を追加
                CORRECTION_ARRAY.Add(line)

            End While

            tfp_File.Close()

            ' Measurement span: with R_INTERVAL 60 and R_MES_CT 100, DAY_STOP falls 99 minutes
            ' after DAY_START.
            DAY_START = R_MES_START_DATE & R_MES_START_TIME
            DAY_STOP = DAY_START.AddSeconds(R_INTERVAL * (R_MES_CT - 1))

            ' The reference start time comes from row 9, column 1 of the reference file.
            TM_START_DATE = CORRECTION_ARRAY(9)(1)

            ' The interval text is in the form the header code below produces, such as "10min".
            ' Its number is scaled by R_MES_CT - 1: "10min" with 145 samples puts TM_STOP_DATE
            ' 1440 minutes after the start. If the text has no recognised unit, TM_STOP_DATE keeps
            ' its default value.
            If CORRECTION_ARRAY(5)(1).indexof("sec") <> -1 Then
                TM_STOP_DATE = TM_START_DATE.AddSeconds(Replace(CORRECTION_ARRAY(5)(1), "sec", "") * (R_MES_CT - 1))
            ElseIf CORRECTION_ARRAY(5)(1).indexof("min") <> -1 Then
                TM_STOP_DATE = TM_START_DATE.AddMinutes(Replace(CORRECTION_ARRAY(5)(1), "min", "") * (R_MES_CT - 1))
            ElseIf CORRECTION_ARRAY(5)(1).indexof("hour") <> -1 Then
                TM_STOP_DATE = TM_START_DATE.AddHours(Replace(CORRECTION_ARRAY(5)(1), "hour", "") * (R_MES_CT - 1))
            End If

            '基準大気圧データCsv読み込み後 KIJUN_CT :基準大気圧配列数を格納
            KIJUN_CT = (Trim(CORRECTION_ARRAY(11)(1)))

            '測定データ数分の配列を設定
            ReDim KIJUN_TEMP(KIJUN_CT - 1)
            ReDim KIJUN_PRESS(KIJUN_CT - 1)
            ReDim KIJUN_DATE(KIJUN_CT - 1)
            ' These arrays are indexed by measurement sample, while the KIJUN_ arrays are indexed
            ' by reference sample.
            ReDim PRESS_CALC_DATA(CInt(R_MES_CT) - 1)
            ReDim PRESS_CALC_TEMP(CInt(R_MES_CT) - 1)
            ReDim ARR_DELTA_PRESS_DATE(CInt(R_MES_CT) - 1)
            ReDim DELTA_AIR(CInt(R_MES_CT) - 1)
            ReDim KIJUN_ATU_DATA(CInt(R_MES_CT) - 1)


            ' Each sample time is the previous one plus R_INTERVAL seconds, the same stepping the
            ' row loop uses for the printed times.
            ARR_DELTA_PRESS_DATE(0) = DAY_START

            '測定データの測定圧力 及び 測定時間を変換日付に格納
            For varIdxI = 0 To CInt(R_MES_CT) - 1

                If varIdxI > 0 Then
                    ARR_DELTA_PRESS_DATE(varIdxI) = ARR_DELTA_PRESS_DATE(varIdxI - 1).AddSeconds(CInt(R_INTERVAL))
                End If

                PRESS_CALC_DATA(varIdxI) = KPA_DATA(varIdxI)
                PRESS_CALC_TEMP(varIdxI) = TEMP_DATA(varIdxI)

            Next

            KIJUN_DATE(0) = TM_START_DATE
            '基準大気圧データのcsvデータを変換日付データへ格納
            For varIdxI = 0 To KIJUN_CT - 1

                ' Column 1 (date) and column 2 (time) are joined with a space and converted to
                ' DateTime. Column 3 is temperature and column 4 is pressure.
                KIJUN_DATE(varIdxI) = (CORRECTION_ARRAY(15 + varIdxI)(1) & " " & CORRECTION_ARRAY(15 + varIdxI)(2))
                KIJUN_PRESS(varIdxI) = CORRECTION_ARRAY(15 + varIdxI)(4)
                KIJUN_TEMP(varIdxI) = CORRECTION_ARRAY(15 + varIdxI)(3)

            Next

            '開始日時の比較 
            If (DAY_START > TM_START_DATE) And (DAY_START > TM_STOP_DATE) Then

                '開始日時より、基準大気が過去である場合 基準大気データの最新値を適用

                For varIdxI = 0 To CInt(R_MES_CT) - 1
                    ' Measurement starts after the whole reference span, so every sample takes the
                    ' newest reference pressure.
                    DELTA_AIR(varIdxI) = PRESS_CALC_DATA(varIdxI) - KIJUN_PRESS(KIJUN_CT - 1)
                    KIJUN_ATU_DATA(varIdxI) = KIJUN_PRESS(KIJUN_CT - 1)
                    frmMain.FM_SDIG.pgbSave.Value = frmMain.FM_SDIG.pgbSave.Value + 1
                Next

            ElseIf (DAY_STOP < TM_START_DATE) And (DAY_STOP < TM_STOP_DATE) Then

                '停止日時より、基準大気が未来である場合 基準大気データの最古のデータを適用

                For varIdxI = 0 To CInt(R_MES_CT) - 1
                    ' Measurement ends before the reference span, so every sample takes the oldest
                    ' reference pressure.
                    DELTA_AIR(varIdxI) = PRESS_CALC_DATA(varIdxI) - KIJUN_PRESS(0)
                    KIJUN_ATU_DATA(varIdxI) = KIJUN_PRESS(0)
                    frmMain.FM_SDIG.pgbSave.Value = frmMain.FM_SDIG.pgbSave.Value + 1
                Next

            Else

                '開始～停止の中間にある場合 各データ取得日の基準大気圧データから値を取り出す

                For varIdxI = 0 To CInt(R_MES_CT) - 1

                    '取得するデータの数が１個の場合
                    If KIJUN_CT = 1 Then

                        KIJUN_ATU_DATA(varIdxI) = KIJUN_PRESS(0)

                    Else

                        '測定データの時刻に最も近い基準大気圧データを選択する
                        DELTA_TIME = ARR_DELTA_PRESS_DATE(varIdxI) - KIJUN_DATE(0)

                        ' The scan walks forward while the time distance keeps shrinking and stops
                        ' once it grows, which assumes reference times ascend. For a sample at
                        ' 10:07 with references at 10:00, 10:05 and 10:10, the distances are 7, 2
                        ' and 3 minutes, so 10:05 is chosen. On a tie, a later reference at equal
                        ' distance does not count as growing, so the later one wins.
                        For VAR_IDX_K = 0 To KIJUN_CT - 1

                            DELTA_TIME = ARR_DELTA_PRESS_DATE(varIdxI) - KIJUN_DATE(VAR_IDX_K)

                            '時刻が一致する位置で終了
                            If ARR_DELTA_PRESS_DATE(varIdxI) = KIJUN_DATE(VAR_IDX_K) Then
                                KIJUN_ATU_DATA(varIdxI) = KIJUN_PRESS(VAR_IDX_K)
                                Exit For
                            ElseIf VAR_IDX_K > 0 Then
                                '差分が大きくなった場合は直前のデータを適用
                                If Math.Abs(DELTA_TIME.TotalMinutes) > WORK_DEFF Then

                                    ' The distance grew at this index, so the previous reference
                                    ' was the closest.
                                    KIJUN_ATU_DATA(varIdxI) = KIJUN_PRESS(VAR_IDX_K - 1)
                                    Exit For
                                End If

                            End If

                            ' This keeps this index's distance for the next comparison. It is set
                            ' at index 0 before it is first compared, so the value left over from
                            ' the previous sample does not matter.
                            WORK_DEFF = Math.Abs(DELTA_TIME.TotalMinutes)

                            If VAR_IDX_K = (KIJUN_CT - 1) Then

                                ' No exit happened before the last reference, so the last one is
                                ' the closest.
                                KIJUN_ATU_DATA(varIdxI) = KIJUN_PRESS(KIJUN_CT - 1)

                            End If
                        Next
                    End If

                    frmMain.FM_SDIG.pgbSave.Value = frmMain.FM_SDIG.pgbSave.Value + 1
                Next

            End If


            'CSV出力

            FileOpen(1, CSV_PATH, OpenMode.Output)
            ' FileOpen in Output mode replaces any existing file at this path.
            SAVE_FILE_PASS = CSV_PATH

            If R_WATER_LEVEL = "00" Then
                ' Column J repeats the reference file's header values with labels in column I.
                ' Water level "00" marks the atmospheric model, and any other level marks the
                ' water model.
                PrintLine(1, "型番," & "RALVONIA-" & R_WATER_LEVEL & "M（大気圧用）" & ",,,,,,基準大気圧センサ情報,型番," & CORRECTION_ARRAY(0)(1))

            Else

                PrintLine(1, "型番," & "RALVONIA-" & R_WATER_LEVEL & "M（水圧用）" & ",,,,,,基準大気圧センサ情報,型番," & CORRECTION_ARRAY(0)(1))

            End If


            PrintLine(1, "製番," & R_SERIAL_NO & ",,,,,,,製番," & CORRECTION_ARRAY(1)(1))

            If R_FIRM_VER = "10" Or R_FIRM_VER = "11" Then

                ' Firmware "10" or "11" uses R_TITEN1, and firmware above 11 uses R_TITEN1_20. Any
                ' other firmware writes no 地点1 line, which shifts the data rows up by one.
                PrintLine(1, "地点1," & R_TITEN1 & ",,,,,,,地点1," & CORRECTION_ARRAY(2)(1))

            Else

                If CInt(frmMain.FM_SD.R_FIRM_VER) > 11 Then

                    PrintLine(1, "地点1," & R_TITEN1_20 & ",,,,,,,地点1," & CORRECTION_ARRAY(2)(1))

                End If

            End If

            If R_TITEN2 = "00" Then

                ' Only "00" and "01" produce a 地点2 line.
                PrintLine(1, "地点2," & "水中" & ",,,,,,,地点2," & CORRECTION_ARRAY(3)(1))

            ElseIf R_TITEN2 = "01" Then

                PrintLine(1, "地点2," & "大気" & ",,,,,,,地点2," & CORRECTION_ARRAY(3)(1))

            End If

            PrintLine(1, "大気圧補正," & "基準大気圧" & ",,,,,,,大気圧補正," & CORRECTION_ARRAY(4)(1))

            If CLng(R_INTERVAL) < 60 Then
                ' The interval text is built to match what the reference parser above reads. For
                ' example, 30 gives "30sec", 600 gives "10min" and 90 gives "1.5min".
                STR_INTERVAL = R_INTERVAL & "sec"    '測定インターバル　秒　
            ElseIf CLng(R_INTERVAL) < 3600 Then
                STR_INTERVAL = CLng(R_INTERVAL) / 60 & "min"   '分
            ElseIf CLng(R_INTERVAL) >= 3600 Then
                STR_INTERVAL = CLng(R_INTERVAL) / 3600 & "hour"   '時間
            End If

            PrintLine(1, "測定インターバル," & STR_INTERVAL & ",,,,,,,測定インターバル," & CORRECTION_ARRAY(5)(1))

            PrintLine(1, "圧力下限," & R_SCALE_L & "kPa(abs)" & ",,,,,,,圧力下限," & CORRECTION_ARRAY(6)(1))

            PrintLine(1, "圧力上限," & R_SCALE_H & "kPa(abs)" & ",,,,,,,圧力上限," & CORRECTION_ARRAY(7)(1))

            PrintLine(1, "水圧スケール," & R_WATER_LEVEL & "mH2O" & ",,,,,,,水圧スケール," & CORRECTION_ARRAY(8)(1))


            PrintLine(1, "測定開始日時," & R_MES_START_DATE & R_MES_START_TIME & ",,,,,,,測定開始日時," & CORRECTION_ARRAY(9)(1))
            PrintLine(1, "測定停止日時," & R_MES_STOP_DATE & R_MES_STOP_TIME & ",,,,,,,測定停止日時," & CORRECTION_ARRAY(10)(1))

            PrintLine(1, "測定データ数," & R_MES_CT & ",,,,,,,測定データ数," & CORRECTION_ARRAY(11)(1))

            PrintLine(1, "停止の種類," & R_STOP_TYPE & ",,,,,,,停止の種類," & CORRECTION_ARRAY(12)(1))

            PrintLine(1, ",")
            PrintLine(1, "番号. ,日付,時間,温度[℃],測定圧力[kPa(abs)],基準大気圧[kPa(abs)],水圧[mH2O](測定圧力－基準大気圧)×0.10197")

            DELTA_TIME_BY_SEC = R_INTERVAL
            ' varIdxJ is the first data row: 16 with both 地点 lines written, one less for each one
            ' left out above.
            varIdxJ = 16
            If Not (R_FIRM_VER = "10" Or R_FIRM_VER = "11" Or CInt(frmMain.FM_SD.R_FIRM_VER) > 11) Then varIdxJ = varIdxJ - 1
            If Not (R_TITEN2 = "00" Or R_TITEN2 = "01") Then varIdxJ = varIdxJ - 1

            If datasu = 0 Then

                FileClose()
                ' The caller receives the String "False". The file is closed, but the progress
                ' dialog is left shown.
                Return False

            Else
                'データ数分ループ

                ROW_TIME = R_MES_START_DATE & " " & R_MES_START_TIME

                For varIdxRow = 0 To datasu - 1

                    ' Date and time parts are not zero-padded, so a time prints like 9:5:3.
                    STR_WORK1 = ROW_TIME.Year & "/" & ROW_TIME.Month & "/" & ROW_TIME.Day
                    STR_WORK2 = ROW_TIME.Hour & ":" & ROW_TIME.Minute & ":" & ROW_TIME.Second

                    ' With all 13 header lines, the "," line and the column titles before it, row
                    ' 16 is the first data row; varIdxJ follows the lines actually written. Example:
                    ' 111.325 and 101.325 give 10 kPa, so the row shows 1.0197 mH2O.
                    STR_ROW_DATA = Trim(Str(varIdxRow + 1)) & "," & STR_WORK1 & "," & STR_WORK2 & "," & TEMP_DATA(varIdxRow) & "," & KPA_DATA(varIdxRow) & "," & KIJUN_ATU_DATA(varIdxRow) & ",=(E" & varIdxRow + varIdxJ & "-F" & varIdxRow + varIdxJ & ")*0.10197"

                    PrintLine(1, STR_ROW_DATA)

                    ROW_TIME = ROW_TIME.AddSeconds(CInt(R_INTERVAL))

                Next

            End If

            ' Only the reference branch sets the completion text. Both branches hide the dialog
            ' below.
            frmMain.FM_SDIG.lblStates.Text = "保存完了"

        ElseIf DELTA_AIR_CALC_FLAG = False Then
            '基準大気圧のファイルがない場合

            FileOpen(1, CSV_PATH, OpenMode.Output)
            SAVE_FILE_PASS = CSV_PATH

            If R_WATER_LEVEL = "00" Then
                PrintLine(1, "型番," & "RALVONIA-" & R_WATER_LEVEL & "M（大気圧用）")

            Else

                PrintLine(1, "型番," & "RALVONIA-" & R_WATER_LEVEL & "M（水圧用）")

            End If


            PrintLine(1, "製番," & R_SERIAL_NO)

            If R_FIRM_VER = "10" Or R_FIRM_VER = "11" Then

                PrintLine(1, "地点1," & R_TITEN1)

            Else

                If CInt(frmMain.FM_SD.R_FIRM_VER) > 11 Then

                    PrintLine(1, "地点1," & R_TITEN1_20)

                End If

            End If


            If R_TITEN2 = "00" Then

                PrintLine(1, "地点2," & "水中")

            ElseIf R_TITEN2 = "01" Then

                PrintLine(1, "地点2," & "大気")

            End If

            ' Without a reference file, every row is compared with the fixed 101.325 kPa written
            ' in column F.
            PrintLine(1, "大気圧補正," & "標準大気圧 101.325kPa(abs)")

            If CLng(R_INTERVAL) < 60 Then
                STR_INTERVAL = R_INTERVAL & "sec"    '測定インターバル　秒　
            ElseIf CLng(R_INTERVAL) < 3600 Then
                STR_INTERVAL = CLng(R_INTERVAL) / 60 & "min"   '分
            ElseIf CLng(R_INTERVAL) >= 3600 Then
                STR_INTERVAL = CLng(R_INTERVAL) / 3600 & "hour"   '時間
            End If

            PrintLine(1, "測定インターバル," & STR_INTERVAL)

            PrintLine(1, "圧力下限," & R_SCALE_L & "kPa(abs)")

            PrintLine(1, "圧力上限," & R_SCALE_H & "kPa(abs)")

            PrintLine(1, "水圧スケール," & R_WATER_LEVEL & "mH2O")


            PrintLine(1, "測定開始日時," & R_MES_START_DATE & R_MES_START_TIME)

            PrintLine(1, "測定停止日時," & R_MES_STOP_DATE & R_MES_STOP_TIME)

            PrintLine(1, "測定データ数," & R_MES_CT)

            PrintLine(1, "停止の種類," & R_STOP_TYPE)

            PrintLine(1, ",")
            PrintLine(1, "番号. ,日付,時間,温度[℃],測定圧力[kPa(abs)],標準大気圧[kPa(abs)],水圧[mH2O](測定圧力－標準大気圧)×0.10197")

            DELTA_TIME_BY_SEC = R_INTERVAL
            ' varIdxJ is the first data row: 16 with both 地点 lines written, one less for each one
            ' left out above.
            varIdxJ = 16
            If Not (R_FIRM_VER = "10" Or R_FIRM_VER = "11" Or CInt(frmMain.FM_SD.R_FIRM_VER) > 11) Then varIdxJ = varIdxJ - 1
            If Not (R_TITEN2 = "00" Or R_TITEN2 = "01") Then varIdxJ = varIdxJ - 1

            If datasu = 0 Then

                FileClose()
                Return False

            Else
                'データ数分ループ

                ROW_TIME = R_MES_START_DATE & " " & R_MES_START_TIME

                For varIdxRow = 0 To datasu - 1

                    STR_WORK1 = ROW_TIME.Year & "/" & ROW_TIME.Month & "/" & ROW_TIME.Day
                    STR_WORK2 = ROW_TIME.Hour & ":" & ROW_TIME.Minute & ":" & ROW_TIME.Second

                    ' Column F holds the literal 101.325, so a reading of 121.325 gives (121.325 -
                    ' 101.325) × 0.10197 = 2.0394 mH2O.
                    STR_ROW_DATA = Trim(Str(varIdxRow + 1)) & "," & STR_WORK1 & "," & STR_WORK2 & "," & TEMP_DATA(varIdxRow) & "," & KPA_DATA(varIdxRow) & "," & "101.325" & ",=(E" & varIdxRow + varIdxJ & "-F" & varIdxRow + varIdxJ & ")*0.10197"

                    PrintLine(1, STR_ROW_DATA)

                    ROW_TIME = ROW_TIME.AddSeconds(CInt(R_INTERVAL))

                    ' Here progress follows written rows, so it reaches the bar's maximum only
                    ' when datasu equals R_MES_CT.
                    frmMain.FM_SDIG.pgbSave.Value = frmMain.FM_SDIG.pgbSave.Value + 1

                Next
            End If

        End If

        Call frmMain.FM_SDIG.Hide() '進捗状況ダイアログを閉じる

        ' Closing without a file number closes file 1, which both branches opened.
        FileClose()

        Return "OK"

    End Function
End Class
