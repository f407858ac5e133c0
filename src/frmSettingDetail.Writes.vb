' Writes device settings from the settings dialog through fncCmdSend and, for most settings, reads
' them back to confirm. Each click handler clears its result label and disables its button, then
' gates the write on fncWriteBeforeChk. It calls a fnc…W routine and finally shows that routine's
' status string before re-enabling the button. The write routines usually send a write command,
' then a read command, and compare the data the device returns in REC_232C_DATA with what was
' sent. A match stores the value in a W_ field, and the handler then copies it into the R_ field
' and the frmMain DISP_ field. REC_232C_DATA holds only the reply to the last command, so each
' routine reads it straight after its own read command.
Option Explicit On
Option Strict Off


Partial Public Class frmSettingDetail
    Inherits Form


    ''' <summary>
    ''' Reads the firmware version first, because the version decides between the one-character
    ''' title write and the 20-character title write.
    ''' </summary>
    Private Sub btnTiten1W_Click(sender As Object, e As EventArgs) Handles btnTiten1W.Click

        lblTiten1OkNg.Text = ""
        btnTiten1W.Enabled = False
        Dim Ret As String

        Ret = fncWriteBeforeChk()
        If Ret = "OK" Then


            Ret = fncVerR()

            If Ret <> "OK" Then
                lblTiten1OkNg.Text = Ret
                btnTiten1W.Enabled = True
                Exit Sub
            End If

            ' R_FIRM_VER is the string built by fncVerR, so "10" and "11" are compared as text
            ' here.
            If R_FIRM_VER = "10" Or R_FIRM_VER = "11" Then

                Ret = fncTiten1W(cmbTiten1W.Text)
                If Ret = "OK" Then
                    lblTiten1OkNg.Text = "OK"
                    frmMain.DISP_TITEN1 = W_TITEN1
                    R_TITEN1 = W_TITEN1
                End If

            Else

                ' This check converts the version held by frmMain.FM_SD with CInt, so a value of
                ' "12" or above takes the 20-character path.
                If CInt(frmMain.FM_SD.R_FIRM_VER) > 11 Then
                    ' The 20-character path stores the text itself in W_TITEN1_20, as the
                    ' one-character path stores the letter in W_TITEN1.
                    Ret = fncTiten1_20W(txtTiten1_20W.Text)
                    If Ret = "OK" Then
                        lblTiten1OkNg.Text = "OK"
                        frmMain.DISP_TITEN1_20 = W_TITEN1_20
                        R_TITEN1_20 = W_TITEN1_20
                    End If

                End If

            End If

        End If

        ' The label ends with Ret whatever the outcome, so a failure code from any step replaces
        ' the cleared text.
        lblTiten1OkNg.Text = Ret
        btnTiten1W.Enabled = True
    End Sub

    ''' <summary>
    ''' Writes one character as its two-digit hex code, then reads the current value back and
    ''' compares the first two hex characters of the reply.
    ''' </summary>
    Public Function fncTiten1W(ByVal [in] As String) As String
        Dim Ret As String
        Dim text As String
        Dim Data As Integer

        ' Asc takes only the first character of the input, so the input must have at least one
        ' character. For example, "A" gives 65, which becomes Hex "41".
        Data = Asc([in])

        [in] = Trim(Hex(Data))
        ' Codes below 16 give one hex digit, so a "0" is added in front. For example, a tab (9)
        ' becomes "09" and matches the two-character readback.
        If Len([in]) = 1 Then [in] = "0" + [in]

        Ret = fncCmdSend(HEX_STX, HEX_TITEN1_W, [in], "00", "00", REC_DATA_BYTE)

        If Ret <> "OK" Then Return Ret

        Ret = fncCmdSend(HEX_STX, HEX_TITEN1_NOW_R, "00", "00", "00", REC_DATA_BYTE)
        If Ret <> "OK" Then Return Ret

        text = REC_232C_DATA

        text = Mid(text, 1, 2)


        ' W_TITEN1 is set only on a match, so the caller copies a value the device has confirmed.
        If [in] = text Then
            W_TITEN1 = Chr(Data)
            Return "OK"
        Else
            Return "COMP_ERR"
        End If

    End Function

    ''' <summary>
    ''' Sends the 20-character count command with the fixed count "20" and stores that count in
    ''' W_TITEN1_CT_20.
    ''' </summary>
    Public Function fncwritetest() As String

        Dim Ret As String

        Ret = fncCmdSend(HEX_STX, HEX_TITEN1_20_CT_W, "20", "00", "00", REC_DATA_BYTE)
        If Ret <> "OK" Then Return Ret
        W_TITEN1_CT_20 = "20"

    End Function

    ''' <summary>
    ''' Writes one character at the position given in mojime. The position is padded to two digits,
    ''' but the character code is sent exactly as Hex returns it.
    ''' </summary>
    Public Function fncwrite1chartest(ByVal [char] As String, mojime As String) As String

        Dim Ret As String
        Dim writechar As String
        Dim Data As Integer

        Data = Asc([char])

        writechar = Trim(Hex(Data))

        ' Pads only a one-character position. For example, "5" becomes "05".
        If Len(mojime) < 2 Then mojime = "0" + mojime

        Ret = fncCmdSend(HEX_STX, HEX_TITEN1_20_W, writechar, mojime, "00", REC_DATA_BYTE)
        If Ret <> "OK" Then Return Ret
        W_TITEN1_CT_20 = "20"


    End Function


    ''' <summary>
    ''' Sends the character count first, then one command for each character with a 1-based hex
    ''' position. No readback follows, so success only means that every send returned "OK". Text
    ''' over 20 characters returns "STR_OVER" before anything is sent.
    ''' </summary>
    Public Function fncTiten1_20W(ByVal [in] As String) As String

        Dim i As Long
        Dim Ret As String
        Dim text As String
        Dim Data As Integer
        Dim mojime As String


        ' The text is trimmed first, so the length limit, the count header and the characters sent
        ' below all use the same text.
        [in] = Trim([in])
        If Len(Trim([in])) > 20 Then Return "STR_OVER"

        '31M/Cヘッダー 分類(00)、入力データ文字数(nn),2Byte目以降は入力データ（可変)
        '入力文字数nn は1文字ずつLOOP

        text = Hex(Len(Trim([in])))

        ' The count header is always two hex digits. For example, a length of 12 gives "C", which
        ' is padded to "0C".
        If Len(text) = 1 Then text = "0" + text

        Ret = fncCmdSend(HEX_STX, HEX_TITEN1_20_CT_W, text, "00", "00", REC_DATA_BYTE)
        If Ret <> "OK" Then Return Ret


        '文字POSの指定(00)、文字CODE(xxxx)１Byte

        text = ""

        ' For "AB", this sends code "41" at position "01" and then code "42" at position "02". It
        ' stops at the first send that fails.
        For i = 1 To Len([in])

            Data = Asc([in].Substring(CInt(i - 1), 1))

            text = Trim(Hex(Data))

            ' The position i is converted to hex as well, so position 10 goes out as "0A".
            mojime = Hex(i)
            If Len(mojime) = 1 Then mojime = "0" + mojime
            If Len(text) = 1 Then text = "0" + text

            Ret = fncCmdSend(HEX_STX, HEX_TITEN1_20_W, text, mojime, "00", REC_DATA_BYTE)
            If Ret <> "OK" Then Return Ret

        Next i

        '読み出しは出来なかった

        W_TITEN1_20 = [in]

        Return "OK"

    End Function

    Public Function fncNowMemR() As String

        Dim Ret As String

        Ret = fncCmdSend(HEX_STX, HEX_MEMORY_R, "00", "00", "00", REC_DATA_BYTE)

        ' This reads the second character of the received data. "0" maps to memory "01" and "1"
        ' maps to "02". Any other value leaves the function returning Nothing.
        If REC_232C_DATA.Substring(1, 1) = "0" Then
            Return "01"
        ElseIf REC_232C_DATA.Substring(1, 1) = "1" Then
            Return "02"
        End If

    End Function
    ''' <summary>
    ''' Shows either the gate failure or the result of the date-and-time write.
    ''' </summary>
    Private Sub btnNowTimeW_Click(sender As Object, e As EventArgs) Handles btnNowTimeW.Click
        lblNowTimeOkNg.Text = ""
        btnNowTimeW.Enabled = False

        Dim Ret As String
        Ret = fncWriteBeforeChk()

        If Ret = "OK" Then

            lblNowTimeOkNg.Text = fncNowTimeW(txtNowYearW.Text, txtNowMonthW.Text, txtNowdayW.Text, txtNowHourW.Text, txtNowMiniteW.Text, txtNowSecW.Text)

        Else
            lblNowTimeOkNg.Text = Ret

        End If
        btnNowTimeW.Enabled = True

    End Sub

    ''' <summary>
    ''' Writes the date and verifies it before writing the time, so a date mismatch returns
    ''' "COMP_ERR" and the time is not sent. Each field must already be the two-character text that
    ''' the readback is compared against.
    ''' </summary>
    Public Function fncNowTimeW(ByVal year As String, ByVal month As String, ByVal day As String, ByVal hour As String, ByVal min As String, ByVal sec As String) As String
        Dim Ret As String
        Dim text As String

        Ret = fncCmdSend(HEX_STX, HEX_DATE_W, year, month, day, REC_DATA_BYTE)
        If Ret <> "OK" Then Return Ret

        Ret = fncCmdSend(HEX_STX, HEX_DATE_R, "00", "00", "00", REC_DATA_BYTE)
        If Ret <> "OK" Then Return Ret

        text = REC_232C_DATA

        ' The date reply is read as three two-character fields at offsets 1, 3 and 5, in year,
        ' month, day order.
        If Mid(text, 1, 2) <> year Or _
            Mid(text, 3, 2) <> month Or _
            Mid(text, 5, 2) <> day Then
            Return "COMP_ERR"
        End If


        Ret = fncCmdSend(HEX_STX, HEX_TIME_W, hour, min, sec, REC_DATA_BYTE)
        If Ret <> "OK" Then Return Ret

        Ret = fncCmdSend(HEX_STX, HEX_TIME_R, "00", "00", "00", REC_DATA_BYTE)
        If Ret <> "OK" Then Return Ret

        text = REC_232C_DATA

        ' Only hour and minute are compared here. The seconds sent in the time write are not
        ' checked.
        If Mid(text, 1, 2) <> hour Or _
            Mid(text, 3, 2) <> min Then
            Return "COMP_ERR"
        End If



        Return "OK"

    End Function


    ''' <summary>
    ''' Clears and re-enables the reserve result label and button. No command is sent from this
    ''' handler.
    ''' </summary>
    Private Sub btnReserveW_Click(sender As Object, e As EventArgs) Handles btnReserveW.Click

        btnReserveW.Enabled = False

        lblReserveOkNg.Text = ""

        btnReserveW.Enabled = True

    End Sub

    ''' <summary>
    ''' Writes the reserve date, reads it back and compares the first six reply characters with
    ''' year+month+day.
    ''' </summary>
    Public Function fncReserveYmdW(ByVal year As String, ByVal month As String, ByVal day As String) As String
        Dim Ret As String
        Dim text As String
        Dim text2 As String

        Ret = fncCmdSend(HEX_STX, HEX_RESERVE_YMD_W, year, month, day, REC_DATA_BYTE)
        If Ret <> "OK" Then Return Ret

        Ret = fncCmdSend(HEX_STX, HEX_RESERVE_YMD_R, "00", "00", "00", REC_DATA_BYTE)
        If Ret <> "OK" Then Return Ret


        text = REC_232C_DATA
        ' Substring(0, 6) needs a reply of at least six characters.
        text = text.Substring(0, 6)

        text2 = year + month + day

        If text = text2 Then

            ' A match stores the date as "20yy/mm/dd". For example, "yymmdd" becomes "20yy/mm/dd".
            W_RESERVE_YMD = "20" + text.Substring(0, 2) + "/" + text.Substring(2, 2) + "/" + text.Substring(4, 2)

            Return "OK"
        Else

            Return "COMP_ERR"
        End If


    End Function


    ''' <summary>
    ''' Writes the reserve hour, minute and on/off flag, then compares the six-character readback
    ''' with hour+minute+flag.
    ''' </summary>
    Public Function fncReserveTimeW(ByVal hour As String, ByVal minute As String, ByVal onoff As Integer) As String

        Dim Ret As String
        Dim flag As String
        Dim text2 As String
        Dim text3 As String


        ' onoff 1 maps to flag "01" and onoff 0 maps to flag "00".
        If onoff = 1 Then
            flag = "01"
        ElseIf onoff = 0 Then
            flag = "00"

        End If

        Ret = fncCmdSend(HEX_STX, HEX_RESERVE_W, hour, minute, flag, REC_DATA_BYTE)
        If Ret <> "OK" Then Return Ret

        Ret = fncCmdSend(HEX_STX, HEX_RESERVE_TIME_R, "00", "00", "00", REC_DATA_BYTE)
        If Ret <> "OK" Then Return Ret


        text2 = REC_232C_DATA
        text2 = text2.Substring(0, 6)

        ' For example, hour "08", minute "30" and onoff 1 give "083001".
        text3 = hour + minute + flag

        If text2 = text3 Then
            ' The written time is stored with a colon, for example "08:30", and the flag is stored
            ' separately, for example "01".
            W_RESERVE_TIME = text2.Substring(0, 2) + ":" + text2.Substring(2, 2)
            W_RESERVE_FLAG = text2.Substring(4, 2)
            Return "OK"
        Else
            Return "COMP_ERR"
        End If

    End Function


    ''' <summary>
    ''' Reads the reserve time and flag into the R_ fields.
    ''' </summary>
    Public Function fncReserveTimeR() As String
        Dim Ret As String

        Ret = fncCmdSend(HEX_STX, HEX_RESERVE_TIME_R, "00", "00", "00", REC_DATA_BYTE)
        If Ret <> "OK" Then Return Ret


        Ret = REC_232C_DATA
        R_RESERVE_FLAG = REC_232C_DATA.Substring(4, 2)
        ' Unlike fncReserveTimeW, the time is kept as four digits without a colon, for example
        ' "0830".
        R_RESERVE_TIME = REC_232C_DATA.Substring(0, 4)
        Return "OK"
    End Function

    ''' <summary>
    ''' Reads the reserve date and formats it as "20yy/mm/dd", the same format fncReserveYmdW
    ''' produces.
    ''' </summary>
    Public Function fncReserveYmdR() As String
        Dim Ret As String

        Ret = fncCmdSend(HEX_STX, HEX_RESERVE_YMD_R, "00", "00", "00", REC_DATA_BYTE)
        If Ret <> "OK" Then Return Ret


        Ret = REC_232C_DATA

        R_RESERVE_YMD = "20" + REC_232C_DATA.Substring(0, 2) + "/" + REC_232C_DATA.Substring(2, 2) + "/" + REC_232C_DATA.Substring(4, 2)

        Return "OK"
    End Function

    ''' <summary>
    ''' Maps the selected interval to seconds, writes it and, on success, copies the verified
    ''' W_INTERVAL to the display and to R_INTERVAL.
    ''' </summary>
    Private Sub btnIntervalW_Click(sender As Object, e As EventArgs) Handles btnIntervalW.Click
        lblIntervalOkNg.Text = ""
        btnIntervalW.Enabled = False

        Dim Ret As String
        Dim sec As String

        ' Indexes 0 to 11 map to 60 through 36000 seconds. This is the same table that
        ' cmbIntervalW_SelectedIndexChanged uses.
        If cmbIntervalW.SelectedIndex = 0 Then
            sec = "60"
        ElseIf cmbIntervalW.SelectedIndex = 1 Then
            sec = "120"
        ElseIf cmbIntervalW.SelectedIndex = 2 Then
            sec = "180"
        ElseIf cmbIntervalW.SelectedIndex = 3 Then
            sec = "300"
        ElseIf cmbIntervalW.SelectedIndex = 4 Then
            sec = "600"
        ElseIf cmbIntervalW.SelectedIndex = 5 Then
            sec = "1200"
        ElseIf cmbIntervalW.SelectedIndex = 6 Then
            sec = "1800"


        ElseIf cmbIntervalW.SelectedIndex = 7 Then
            sec = "3600"
        ElseIf cmbIntervalW.SelectedIndex = 8 Then
            sec = "7200"
        ElseIf cmbIntervalW.SelectedIndex = 9 Then
            sec = "10800"
        ElseIf cmbIntervalW.SelectedIndex = 10 Then
            sec = "18000"
        ElseIf cmbIntervalW.SelectedIndex = 11 Then
            sec = "36000"

        End If

        Ret = fncWriteBeforeChk()
        If Ret = "OK" Then

            Ret = fncIntervalW(sec)
            If Ret = "OK" Then

                frmMain.DISP_INTERVAL = W_INTERVAL
                R_INTERVAL = W_INTERVAL


            End If

        End If

        lblIntervalOkNg.Text = Ret
        btnIntervalW.Enabled = True
    End Sub


    ''' <summary>
    ''' Splits the seconds into high and low hex bytes, writes them, then compares the first four
    ''' reply characters with High+Low.
    ''' </summary>
    Public Function fncIntervalW(ByVal [in] As String) As String
        Dim Ret As String
        Dim comp As String
        Dim Data As String
        Dim High As String
        Dim Low As String

        ' fncSecTo2Byte returns four hex digits, so the first two are the high byte and the last
        ' two are the low byte.
        High = fncSecTo2Byte([in]).Substring(0, 2)
        Low = fncSecTo2Byte([in]).Substring(2, 2)

        Ret = fncCmdSend(HEX_STX, HEX_INTERVAL_W, High, Low, "00", REC_DATA_BYTE)
        If Ret <> "OK" Then Return Ret

        Ret = fncCmdSend(HEX_STX, HEX_INTERVAL_NOW_R, "00", "00", "00", REC_DATA_BYTE)
        If Ret <> "OK" Then Return Ret

        Ret = REC_232C_DATA

        Data = Mid(Ret, 1, 4)


        comp = High + Low

        If Data = comp Then

            ' Rebuilds the seconds from the confirmed bytes. For example, "012C" gives 1*256+44 =
            ' 300.
            W_INTERVAL = (Val("&H" + comp.Substring(0, 2)) * 256) + Val("&H" + comp.Substring(2, 2))

            Return "OK"
        Else
            Return "COMP_ERR"
        End If


    End Function

    ''' <summary>
    ''' Returns seconds as four hex digits by padding Hex to a fixed width. For example, "60" gives
    ''' "3C", which becomes "003C", and "300" gives "12C", which becomes "012C". The longest table
    ''' value, 36000, gives "8CA0".
    ''' </summary>
    Public Function fncSecTo2Byte(ByVal sec As String) As String

        If CLng(sec) < 256 Then
            If Len(Hex(sec)) = 1 Then
                Return "000" + Hex(sec)
            ElseIf Len(Hex(sec)) = 2 Then
                Return "00" + Hex(sec)
            End If
        Else
            If Len(Hex(sec)) = 3 Then
                Return "0" + Hex(sec)
            ElseIf Len(Hex(sec)) = 4 Then
                Return Hex(sec)
            End If

        End If


    End Function

    ''' <summary>
    ''' Stores the chosen interval in W_INTERVAL as soon as the selection changes, using the same
    ''' index table as the write button.
    ''' </summary>
    Private Sub cmbIntervalW_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbIntervalW.SelectedIndexChanged

        If cmbIntervalW.SelectedIndex = 0 Then
            W_INTERVAL = "60"
        ElseIf cmbIntervalW.SelectedIndex = 1 Then
            W_INTERVAL = "120"
        ElseIf cmbIntervalW.SelectedIndex = 2 Then
            W_INTERVAL = "180"
        ElseIf cmbIntervalW.SelectedIndex = 3 Then
            W_INTERVAL = "300"
        ElseIf cmbIntervalW.SelectedIndex = 4 Then
            W_INTERVAL = "600"
        ElseIf cmbIntervalW.SelectedIndex = 5 Then
            W_INTERVAL = "1200"
        ElseIf cmbIntervalW.SelectedIndex = 6 Then
            W_INTERVAL = "1800"


        ElseIf cmbIntervalW.SelectedIndex = 7 Then
            W_INTERVAL = "3600"
        ElseIf cmbIntervalW.SelectedIndex = 8 Then
            W_INTERVAL = "7200"
        ElseIf cmbIntervalW.SelectedIndex = 9 Then
            W_INTERVAL = "10800"

        ElseIf cmbIntervalW.SelectedIndex = 10 Then
            W_INTERVAL = "18000"

        ElseIf cmbIntervalW.SelectedIndex = 11 Then
            W_INTERVAL = "36000"

        End If


    End Sub

    ''' <summary>
    ''' Runs fncVrefR before the zero write and stops if it fails, because fncZeroW converts the
    ''' readback through fncStr16bitToDbl, which scales by VREF.
    ''' </summary>
    Private Sub btnZeroW_Click(sender As Object, e As EventArgs) Handles btnZeroW.Click
        lblZeroOkNg.Text = ""
        btnZeroW.Enabled = False

        Dim Ret As String

        Ret = fncWriteBeforeChk()
        If Ret = "OK" Then

            Ret = fncVrefR()

            If Ret = "OK" Then

                Ret = fncZeroW()

                If Ret = "OK" Then

                    R_ZERO_AD = W_ZERO_AD

                    lblZeroW.Text = W_ZERO_AD


                End If
            End If
        End If

        lblZeroOkNg.Text = Ret

        ' DISP_VER is refreshed from R_FIRM_VER on every click, whether the write succeeded or
        ' not.
        frmMain.DISP_VER = R_FIRM_VER

        btnZeroW.Enabled = True

    End Sub

    ''' <summary>
    ''' Sends the zero command, reads the zero value back and converts it. No comparison is made, so
    ''' the read value itself becomes W_ZERO_AD.
    ''' </summary>
    Public Function fncZeroW() As String
        Dim Ret As String

        Ret = fncCmdSend(HEX_STX, HEX_ZERO_W, "00", "00", "00", REC_DATA_BYTE)
        If Ret <> "OK" Then Return Ret

        Ret = fncCmdSend(HEX_STX, HEX_ZERO_R, "00", "00", "00", REC_DATA_BYTE)
        If Ret <> "OK" Then Return Ret


        W_ZERO_AD = fncStr16bitToDbl(REC_232C_DATA)

        Return "OK"

    End Function

    ''' <summary>
    ''' Converts the first four hex characters to a fraction of VREF. For example, "FFFF" gives VREF
    ''' and "8000" gives VREF*32768/65535, just over half.
    ''' </summary>
    Private Function fncStr16bitToDbl(ByVal dat As String) As Double
        Return (VREF / 65535) * Convert.ToInt32(Mid(dat, 1, 4), 16)
    End Function

    ''' <summary>
    ''' Like the zero write, this reads VREF first so that the span readback is scaled correctly.
    ''' </summary>
    Private Sub btnSpanW_Click(sender As Object, e As EventArgs) Handles btnSpanW.Click
        lblSpanOkNg.Text = ""
        btnSpanW.Enabled = False

        Dim Ret As String

        Ret = fncWriteBeforeChk()
        If Ret = "OK" Then

            Ret = fncVrefR()

            If Ret = "OK" Then

                Ret = fncSpanW()

                If Ret = "OK" Then

                    lblSpanW.Text = W_SPAN_AD

                    R_SPAN_AD = W_SPAN_AD


                End If
            End If
        End If

        lblSpanOkNg.Text = Ret
        btnSpanW.Enabled = True

    End Sub

    ''' <summary>
    ''' Sends the span command and stores the converted readback in W_SPAN_AD without comparing it.
    ''' </summary>
    Public Function fncSpanW() As String
        Dim Ret As String

        Ret = fncCmdSend(HEX_STX, HEX_SPAN_W, "00", "00", "00", REC_DATA_BYTE)
        If Ret <> "OK" Then Return Ret

        Ret = fncCmdSend(HEX_STX, HEX_SPAN_R, "00", "00", "00", REC_DATA_BYTE)
        If Ret <> "OK" Then Return Ret



        W_SPAN_AD = fncStr16bitToDbl(REC_232C_DATA)

        Return "OK"

    End Function


    Private Sub cmbScaleW_SelectedIndexChanged(sender As Object, e As EventArgs)



    End Sub

    ''' <summary>
    ''' Trims the input before writing, so surrounding spaces do not affect the numeric check or the
    ''' hex value.
    ''' </summary>
    Private Sub btnScaleLW_Click(sender As Object, e As EventArgs) Handles btnScaleLW.Click
        lblScaleLOkNg.Text = ""
        btnScaleLW.Enabled = False

        Dim Ret As String

        Ret = fncWriteBeforeChk()
        If Ret = "OK" Then

            Ret = fncScaleLW(Trim(txtScaleLW.Text))

            If Ret = "OK" Then

                frmMain.DISP_SCALE_L = W_SCALE_L
                R_SCALE_L = W_SCALE_L

            End If

        End If

        lblScaleLOkNg.Text = Ret
        btnScaleLW.Enabled = True

    End Sub

    ''' <summary>
    ''' Checks that the input is numeric, converts it to a high byte and a low byte, writes them,
    ''' and compares the first four reply characters with High+Low.
    ''' </summary>
    Public Function fncScaleLW(ByVal dat As String) As String

        Dim Ret As String
        Dim High As String
        Dim Low As String

        If IsNumeric(dat) = False Then Return "INPUT_ERR"
        ' W_SCALE_L is set before the write, but the caller copies it on only when the result is
        ' "OK".
        W_SCALE_L = dat

        dat = Hex(CInt(dat))
        ' Hex output of one to four digits is padded to two bytes. For example, 500 gives "1F4",
        ' so High is "01" and Low is "F4".
        If Len(dat) = 4 Then
            High = dat.Substring(0, 2)
            Low = dat.Substring(2, 2)
        ElseIf Len(dat) = 3 Then
            High = "0" + dat.Substring(0, 1)
            Low = dat.Substring(1, 2)
        ElseIf Len(dat) = 2 Then
            High = "00"
            Low = dat.Substring(0, 2)
        ElseIf Len(dat) = 1 Then
            High = "00"
            Low = "0" + dat.Substring(0, 1)

        End If


        dat = High + Low

        Ret = fncCmdSend(HEX_STX, HEX_SCALE_L_W, High, Low, "00", REC_DATA_BYTE)
        If Ret <> "OK" Then Return Ret

        Ret = fncCmdSend(HEX_STX, HEX_SCALE_NOW_L_R, "00", "00", "00", REC_DATA_BYTE)
        If Ret <> "OK" Then Return Ret


        Ret = REC_232C_DATA

        Ret = Mid(Ret, 1, 4)

        If Ret = dat Then
            Return "OK"
        Else
            Return "COMP_ERR"

        End If

    End Function


    ''' <summary>
    ''' Shows the gate failure or the result of the total-count reset.
    ''' </summary>
    Private Sub btnCtRstW_Click(sender As Object, e As EventArgs) Handles btnCtRstW.Click
        lblCtRstOkNg.Text = ""
        btnCtRstW.Enabled = False

        Dim Ret As String

        Ret = fncWriteBeforeChk()

        If Ret = "OK" Then

            lblCtRstOkNg.Text = fncCtRstW()

        Else
            lblCtRstOkNg.Text = Ret
        End If

        btnCtRstW.Enabled = True
    End Sub

    ''' <summary>
    ''' Sends the total-count reset command. This write has no readback, so the result is the send
    ''' status.
    ''' </summary>
    Public Function fncCtRstW() As String
        Dim Ret As String

        Ret = fncCmdSend(HEX_STX, HEX_TOTAL_CT_RST_W, "00", "00", "00", REC_DATA_BYTE)
        If Ret <> "OK" Then Return Ret

        Return "OK"
    End Function

    ''' <summary>
    ''' Maps the preheat text "1sec" through "5sec" to "01" through "05" in R_PREHEAT. Any other
    ''' text leaves R_PREHEAT unchanged.
    ''' </summary>
    Private Sub cmbPreheatW_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPreheatW.SelectedIndexChanged
        If cmbPreheatW.Text = "1sec" Then
            R_PREHEAT = "01"

        ElseIf cmbPreheatW.Text = "2sec" Then
            R_PREHEAT = "02"


        ElseIf cmbPreheatW.Text = "3sec" Then
            R_PREHEAT = "03"


        ElseIf cmbPreheatW.Text = "4sec" Then
            R_PREHEAT = "04"


        ElseIf cmbPreheatW.Text = "5sec" Then
            R_PREHEAT = "05"


        End If
    End Sub

    Private Sub btnPreheatW_Click(sender As Object, e As EventArgs) Handles btnPreheatW.Click

    End Sub

    ''' <summary>
    ''' Writes the forced count to the memory chosen in the combo box and shows the result.
    ''' </summary>
    Private Sub btnKyouseiCtW_Click(sender As Object, e As EventArgs) Handles btnKyouseiCtW.Click

        lblKyouseiCtOkNg.Text = ""
        btnKyouseiCtW.Enabled = False

        Dim Ret As String

        Ret = fncWriteBeforeChk()

        If Ret = "OK" Then

            lblKyouseiCtOkNg.Text = fncKyouseiCtW(txtKyouseiCtW.Text, cmbKyouseiCtW.Text)

        Else
            lblKyouseiCtOkNg.Text = Ret
        End If

        btnKyouseiCtW.Enabled = True

    End Sub

    ''' <summary>
    ''' Converts the count to four hex digits, writes it to memory M0 or M1, then reads that memory
    ''' back and compares the first four characters.
    ''' </summary>
    Public Function fncKyouseiCtW(ByVal ct As String, ByVal memory As String) As String
        Dim Ret As String
        Dim text As String
        Dim SelectMemory As String

        If IsNumeric(ct) = False Then Return "INPUT_ERR"
        ' Hex converts the numeric string, so "100" gives "64", which is padded to "0064" and then
        ' split into "00" and "64".
        Ret = Trim(Hex(ct))

        If Len(Ret) = 1 Then
            Ret = "000" + Ret
        ElseIf Len(Ret) = 2 Then
            Ret = "00" + Ret
        ElseIf Len(Ret) = 3 Then
            Ret = "0" + Ret
        End If

        text = Ret

        ' "M0" selects "01" and "M1" selects "02". The same code is used for the write and for the
        ' readback.
        If memory = "M0" Then
            SelectMemory = "01"
        ElseIf memory = "M1" Then
            SelectMemory = "02"
        End If

        Ret = fncCmdSend(HEX_STX, HEX_FORCING_WRITE_W, Mid(Ret, 1, 2), Mid(Ret, 3, 2), SelectMemory, REC_DATA_BYTE)
        If Ret <> "OK" Then Return Ret

        Ret = fncCmdSend(HEX_STX, HEX_MESURE_CT_R, SelectMemory, "00", "00", REC_DATA_BYTE)
        If Ret <> "OK" Then Return Ret


        Ret = REC_232C_DATA
        Ret = Mid(Ret, 1, 4)

        If Ret = text Then

            Return "OK"

        Else

            Return "COMP_ERR"

        End If

    End Function

    Private Sub btnDsOn_Click(sender As Object, e As EventArgs) Handles btnDsOn.Click

    End Sub


    ''' <summary>
    ''' Sends the DS-on command and returns the send status. No readback is made.
    ''' </summary>
    Public Function fncDsOn() As String
        Dim Ret As String

        Ret = fncCmdSend(HEX_STX, HEX_DS_ON_W, "00", "00", "00", REC_DATA_BYTE)
        If Ret <> "OK" Then Return Ret
        Return "OK"
    End Function

    ''' <summary>
    ''' Builds R_FIRM_VER from the decimal values of the first two reply bytes. For example, "0100"
    ''' gives "10", "0102" gives "12", and "010A" gives "110".
    ''' </summary>
    Public Function fncVerR() As String

        Dim Ret As String
        Dim Char1 As String
        Dim Char2 As String
        Dim Data As Integer
        Dim D2 As Integer

        Ret = fncCmdSend(HEX_STX, HEX_VERSION_R, "00", "00", "00", REC_DATA_BYTE)
        If Ret <> "OK" Then Return Ret

        Ret = REC_232C_DATA

        Char1 = Mid(Ret, 1, 2)
        Char2 = Mid(Ret, 3, 2)

        Data = Val("&H" + Char1)
        Char1 = Trim(Str(Data))

        D2 = Val("&H" + Char2)
        Char2 = Trim(Str(D2))

        R_FIRM_VER = Char1 + Char2

        Return "OK"

    End Function

    ''' <summary>
    ''' Combines the first two reply bytes into one number and stores it as decimal text.
    ''' </summary>
    Public Function fncSerR() As String

        Dim Ret As String
        Dim Char1 As String
        Dim Char2 As String
        Dim Data As Integer
        Dim D2 As Integer

        Ret = fncCmdSend(HEX_STX, HEX_SERIAL_R, "00", "00", "00", REC_DATA_BYTE)
        If Ret <> "OK" Then Return Ret

        Ret = REC_232C_DATA

        Char1 = Mid(Ret, 1, 2)
        Char2 = Mid(Ret, 3, 2)

        ' The first byte is the high byte. For example, "0102" gives 1*256+2 = 258, so R_SERIAL_NO
        ' becomes "258".
        Data = Val("&H" + Char1) * 256
        D2 = Val("&H" + Char2)

        Data = Data + D2

        R_SERIAL_NO = Trim(Str(Data))

        Return "OK"

    End Function

    ''' <summary>
    ''' Reads the one-character title for the memory in R_NOW_MEMORY_CMD and turns its hex code back
    ''' into a character.
    ''' </summary>
    Public Function fncTiten1R() As String
        Dim Ret As String
        Dim Char1 As String
        Dim Data As Integer

        Ret = fncCmdSend(HEX_STX, HEX_TITEN1_R, R_NOW_MEMORY_CMD, "00", "00", REC_DATA_BYTE)


        If Ret <> "OK" Then Return Ret

        Ret = REC_232C_DATA

        Char1 = Mid(Ret, 1, 2)

        Data = Val("&H" + Char1)
        ' For example, a reply starting with "41" gives 65, which becomes "A" in R_TITEN1.
        Char1 = Convert.ToChar(Data)


        R_TITEN1 = Char1

        Return "OK"

    End Function



End Class
