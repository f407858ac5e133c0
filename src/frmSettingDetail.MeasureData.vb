' Reads measurement results and device settings from the sensor over the serial port and stores
' them in shared fields used by the detail-settings form. Most readers send one command frame
' through fncCmdSend, then slice the hex reply left in REC_232C_DATA into fields such as
' R_ZERO_AD, R_MES_START_DATE or R_STOP_TYPE. Each returns "OK", or the error string from the send
' unchanged. The bulk read goes through CmdSendAllMesData and RS232RecAllMesData, which stream
' five-byte records into TEMP_DATA and KPA_DATA. The pressure conversion depends on R_ZERO_AD and
' R_SPAN_AD, which the zero and span readers set.
Imports System.IO

Partial Public Class frmSettingDetail
    Inherits System.Windows.Forms.Form

    ' 基本設定１から詳細設定へ引き渡される完了のＭＣＵから基本設定１へ渡される引数

    ' 基本設定２　で使用される項目


    ''
    ''  メソッド名　fncAllMesDataR
    ''  説明　全測定データの読み込み
    ''  返却値　
    ''  変更履歴　0
    ''
    Public Function fncAllMesDataR() As String
        Dim res As String
        ' Bulk read of the file selected by R_NOW_MEMORY_CMD, expecting R_MES_CT records; on
        ' success the converted values are in TEMP_DATA and KPA_DATA, not in the return value.
        res = CmdSendAllMesData(HEX_STX, HEX_ALL_DATA_READ_R, R_NOW_MEMORY_CMD, "00", "00", R_MES_CT)
        If res <> "OK" Then
            Return res
        End If
        Return "OK"
    End Function

    ''
    ''  メソッド名　fncZeroAdR
    ''  説明　0補正値の読み込み
    ''  返却値　
    ''  変更履歴　0
    ''
    Public Function fncZeroAdR() As String
        Dim res As String
        res = fncCmdSend(HEX_STX, HEX_ZERO_R, "00", "00", "00", REC_DATA_BYTE)
        If res <> "OK" Then
            Return res
        End If
        res = REC_232C_DATA
        Dim Rec232C_DATA_HIGH, Rec232C_DATA_LOW As String
        Dim Rec232C_DATA_HIGH_VAL, Rec232C_DATA_LOW_VAL As Integer
        ' The first four hex characters of the reply form a big-endian 16-bit AD count, for
        ' example "8000" gives 128*256+0 = 32768.
        Rec232C_DATA_HIGH = Mid(REC_232C_DATA, 1, 2)
        Rec232C_DATA_LOW = Mid(REC_232C_DATA, 3, 2)
        Rec232C_DATA_HIGH_VAL = Val("&H" & Rec232C_DATA_HIGH) * 256
        Rec232C_DATA_LOW_VAL = Val("&H" & Rec232C_DATA_LOW)
        Rec232C_DATA_HIGH_VAL = Rec232C_DATA_HIGH_VAL + Rec232C_DATA_LOW_VAL
        ' Scales the 0..65535 count to a voltage against VREF, so 32768 gives about half of VREF;
        ' fncKpaConvert uses this as its zero point.
        R_ZERO_AD = (VREF / 65535) * Rec232C_DATA_HIGH_VAL
        Return "OK"
    End Function

    ''
    ''  メソッド名　fncSpanAdR
    ''  説明　Span値の読み込み
    ''  返却値　
    ''  変更履歴　0
    ''
    Public Function fncSpanAdR() As String
        Dim res As String
        res = fncCmdSend(HEX_STX, HEX_SPAN_R, "00", "00", "00", REC_DATA_BYTE)
        If res <> "OK" Then
            Return res
        End If
        res = REC_232C_DATA
        Dim Rec232C_DATA_HIGH, Rec232C_DATA_LOW As String
        Dim Rec232C_DATA_HIGH_VAL, Rec232C_DATA_LOW_VAL As Integer
        ' Same 16-bit big-endian decoding as the zero read; the result becomes the upper reference
        ' point in fncKpaConvert.
        Rec232C_DATA_HIGH = Mid(REC_232C_DATA, 1, 2)
        Rec232C_DATA_LOW = Mid(REC_232C_DATA, 3, 2)
        Rec232C_DATA_HIGH_VAL = Val("&H" & Rec232C_DATA_HIGH) * 256
        Rec232C_DATA_LOW_VAL = Val("&H" & Rec232C_DATA_LOW)
        Rec232C_DATA_HIGH_VAL = Rec232C_DATA_HIGH_VAL + Rec232C_DATA_LOW_VAL
        R_SPAN_AD = (VREF / 65535) * Rec232C_DATA_HIGH_VAL
        Return "OK"
    End Function

    ''
    ''  メソッド名　fncMesStartDateR
    ''  説明　測定開始日時（年月日）の読み込み
    ''       測定前の状態で使用する　現在見ている測定ファイルの開始日時を返す
    ''  返却値　
    ''  変更履歴　0
    ''
    Public Function fncMesStartDateR() As String

        Dim res As String
        ' R_NOW_MEMORY_CMD as the first parameter selects the stored measurement file being
        ' viewed; the Now variants below send "00" there instead.
        res = fncCmdSend(HEX_STX, HEX_START_DATE_R, R_NOW_MEMORY_CMD, "00", "00", REC_DATA_BYTE)
        If res <> "OK" Then
            Return res
        End If
        res = REC_232C_DATA
        Dim RecData_YEAR, RecData_MOUTH, RecData_DAY As String
        ' The reply's first six characters are taken as year, month and day pairs (YYMMDD).
        RecData_YEAR = Mid(REC_232C_DATA, 1, 2)
        RecData_MOUTH = Mid(REC_232C_DATA, 3, 2)
        RecData_DAY = Mid(REC_232C_DATA, 5, 2)
        ' The trailing space lets the start time be appended directly to form a date-time string.
        R_MES_START_DATE = RecData_YEAR & "/" & RecData_MOUTH & "/" & RecData_DAY & " "
        Return "OK"
    End Function

    ''
    ''  メソッド名　fncMesStartDateNowR
    ''  説明　測定開始日時（年月日）の読み込み
    ''        異常終了時以外使用されることは無いハズ!!!!
    ''  返却値　
    ''  変更履歴　0
    ''
    Public Function fncMesStartDateNowR() As String

        Dim res As String
        ' Sends "00" instead of the memory selector, so the device is not told which stored file
        ' to read; the result goes into the same R_MES_START_DATE field as the stored-file read.
        res = fncCmdSend(HEX_STX, HEX_START_DATE_NOW_R, "00", "00", "00", REC_DATA_BYTE)
        If res <> "OK" Then
            Return res
        End If
        res = REC_232C_DATA
        Dim RecData_YEAR, RecData_MOUTH, RecData_DAY As String
        RecData_YEAR = Mid(REC_232C_DATA, 1, 2)
        RecData_MOUTH = Mid(REC_232C_DATA, 3, 2)
        RecData_DAY = Mid(REC_232C_DATA, 5, 2)
        ' Overwrites whatever fncMesStartDateR stored, so the last of the two readers called wins.
        R_MES_START_DATE = RecData_YEAR & "/" & RecData_MOUTH & "/" & RecData_DAY & " "
        Return "OK"
    End Function

    ''
    ''  メソッド名　fncMesStartTimeR
    ''  説明　測定開始日時（時分秒）の読み込み
    ''       測定前の状態で使用する　現在見ている測定ファイルの開始時間を返す
    ''  返却値　
    ''  変更履歴　0
    ''
    Public Function fncMesStartTimeR() As String

        Dim res As String
        ' Time reply is read the same way as the date: three two-character pairs in hour, minute,
        ' second order.
        res = fncCmdSend(HEX_STX, HEX_START_TIME_R, R_NOW_MEMORY_CMD, "00", "00", REC_DATA_BYTE)
        If res <> "OK" Then
            Return res
        End If
        res = REC_232C_DATA
        Dim RecData_HOUR, RecData_MINUTES, RecData_SECOUND As String
        RecData_HOUR = Mid(REC_232C_DATA, 1, 2)
        RecData_MINUTES = Mid(REC_232C_DATA, 3, 2)
        RecData_SECOUND = Mid(REC_232C_DATA, 5, 2)
        ' Unlike the date fields, no trailing space is added, giving "HH:MM:SS".
        R_MES_START_TIME = RecData_HOUR & ":" & RecData_MINUTES & ":" & RecData_SECOUND
        Return "OK"
    End Function

    ''
    ''  メソッド名　fncMesStartTimeNowR
    ''  説明　測定開始日時（時分秒）の読み込み
    ''        異常終了時以外使用されることは無いハズ!!!!
    ''  返却値　
    ''  変更履歴　0
    ''
    Public Function fncMesStartTimeNowR() As String

        Dim res As String
        ' Shares R_MES_START_TIME with fncMesStartTimeR; the last call decides the shown value.
        res = fncCmdSend(HEX_STX, HEX_START_TIME_NOW_R, "00", "00", "00", REC_DATA_BYTE)
        If res <> "OK" Then
            Return res
        End If
        res = REC_232C_DATA
        Dim RecData_HOUR, RecData_MINUTES, RecData_SECOUND As String
        RecData_HOUR = Mid(REC_232C_DATA, 1, 2)
        RecData_MINUTES = Mid(REC_232C_DATA, 3, 2)
        RecData_SECOUND = Mid(REC_232C_DATA, 5, 2)
        R_MES_START_TIME = RecData_HOUR & ":" & RecData_MINUTES & ":" & RecData_SECOUND
        Return "OK"
    End Function

    ''
    ''  メソッド名　fncMesStopDateR
    ''  説明　測定完了日時（年月日）の読み込み
    ''       測定前の状態で使用する　現在見ている測定ファイルの完了日時を返す
    ''  返却値　
    ''  変更履歴　0
    ''
    Public Function fncMesStopDateR() As String

        Dim res As String
        ' Same YYMMDD decoding as the start date, stored into the stop-date field with the
        ' trailing space separator.
        res = fncCmdSend(HEX_STX, HEX_STOP_DATE_R, R_NOW_MEMORY_CMD, "00", "00", REC_DATA_BYTE)
        If res <> "OK" Then
            Return res
        End If
        res = REC_232C_DATA
        Dim RecData_YEAR, RecData_MOUTH, RecData_DAY As String
        RecData_YEAR = Mid(REC_232C_DATA, 1, 2)
        RecData_MOUTH = Mid(REC_232C_DATA, 3, 2)
        RecData_DAY = Mid(REC_232C_DATA, 5, 2)
        R_MES_STOP_DATE = RecData_YEAR & "/" & RecData_MOUTH & "/" & RecData_DAY & " "
        Return "OK"
    End Function

    ''
    ''  メソッド名　fncMesStopDateNowR
    ''  説明　測定完了日時（年月日）の読み込み
    ''        異常終了時以外使用されることは無いハズ!!!!
    ''
    Public Function fncMesStopDateNowR() As String

        Dim res As String
        ' Sends "00" instead of the memory selector, like the other Now readers; writes the same
        ' R_MES_STOP_DATE field.
        res = fncCmdSend(HEX_STX, HEX_STOP_DATE_NOW_R, "00", "00", "00", REC_DATA_BYTE)
        If res <> "OK" Then
            Return res
        End If
        res = REC_232C_DATA
        Dim RecData_YEAR, RecData_MOUTH, RecData_DAY As String
        RecData_YEAR = Mid(REC_232C_DATA, 1, 2)
        RecData_MOUTH = Mid(REC_232C_DATA, 3, 2)
        RecData_DAY = Mid(REC_232C_DATA, 5, 2)
        R_MES_STOP_DATE = RecData_YEAR & "/" & RecData_MOUTH & "/" & RecData_DAY & " "
        Return "OK"
    End Function


    ''
    ''  メソッド名　fncMesStopTimeR
    ''  説明　測定完了日時（時分秒）の読み込み
    ''       測定前の状態で使用する　現在見ている測定ファイルの完了時間を返す
    ''  返却値　
    ''  変更履歴　0
    ''
    Public Function fncMesStopTimeR() As String

        Dim res As String
        ' Stop time of the selected stored file, decoded as HH, MM, SS pairs.
        res = fncCmdSend(HEX_STX, HEX_STOP_TIME_R, R_NOW_MEMORY_CMD, "00", "00", REC_DATA_BYTE)
        If res <> "OK" Then
            Return res
        End If
        res = REC_232C_DATA
        Dim RecData_HOUR, RecData_MINUTES, RecData_SECOUND As String
        RecData_HOUR = Mid(REC_232C_DATA, 1, 2)
        RecData_MINUTES = Mid(REC_232C_DATA, 3, 2)
        RecData_SECOUND = Mid(REC_232C_DATA, 5, 2)
        R_MES_STOP_TIME = RecData_HOUR & ":" & RecData_MINUTES & ":" & RecData_SECOUND
        Return "OK"
    End Function

    ''
    ''  メソッド名　fncMesStopTimeNowR
    ''  説明　測定完了日時（時分秒）の読み込み
    ''       測定中以降に使用する
    ''  返却値　
    ''  変更履歴　0
    ''
    Public Function fncMesStopTimeNowR() As String

        Dim res As String
        ' Writes the same R_MES_STOP_TIME field as fncMesStopTimeR.
        res = fncCmdSend(HEX_STX, HEX_STOP_TIME_NOW_R, "00", "00", "00", REC_DATA_BYTE)
        If res <> "OK" Then
            Return res
        End If
        res = REC_232C_DATA
        Dim RecData_HOUR, RecData_MINUTES, RecData_SECOUND As String
        RecData_HOUR = Mid(REC_232C_DATA, 1, 2)
        RecData_MINUTES = Mid(REC_232C_DATA, 3, 2)
        RecData_SECOUND = Mid(REC_232C_DATA, 5, 2)
        R_MES_STOP_TIME = RecData_HOUR & ":" & RecData_MINUTES & ":" & RecData_SECOUND
        Return "OK"
    End Function

    ''
    ''  メソッド名　fncRtcSetDate
    ''  説明　ＲＴＣの設定日付の読み込み
    ''       
    ''  返却値　
    ''  変更履歴　0
    ''
    Public Function fncRtcSetDate() As String

        Dim res As String
        ' No memory selector is sent; the reply uses the same YYMMDD layout.
        res = fncCmdSend(HEX_STX, HEX_RTC_SET_DATE_R, "00", "00", "00", REC_DATA_BYTE)
        If res <> "OK" Then
            Return res
        End If
        res = REC_232C_DATA
        Dim RecData_YEAR, RecData_MOUTH, RecData_DAY As String
        RecData_YEAR = Mid(REC_232C_DATA, 1, 2)
        RecData_MOUTH = Mid(REC_232C_DATA, 3, 2)
        RecData_DAY = Mid(REC_232C_DATA, 5, 2)
        ' No trailing space here, unlike the measurement date fields.
        R_RTC_SET_DATE = RecData_YEAR & "/" & RecData_MOUTH & "/" & RecData_DAY
        Return "OK"
    End Function


    ''
    ''  メソッド名　fncStopTypeR
    ''  説明　停止時のデータを読み込み
    ''       測定前の状態２回目以降使用する　現在見ている測定が何故終了又は非常停止かを表す
    ''  返却値　
    ''  変更履歴　0
    ''
    Public Function fncStopTypeR() As String

        Dim data_str As String
        Dim res As String
        ' The stop reason is the first byte of the reply, as two hex characters.
        res = fncCmdSend(HEX_STX, HEX_STOP_TYPE_R, R_NOW_MEMORY_CMD, "00", "00", REC_DATA_BYTE)
        If res <> "OK" Then
            Return res
        End If
        res = REC_232C_DATA
        data_str = Mid(REC_232C_DATA, 1, 2)
        ' Codes "00" to "05" map to label texts; any other code leaves R_STOP_TYPE holding its
        ' previous value.
        If data_str = "00" Then
            R_STOP_TYPE = "通常　停止"
        ElseIf data_str = "01" Then
            R_STOP_TYPE = "メモリフル　停止"
        ElseIf data_str = "02" Then
            R_STOP_TYPE = "電池電圧低下　停止"
        ElseIf data_str = "03" Then
            R_STOP_TYPE = "使用回数限度　停止"
        ElseIf data_str = "04" Then
            R_STOP_TYPE = "指定回数　停止"
        ElseIf data_str = "05" Then
            R_STOP_TYPE = "指定日時　停止"
        End If
        Return "OK"
    End Function

    ''
    ''  メソッド名　fncStopTypeNowR
    ''  説明　停止時のデータを読み込み
    ''       異常停止中　非常停止したデータを把握するために使用
    ''  返却値　
    ''  変更履歴　0
    ''
    Public Function fncStopTypeNowR() As String

        Dim data_str As String
        Dim res As String
        ' Uses the Now command without a memory selector.
        res = fncCmdSend(HEX_STX, HEX_STOP_TYPE_NOW_R, "00", "00", "00", REC_DATA_BYTE)
        If res <> "OK" Then
            Return res
        End If
        res = REC_232C_DATA
        data_str = Mid(REC_232C_DATA, 1, 2)
        ' Only codes "00" to "03" are mapped here, with label texts written without the inner
        ' space; other codes keep the previous R_STOP_TYPE.
        If data_str = "00" Then
            R_STOP_TYPE = "通常停止"
        ElseIf data_str = "01" Then
            R_STOP_TYPE = "メモリフル停止"
        ElseIf data_str = "02" Then
            R_STOP_TYPE = "電池電圧低下停止"
        ElseIf data_str = "03" Then
            R_STOP_TYPE = "使用回数限度"
        End If
        Return "OK"
    End Function

    ''セーブ開始ボタン---2017.12.26
    Private Sub btnSaveData_Click(sender As Object, e As EventArgs) Handles btnSaveData.Click
        ' Both flags are cleared before the save, so the save is not run in either flagged mode.
        DELTA_AIR_SAVE_MODE_FLAG = False
        DELTA_AIR_CALC_FLAG = False

        ' 測定前チェック
        If fncWriteBeforeChk() <> "OK" Then
        End If

        ' fncSaveCsv receives R_NOW_BEFORE, and the string it returns is shown in the save-start
        ' label.
        lblSaveStartDateTime.Text = fncSaveCsv(R_NOW_BEFORE)   '18.03.16 5502-165 セーブダイアログ修正
    End Sub

    ''
    '' データセーブにおける、ファイル選択のダイアログを表示し、選択されたファイル名を保持する
    '' キャンセルされた場合は、FALSEを返す
    ''
    Public Function fncDataSaveShow() As Boolean
        'CSV,またはLVGファイル形式で保存
        Dim SaveFileDialog = New SaveFileDialog()
        ' Dialog defaults come from the shared INI_DIRECTORY and CSV_PATH, so it reopens where the
        ' last save went.
        SaveFileDialog.Title = "CSVファイル形式で保存"
        ' 初期表示するディレクトリを指定。
        SaveFileDialog.InitialDirectory = INI_DIRECTORY
        ' 初期表示するファイル名を指定。
        SaveFileDialog.FileName = CSV_PATH
        ' [ファイルの種類]に表示するフィルタを指定。
        SaveFileDialog.Filter = "csv files (*.csv)|*.csv|All files (*.*)|*.*"
        ' [ファイルの種類]ではじめに選択されるものを指定。
        SaveFileDialog.FilterIndex = 1
        ' [ダイアログを閉じる前に現在のディレクトリを復元する]を指定。
        SaveFileDialog.RestoreDirectory = True
        ' [ヘルプボタンを表示する]を指定。
        SaveFileDialog.ShowHelp = False
        ' 存在しないファイル名を指定した場合に確認メッセージを出さない。
        SaveFileDialog.CreatePrompt = False

        ' On OK both shared paths are updated; on cancel neither changes and False is returned.
        If (SaveFileDialog.ShowDialog() = DialogResult.OK) Then
            ' [保存]ボタンをクリックした場合の処理。
            CSV_PATH = SaveFileDialog.FileName
            ' Stored with a trailing backslash so it can be used directly as a directory prefix.
            INI_DIRECTORY = Path.GetDirectoryName(SaveFileDialog.FileName) + "\"
        Else
            ' [キャンセル]ボタンをクリックした場合の処理。
            Return False
        End If
        Return True
    End Function

    '''
    '''  メソッド名　btnTiten2W_Click
    '''  説明　選定２書き込みボタンがクリックされた場合のハンドラ
    '''
    Private Sub btnTiten2W_Click(sender As Object, e As EventArgs) Handles btnTiten2W.Click

        ' Clearing the result label first means a stale OK/NG text is never shown during a new
        ' write.
        Dim res As String
        ' メッセージの消去とボタン不許可
        lblTiten2OkNg.Text = ""
        ' The button stays disabled for the whole serial exchange so a second click cannot start
        ' an overlapping write; every exit path re-enables it.
        btnTiten2W.Enabled = False
        ' 測定前チェック
        res = fncWriteBeforeChk()
        ' A failed pre-write check shows its message and sends nothing to the device.
        If res <> "OK" Then
            btnTiten2W.Enabled = True
            lblTiten2OkNg.Text = res
            Exit Sub
        End If
        ' The combo index is written as the code; on "OK" the confirmed value is copied into both
        ' the form field and the main form's display field.
        res = fncTiten2W(cmbTiten2W.SelectedIndex)
        If res = "OK" Then
            R_TITEN2 = W_TITEN2
            frmMain.DISP_TITEN2 = W_TITEN2 ' 15.08.18追加
        End If
        ' Shows "OK", "COMP_ERR" or the serial error string returned by fncTiten2W.
        lblTiten2OkNg.Text = res
        btnTiten2W.Enabled = True
    End Sub


    ''
    ''  メソッド名　fncTiten2W　()
    ''  [説明]
    ''  選定２(コメント２)の設定     
    ''  [引数]
    ''  value　選択されたインデックス
    ''  [返却値]
    ''  時刻計2.5kg/8kg、０～１０MＰａ
    ''  0x4A ＝ "00"
    ''  0x4B ＝ "01"
    ''  0x4C ＝ "02"
    ''  0x4D ＝ "03"
    ''  [変更履歴]
    ''   
    Public Function fncTiten2W(ByVal value As Integer) As String
        ' Writes the selection code, then reads it back and compares the two.
        Dim res As String    ' 応答
        Dim code As String  ' 書き込む用

        ' Only indexes 0 to 9 give a two-character code, for example 2 gives "02"; the device echo
        ' is compared against this exact string.
        code = "0" & value '数値を二桁の文字列に変換

        ' Write command; its reply content is not checked beyond the send result.
        res = fncCmdSend(HEX_STX, HEX_TITEN2_W, code, "00", "00", REC_DATA_BYTE)
        If res <> "OK" Then
            Return res
        End If
        ':読み込み確認
        res = fncCmdSend(HEX_STX, HEX_TITEN2_NOW_R, "00", "00", "00", REC_DATA_BYTE) 'REC_DATA_BYTEは送られて来るデータのバイト数
        ' Read-back of the current value; its first two reply characters must equal the written
        ' code.
        If res <> "OK" Then
            Return res
        End If
        res = REC_232C_DATA
        res = Mid(res, 1, 2)
        ' W_TITEN2 changes only when the echo matches, so a mismatch leaves the previous value and
        ' returns "COMP_ERR".
        If code = res Then
            W_TITEN2 = code
            Return "OK"
        End If
        Return "COMP_ERR"

    End Function
    '''
    ''' メソッド名　CmdSendAllMesData
    ''' 説明　　/コマンド送信をおこない成否をかえす
    '''   data0         ' 送信コマンド
    '''   data1         ' 送信PARAM1
    '''   data2         ' 送信DATA1
    '''   data3         ' 送信DATA2
    '''   data4         ' 送信DATA3
    ''' 　kaisu_a       ' 受信するデータ数
    ''' 　返却値
    '''     成否返却　　 %=OK , REC_TIME_OUT , REC_CHECK_SUM_ERR , SERIAL_EXCEPTION
    '''
    ''' 変更履歴　0
    '''
    Public Function CmdSendAllMesData(data0 As String, data1 As String, data2 As String, data3 As String, data4 As String, kaisu_a As Integer) As String

        ' Builds a six-byte frame (header, command, three parameters, checksum), sends it, and
        ' hands reception to RS232RecAllMesData.
        Dim kekka As String
        Dim data(5) As String
        Dim send_data(5) As Byte

        Try
            ' Discarding unread bytes keeps leftovers from an earlier exchange from being parsed
            ' as the first record.
            srlSenser.DiscardInBuffer()

            data(0) = data0                                                                                 'ヘッダー　0x02
            data(1) = data1                                                                                 'コマンド
            data(2) = data2                                                                                 'コマンド詳細設定１
            data(3) = data3                                                                                 'コマンド詳細設定２
            data(4) = data4                                                                                 'コマンド詳細設定３
            '---20180320 チェックサム計算----
            data(5) = CheckSumCreate(CInt("&H" & data1), CInt("&H" & data2), CInt("&H" & data3), CInt("&H" & data4))        'チェックサム
            ''送信データに変換
            For i As Integer = 0 To 5
                ' Each two-character hex string is converted to its byte value through the "&H"
                ' prefix.
                send_data(i) = "&H" & data(i)
                Threading.Thread.Sleep(10)
            Next
            ' The whole frame is written in one call; the sleeps above run while the array is
            ' built, not between bytes on the wire.
            srlSenser.Write(send_data, 0, 6)                                                                              'コマンドの発信

            ' DTR is held high only while the records are being received.
            srlSenser.DtrEnable = True

            ' Two seconds is the longest allowed gap before each record, not the limit for the
            ' whole transfer.
            kekka = RS232RecAllMesData(2000, kaisu_a)

            srlSenser.DtrEnable = False
        Catch ex As Exception
            ' Any exception, whether from the port, the conversions or reception, is reduced to
            ' this single status string.
            Return "SERIAL_EXCEPTION"
            ' ひとまず成否をかえすのが目的の為、例外はここで処理しない
        End Try
        Return kekka
    End Function


    ''
    ''  メソッド名　RS232RecAllMesData
    ''  説明　全測定データの受信
    ''  引数　waittime        最大待ち時間msec
    ''  kaisu_a            ' 受信するデータ数
    '''
    ''  受信データは 5バイト（温度2バイト、圧力2バイト、チェックサム1バイト）で1件のデータとする
    ''
    ''  返却値
    ''   OK
    ''   REC_TIME_OUT ALL
    ''   REC_CHECK_SUM_ERR ALL
    ''   REC_DATA_ERR ALL
    ''
    ''  変更履歴　0
    ''
    Public Function RS232RecAllMesData(waittime As Integer, kaisu_a As Integer) As String

        ' Reads five-byte records until kaisu_a have arrived: temperature high and low, pressure
        ' high and low, then checksum.
        Dim res As String                               '文字列
        Dim RecvData(4) As String
        Dim Data0_Value As Integer                      '取得データ
        Dim Data1_Value As Integer                      '取得データ
        Dim Data2_Value As Integer                      '取得データ
        Dim Data3_Value As Integer                      '取得データ
        Dim Data4_Value As Integer                      '取得データ
        Dim rec_count As Integer = 0                    '受信済みデータ数


        ' The stopwatch measures silence on the line; it is restarted after every accepted record.
        SW_SD.Reset()   ' ストップウォッチ開始
        SW_SD.Start()
        frmMain.FM_SDIG.pgbSave.Value = 0
        ' Progress bar range follows R_MES_CT, and its value is advanced by one per stored record.
        frmMain.FM_SDIG.pgbSave.Maximum = CInt(CLng(R_MES_CT))
        frmMain.FM_SDIG.pgbSave.Minimum = 0
        frmMain.FM_SDIG.lblStates.Text = "データ受信中"
        ' タイムアウトチェック
        Do
            ' Nothing is read until a full record is buffered, so a partial record stays in the
            ' buffer until the next pass.
            If (srlSenser.BytesToRead >= 5) Then
                For i As Integer = 0 To 4
                    ' Each byte is turned into exactly two hex characters, for example 5 becomes
                    ' "5" and then "05".
                    res = Trim(Hex(srlSenser.ReadByte()))
                    If Len(res) = 1 Then res = "0" & res
                    RecvData(i) = res
                Next
                If IsNumeric("&H" & RecvData(0)) Then
                    Data0_Value = "&H" & RecvData(0)                                                '10進数変換
                Else
                    Return "REC_DATA_ERR ALL"
                End If
                If IsNumeric("&H" & RecvData(1)) Then
                    Data1_Value = "&H" & RecvData(1)                                                '10進数変換
                Else
                    Return "REC_DATA_ERR ALL"
                End If
                If IsNumeric("&H" & RecvData(2)) Then
                    Data2_Value = "&H" & RecvData(2)                                                '10進数変換
                Else
                    Return "REC_DATA_ERR ALL"
                End If
                If IsNumeric("&H" & RecvData(3)) Then
                    Data3_Value = "&H" & RecvData(3)                                                '10進数変換
                Else
                    Return "REC_DATA_ERR ALL"
                End If
                If IsNumeric("&H" & RecvData(4)) Then
                    Data4_Value = "&H" & RecvData(4)                                                '10進数変換　チェックサム
                Else
                    Return "REC_DATA_ERR ALL"
                End If

                '//''
                '//' チェックサムチェック
                '//'
                If (RecieveDataChkSum(Data0_Value, Data1_Value, Data2_Value, Data3_Value) <> Data4_Value) Then
                    SW_SD.Stop()
                    Return "REC_CHECK_SUM_ERR ALL"
                End If
                Dim TEMP As String
                Dim KPA As String
                ' Concatenating high then low pairs rebuilds each 16-bit value as a four-character
                ' hex string, for example "01" & "90" gives "0190".
                TEMP = RecvData(0) & RecvData(1)                      '静電容量センサが測定したデータを上下８ビットに分かれているデータを１６進数の文字列に連結する
                KPA = RecvData(2) & RecvData(3)                     ' 圧力データ16進数文字列

                TEMP = fncTempConvert(TEMP)                  '温度データは16進数で表現されている
                ' TEMP_DATA and KPA_DATA are indexed by record number, so they must hold at least
                ' kaisu_a entries.
                TEMP_DATA(rec_count) = TEMP                     '温度データを変換し配列に移す

                ' The last pressure voltage is also left in R_NOW_PRESS_V after the loop.
                R_NOW_PRESS_V = fncStr16bitToDbl(KPA)       '圧力データを16進数を２進数の文字列に変換してから10進数に変換
                ' The converted kPa value gets gain R_D_GAIN, then the offset
                ' R_D_OFFSET*R_D_OFFSET_P is added, and the result is kept as a three-decimal
                ' string.
                KPA = Format(fncKpaConvert(R_NOW_PRESS_V) * R_D_GAIN + R_D_OFFSET * R_D_OFFSET_P, "0.000")     '変換式による値を出す、値オフセット、ゲイン調整
                KPA_DATA(rec_count) = KPA

                rec_count = rec_count + 1
                frmMain.FM_SDIG.pgbSave.Value = rec_count
                ' Completion is tested only after a record is stored, so kaisu_a must be at least
                ' 1 for this to return "OK".
                If rec_count <> kaisu_a Then                 ' 計測回数分データを取得する
                    SW_SD.Reset()   ' ストップウォッチリセット
                    SW_SD.Start()
                Else
                    Return "OK"
                End If
            Else
                ' DoEvents keeps the form and progress bar responsive while the loop polls the
                ' port.
                System.Windows.Forms.Application.DoEvents()
                Threading.Thread.Sleep(1)
                ' Timeout applies only while waiting; a steady stream of records never times out
                ' however long it runs.
                If (SW_SD.ElapsedMilliseconds > waittime) Then
                    SW_SD.Stop()
                    Return "REC_TIME_OUT ALL"
                End If
            End If
        Loop
    End Function


    ''
    ''  メソッド名　fncTempConvert
    ''  温度データのAD値を%-RHに変換
    ''  引数　dat　AD値　16進文字列型
    ''  返却値　変換後の%-RH　文字列

    Public Function fncTempConvert(ByVal dat As String)
        ' Returns the value as text with an explicit sign, which is the form that goes into
        ' TEMP_DATA.
        Dim dat_fixed As String  '　変換後の%-RH
        Dim stemp_int As Short  '  dat値を%-RH変換係数で割ったScale値
        Dim s_kisuu As Integer  ' dat_fixed にした際の文字数
        Dim temp_val As Single  ' 変換後の値

        dat = "&H" & dat
        ' The four hex characters are parsed by Val and stored in a Short.
        stemp_int = Val(dat)

        ' Scale値に変換係数を掛けて変換後の値を出す
        temp_val = stemp_int * 0.0625 '温度　%-RH = scale値 ・ 計算式

        ' 画面表示とCSVファイルの保存用に文字列にする 先頭に符号をつける
        dat_fixed = Trim(Str(temp_val))

        ' Str writes fractions below one without a leading zero, for example .5, so a zero is
        ' inserted.
        If Mid(dat_fixed, 1, 1) = "." Then          '先頭が"."の場合は"0"を補う
            dat_fixed = "0" & dat_fixed
        ElseIf Mid(dat_fixed, 1, 1) = "-" And Mid(dat_fixed, 2, 1) = "." Then   ' -.1等を-0.1に直す
            s_kisuu = Len(dat_fixed)
            ' For "-.5" this keeps ".5"'s digits after the dot, giving "-0.5".
            dat_fixed = Mid(dat_fixed, 3, s_kisuu - 2)
            dat_fixed = "-0." & dat_fixed
        End If
        dat_fixed = Trim(dat_fixed)

        ' 変換後の値に符号が付いていない場合符号をつける
        If Mid(dat_fixed, 1, 1) <> "-" Then dat_fixed = "+" & dat_fixed
        Return dat_fixed

    End Function

    ''
    ''  メソッド名　fncKpaConvert
    ''  [説明]
    ''  寒暖計圧力のAD値をKpa-Aに変換
    ''  [引数]
    ''  dat_v　寒暖計圧力AD値の電圧値　文字列型
    ''  [返却値]
    ''  変換後の圧力[Kpa-A]　文字列型
    ''   
    ''  [変更履歴]
    ''  0
    ''   
    Function fncKpaConvert(ByVal dat_v As String) As String

        ' Linear map from the zero/span voltages to the R_SCALE_L..R_SCALE_H range.
        Dim adSpan As Double
        Dim scale_kisuu As Integer
        Dim dat_kpa As Double

        ' R_SPAN_AD and R_ZERO_AD must differ, since this span is a divisor.
        adSpan = R_SPAN_AD - R_ZERO_AD
        scale_kisuu = CInt(R_SCALE_H) - CInt(R_SCALE_L)
        ' For example with zero 0.5, span 4.5, scale 0..1000 and dat_v 2.5: 1000*(2.5-0.5)/4.0+0 =
        ' 500.
        dat_kpa = (scale_kisuu * (dat_v - R_ZERO_AD) / adSpan) + CInt(R_SCALE_L)
        Return dat_kpa

    End Function


End Class
