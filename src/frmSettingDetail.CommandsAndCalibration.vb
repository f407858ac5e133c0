' Configures and calibrates a sensor over a serial link, from a settings form. The constructor
' fills the command-code table, the buffers and the combo boxes, then starts the clock timer and
' calls srlSenserInit. Each write button follows one path: it disables itself, runs
' fncWriteBeforeChk, then calls a fnc…W function. That function sends the command with fncCmdSend,
' sends the matching read command, and compares the start of REC_232C_DATA with what it sent. The
' result string ("OK", "COMP_ERR" or the error passed up) goes to the button's label, and on "OK"
' the W_ value is copied into the R_ and frmMain display fields. The zero and span writes depend
' on VREF, so fncVrefR must succeed before them.
Imports System.IO.Ports

Partial Public Class frmSettingDetail
    Inherits System.Windows.Forms.Form

    Dim SW_SD As New Stopwatch()

    ''' <summary>
    ''' Sets the shared command codes before InitializeComponent, so FORM_TITLE and the codes are
    ''' ready before the Load handler runs. Each code is two hex digits that fncCmdSend receives as
    ''' its command argument.
    ''' </summary>
    Public Sub New()
        HEX_STX = "02"
        HEX_VERSION_W = "00"
        HEX_SELIAL_W = "01"
        HEX_DATE_W = "03"
        HEX_TIME_W = "04"
        HEX_INTERVAL_W = "05"
        HEX_PREHEAT_W = "06"
        HEX_RESERVE_W = "08"
        HEX_RESERVE_YMD_W = "A7"
        HEX_ZERO_W = "09"
        HEX_SPAN_W = "0A"
        HEX_MES_STOP_W = "0B"
        HEX_MES_START_W = "0C"
        HEX_FORCING_WRITE_W = "0D"
        HEX_TOTAL_CT_RST_W = "0E"
        HEX_DS_ON_W = "0F"
        HEX_AUTO_DISCONNECT_TIME_W = "10"
        HEX_SCALE_L_W = "12"
        HEX_SCALE_H_W = "13"
        HEX_TITEN1_W = "14"
        HEX_TITEN1_20_W = "A5"
        HEX_TITEN1_20_CT_W = "A6"
        HEX_TITEN2_W = "15"
        HEX_VREF_W = "16"
        HEX_SOFT_SLEEP_W = "17"
        HEX_SOFT_RESET_W = "18"
        HEX_WATER_LV_W = "19"
        HEX_ZERO_N_W = "A0"
        HEX_SPAN_N_W = "A1"
        HEX_D_GAIN_W = "A2"
        HEX_D_OFFSET_W = "A3"
        HEX_D_OFFSET_P_W = "A4"
        HEX_BAURATE_W = "A8"
        HEX_Baurate_CHECK = "A9"
        HEX_DISCONNECT = "AA"
        HEX_STOP_DATA_CT_W = "AB"
        HEX_STOP_YMD_W = "AC"
        HEX_STOP_HM_W = "AD"
        HEX_STOP_MODE_W = "AE"
        HEX_VERSION_R = "20"
        HEX_SERIAL_R = "21"
        HEX_DATE_R = "23"
        HEX_TIME_R = "24"
        HEX_INTERVAL_R = "25"
        HEX_PREHEAT_TIME_R = "26"
        HEX_RESERVE_TIME_R = "28"
        HEX_RESERVE_YMD_R = "59"
        HEX_ZERO_R = "29"
        HEX_SPAN_R = "2A"
        HEX_START_DATE_R = "2B"
        HEX_START_TIME_R = "2C"
        HEX_STOP_DATE_R = "2D"
        HEX_STOP_TIME_R = "2E"
        HEX_MESURE_CT_R = "2F"
        HEX_NOW_TEMP_R = "30"
        HEX_NOW_PRESS_R = "31"
        HEX_RESERVE_TIME_STATE_R = "32"
        HEX_ALL_DATA_READ_R = "33"
        HEX_EXT_AD_READ_R = "34"
        HEX_BATTERY_R = "35"
        HEX_MESURE_CT_RAM_R = "36"
        HEX_STOP_TYPE_R = "37"
        HEX_MEMORY_R = "38"
        HEX_INTERVAL_NOW_R = "39"
        HEX_PREHEAT_TIME_RAM_R = "3A"
        HEX_TOTAL_CT_R = "3C"
        HEX_AUTO_DISCONNECT_TIME_R = "3D"
        HEX_CONNECT_CHECK_R = "3F"
        HEX_SCALE_L_R = "40"
        HEX_SCALE_H_R = "41"
        HEX_SCALE_NOW_L_R = "42"
        HEX_SCALE_NOW_H_R = "43"
        HEX_TITEN1_R = "44"
        HEX_TITEN2_R = "45"
        HEX_TITEN1_20_R = "55"
        HEX_TITEN1_CT_20_R = "56"
        HEX_TITEN1_NOW_R = "46"
        HEX_TITEN1_NOW_20_R = "57"
        HEX_TITEN1_NOW_CT_20_R = "58"
        HEX_TITEN2_NOW_R = "47"
        HEX_VREF_R = "48"
        HEX_START_DATE_NOW_R = "49"
        HEX_START_TIME_NOW_R = "4A"
        HEX_STOP_DATE_NOW_R = "4B"
        HEX_STOP_TIME_NOW_R = "4C"
        HEX_STOP_TYPE_NOW_R = "4D"
        HEX_RTC_SET_DATE_R = "4E"
        HEX_WATER_LV_NOW_R = "4F"
        HEX_WATER_LV_R = "50"
        HEX_BAT_LV_R = "51"
        HEX_D_GAIN_R = "52"
        HEX_D_OFFSET_R = "53"
        HEX_D_OFFSET_P_R = "54"
        HEX_VARIABLE_R = "61"
        HEX_STOP_DATA_CT_R = "62"
        HEX_STOP_YMD_R = "63"
        HEX_STOP_HM_R = "64"
        HEX_STOP_MODE_R = "65"
        ' Every fncCmdSend call in this file passes REC_DATA_BYTE as its last argument.
        READ_RETRY = 3
        REC_DATA_BYTE = 4
        EEPROM_BYTE = 32768
        ' VB array bounds are inclusive, so each array has EEPROM_BYTE + 1 elements, indices 0 to
        ' 32768.
        TEMP_DATA = New String(CInt(EEPROM_BYTE)) {}
        KPA_DATA = New String(CInt(EEPROM_BYTE)) {}
        FORM_TITLE = "詳細設定画面"

        InitializeComponent()

        Dim s As String
        Dim i As Integer

        ' Str puts a leading space before non-negative numbers, and Trim removes it. With the
        ' defaults "1" and "4", R_FIRM_VER becomes "14".
        For i = 0 To 9
            cmbVer1W.Items.Add(Trim(Str(i)))
            cmbVer2W.Items.Add(Trim(Str(i)))
        Next
        cmbVer1W.Text = "1"
        cmbVer2W.Text = "4"
        R_FIRM_VER = cmbVer1W.Text & cmbVer2W.Text

        txtSerW.Text = "0000"
        R_SERIAL_NO = "0000"

        ' Character codes 65 to 90 give the letters A to Z.
        For i = 65 To 90
            cmbTiten1W.Items.Add(Chr(i))
        Next
        cmbTiten1W.Text = "A"
        R_TITEN1 = "A"

        cmbTiten2W.Items.Add("水中")
        cmbTiten2W.Items.Add("大気")
        cmbTiten2W.Text = "水中"
        R_TITEN2 = "水中"

        ' Pads the hour to two digits, so 7 becomes "07". The minute loop below does the same for
        ' 0 to 59.
        For i = 0 To 23
            s = Trim(Str(i))
            If Len(s) = 1 Then
                s = "0" & s
            End If
            cmbReseveHourW.Items.Add(s)
        Next
        cmbReseveHourW.Text = "00"

        For i = 0 To 59
            s = Trim(Str(i))
            If Len(s) = 1 Then
                s = "0" & s
            End If
            cmbReseveMiniteW.Items.Add(s)
        Next
        cmbReseveMiniteW.Text = "00"

        cmbReseveFlagW.Items.Add("OFF")
        cmbReseveFlagW.Items.Add("ON")
        cmbReseveFlagW.Text = "OFF"

        cmbIntervalW.Items.Add("1min")
        cmbIntervalW.Items.Add("2min")
        cmbIntervalW.Items.Add("3min")
        cmbIntervalW.Items.Add("5min")
        cmbIntervalW.Items.Add("10min")
        cmbIntervalW.Items.Add("20min")
        cmbIntervalW.Items.Add("30min")
        cmbIntervalW.Items.Add("1hour")
        cmbIntervalW.Items.Add("2hour")
        cmbIntervalW.Items.Add("3hour")
        cmbIntervalW.Items.Add("5hour")
        cmbIntervalW.Items.Add("10hour")
        cmbIntervalW.Text = "10min"
        ' W_INTERVAL is set directly to 600, which is 10 × 60, alongside the 10min selection.
        ' Changing the default text does not change it.
        W_INTERVAL = "600"

        cmbPreheatW.Enabled = False

        cmbKyouseiCtW.Items.Add("M0")
        cmbKyouseiCtW.Items.Add("M1")
        cmbKyouseiCtW.Text = "M0"

        cmbSaveEprSelect.Items.Add("今回")
        cmbSaveEprSelect.Items.Add("前回")
        cmbSaveEprSelect.Text = "今回"

        cmbWaterLevelW.Items.Add("0")
        cmbWaterLevelW.Items.Add("2")
        cmbWaterLevelW.Items.Add("5")
        cmbWaterLevelW.Items.Add("10")
        cmbWaterLevelW.Items.Add("20")
        cmbWaterLevelW.Items.Add("30")
        cmbWaterLevelW.Items.Add("50")
        cmbWaterLevelW.Text = "5"

        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.MaximizeBox = False

        ' timNowTimer drives the clock fields from the start. timDsOn stays off until rdbDsOn is
        ' checked and its pre-check passes.
        timNowTimer.Enabled = True
        RS232_REC_END_FLAG = False
        timDsOn.Enabled = False
        srlSenserInit()
        BAT_BUTTON_FLAG = False
    End Sub

    ''' <summary>
    ''' Two's-complement checksum: the low byte of the sum, subtracted from 256, then masked so that
    ''' 256 becomes 0. Example: a connect check, cmd &amp;H3F with three zero data bytes, gives 256
    ''' − 63 = 193, so "C1". Adding the checksum to cmd and data then gives a low byte of 0.
    ''' </summary>
    Private Function CheckSumCreate(ByVal cmd As Integer, _
                              ByVal dat1 As Integer, _
                              ByVal dat2 As Integer, _
                              ByVal dat3 As Integer) As String
        'チェックサム作成(256-(CMD＋DAT1＋DAT2＋DAT3)下2桁)-(-1)

        '総和
        Dim total As Integer = cmd + dat1 + dat2 + dat3
        'サム計算
        Dim sum As Integer = 255 - (total And &HFF) + 1
        'サムの下2桁を取り出す
        sum = sum And &HFF
        Return Hex(sum)

    End Function

    ''' <summary>
    ''' Computes the same sum as CheckSumCreate but returns it as an Integer instead of Hex text.
    ''' </summary>
    Private Function RecieveDataChkSum(ByVal cmd As Integer, _
                               ByVal dat1 As Integer, _
                               ByVal dat2 As Integer, _
                               ByVal dat3 As Integer) As Integer
        'チェックサム作成(256-(CMD＋DAT1＋DAT2＋DAT3)下2桁)-(-1)

        '総和
        Dim total As Integer = cmd + dat1 + dat2 + dat3
        'サム計算
        Dim sum As Integer = 255 - (total And &HFF) + 1
        'サムの下2桁を取り出す
        sum = sum And &HFF
        Return sum

    End Function


    ''' <summary>
    ''' Two steps, each of which must answer "OK": the read pre-check, then the connect-check
    ''' command. Either failure leaves "NG" in lblCSConnect.
    ''' </summary>
    Public Sub btnCSConnect_Click(sender As Object, e As EventArgs) Handles btnCSConnect.Click
        Dim chk As String

        chk = fncReadBeforeChk()
        ' A failed pre-check (no port, or no answer from the sensor) shows NG as well.
        If chk <> "OK" Then
            btnSenserSettingRead.Enabled = True
            lblCSConnect.Text = "NG"
            Return
        End If

        chk = fncCSConnectCheck()
        If chk = "OK" Then
            lblCSConnect.Text = "OK"

        Else
            lblCSConnect.Text = "NG"
            Return
        End If

    End Sub

    ''' <summary>
    ''' Sends HEX_CONNECT_CHECK_R with three zero data bytes. A non-"OK" reply from fncCmdSend is
    ''' passed back unchanged, so the caller sees the specific error.
    ''' </summary>
    Function fncCSConnectCheck() As String
        Dim reqRet As String
        reqRet = fncCmdSend(HEX_STX, HEX_CONNECT_CHECK_R, "00", "00", "00", REC_DATA_BYTE)
        If reqRet <> "OK" Then Return reqRet
        Return "OK"

    End Function

    Private Sub srlSenser_DataReceived(sender As Object, e As SerialDataReceivedEventArgs) Handles srlSenser.DataReceived
    End Sub

    Private Sub cmbVer1W_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbVer1W.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' The button is disabled for the whole exchange, so a second click cannot start another
    ''' command until the result is shown. It is re-enabled on every exit path.
    ''' </summary>
    Private Sub btnScaleHW_Click(sender As Object, e As EventArgs) Handles btnScaleHW.Click
        Dim chk As String
        lblScaleHOkNg.Text = ""
        btnScaleHW.Enabled = False

        chk = fncWriteBeforeChk()
        If chk <> "OK" Then
            lblScaleHOkNg.Text = chk
            btnScaleHW.Enabled = True
            Return
        End If

        chk = fncScaleHW(Trim(txtScaleHW.Text))
        If chk = "OK" Then
            ' frmMain's display and R_SCALE_H are updated only after the read-back matched.
            frmMain.DISP_SCALE_H = W_SCALE_H
            R_SCALE_H = W_SCALE_H
        End If
        lblScaleHOkNg.Text = chk
        btnScaleHW.Enabled = True
    End Sub

    Function fncScaleHW(ByVal dat As String) As String
        '上限値書込み
        W_SCALE_H = dat
        Dim str As String
        Dim cHex As String
        Dim cHex0 As String
        Dim cHex1 As String
        Dim reqRet As String
        ' Splits the value into high byte cHex0 and low byte cHex1, two hex digits each. Example:
        ' 500 = 1F4 gives 01 and F4. Only one to four hex digits (0 to 65535) are handled. Empty or
        ' non-numeric text gives INPUT_ERR.
        If IsNumeric(dat) = False Then Return "INPUT_ERR"
        str = Hex(CInt(dat))
        If Len(str) = 4 Then
            cHex0 = str.Substring(0, 2)
            cHex1 = str.Substring(2, 2)
        ElseIf Len(str) = 3 Then
            cHex0 = "0" & str.Substring(0, 1)
            cHex1 = str.Substring(1, 2)
        ElseIf Len(str) = 2 Then
            cHex0 = "00"
            cHex1 = str.Substring(0, 2)
        ElseIf Len(str) = 1 Then
            cHex0 = "00"
            cHex1 = "0" & str.Substring(0, 1)
        End If
        cHex = cHex0 & cHex1
        reqRet = fncCmdSend(HEX_STX, HEX_SCALE_H_W, cHex0, cHex1, "00", REC_DATA_BYTE)
        If reqRet <> "OK" Then Return reqRet

        '上限値データ読込み
        Dim reqRech As String
        ' Reads the value back with HEX_SCALE_NOW_H_R, not with the write code, so the device's
        ' stored value is what gets compared.
        reqRech = fncCmdSend(HEX_STX, HEX_SCALE_NOW_H_R, "00", "00", "00", REC_DATA_BYTE)
        If reqRech <> "OK" Then Return reqRech

        ''上限値データ比較
        Dim strW As String
        strW = REC_232C_DATA

        ' Only the first four characters of the reply are compared, the high and low bytes in the
        ' same order as cHex. Example: 500 is sent as 01 F4 and must read back as "01F4".
        strW = Mid(strW, 1, 4)
        If strW = cHex Then
            Return "OK"
        Else
            Return "COMP_ERR"

        End If

    End Function


    Private Sub frmSettingDetail_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        timNowSampling.Enabled = False
        btnNowSampleStop.Enabled = False
        btnNowSampleStart.Enabled = True

        pnlRead.Enabled = True
        pnlWrite.Enabled = True
        pnlSave.Enabled = True
        grpMesure.Enabled = True
        ' Setting rdbDsOff raises rdbDsOff_CheckedChanged if it was not already checked, which
        ' stops timDsOn.
        rdbDsOff.Checked = True
        ' The FM_PC form is hidden and its DsOn option cleared, so no periodic command keeps
        ' running from either form after this one closes.
        frmMain.FM_PC.Hide()
        If frmMain.FM_PC.rdbDsOn.Checked = True Then
            frmMain.FM_PC.rdbDsOn.Checked = False
        End If

        If frmMain.FM_PC.timNowSampling.Enabled = True Then
            frmMain.FM_PC.timNowSampling.Enabled = False
            frmMain.FM_PC.btnNowSampleStop.Enabled = False
            frmMain.FM_PC.btnNowSampleStart.Enabled = True
            Me.Enabled = True
        End If
        Me.Hide()
        ' Cancelling the close and hiding keeps this instance for reuse. The steps above stop
        ' sampling here and in FM_PC and re-enable the panels, so the next show starts usable.
        e.Cancel = True

    End Sub

    ''' <summary>
    ''' Same disable, pre-check, write and label pattern as the other write buttons; the result of
    ''' fncVrefW goes straight to the label.
    ''' </summary>
    Private Sub btnVrefW_Click(sender As Object, e As EventArgs) Handles btnVrefW.Click

        Dim chk As String
        lblVrefOkNg.Text = ""
        btnVrefW.Enabled = False

        chk = fncWriteBeforeChk()
        If chk <> "OK" Then
            If chk <> "OK" Then
                lblVrefOkNg.Text = chk
                btnVrefW.Enabled = True
                Return
            End If
        End If

        lblVrefOkNg.Text = fncVrefW(txtVrefW.Text)
        btnVrefW.Enabled = True

    End Sub

    ''' <summary>
    ''' Sends the entered voltage in thousandths as two bytes, then compares the read-back from
    ''' HEX_VREF_R. Example: "3.3" becomes 3300 = CE4, sent as 0C and E4, and must read back as
    ''' "0CE4".
    ''' </summary>
    Function fncVrefW(ByVal vrefText As String) As String

        Dim dat As String
        Dim str As String
        Dim cHex As String
        Dim cHex0 As String
        Dim cHex1 As String
        Dim reqRet As String

        ' The trimmed text is converted implicitly for the multiplication, and the product is
        ' stored back as a string before CInt.
        dat = Trim(vrefText) * 1000

        str = Hex(CInt(dat))
        If Len(str) = 4 Then
            cHex0 = str.Substring(0, 2)
            cHex1 = str.Substring(2, 2)
        ElseIf Len(str) = 3 Then
            cHex0 = "0" & str.Substring(0, 1)
            cHex1 = str.Substring(1, 2)
        ElseIf Len(str) = 2 Then
            cHex0 = "00"
            cHex1 = str.Substring(0, 2)
        ElseIf Len(str) = 1 Then
            cHex0 = "00"
            cHex1 = "0" & str.Substring(0, 1)
        End If
        cHex = cHex0 & cHex1

        reqRet = fncCmdSend(HEX_STX, HEX_VREF_W, cHex0, cHex1, "00", REC_DATA_BYTE)
        If reqRet <> "OK" Then Return reqRet

        'G性能設定データ読込み
        Dim reqRech As String
        reqRech = fncCmdSend(HEX_STX, HEX_VREF_R, "00", "00", "00", REC_DATA_BYTE)
        If reqRech <> "OK" Then Return reqRech

        ''G性能設定データ比較
        Dim strW As String
        strW = REC_232C_DATA

        strW = Mid(strW, 1, 4)

        If strW = cHex Then
            ' VREF keeps the text as entered, not the rounded count. fncZeroNW and fncSpanNW
            ' divide by it.
            VREF = vrefText
            Return "OK"
        Else
            Return "COMP_ERR"
        End If


    End Function

    ''' <summary>
    ''' Index 0 (今回) clears R_NOW_BEFORE and index 1 (前回) sets it. With no selection (−1), the flag
    ''' stays as it was.
    ''' </summary>
    Private Sub cmbSaveEprSelect_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSaveEprSelect.SelectedIndexChanged
        If cmbSaveEprSelect.SelectedIndex = 0 Then
            R_NOW_BEFORE = False
        ElseIf cmbSaveEprSelect.SelectedIndex = 1 Then
            R_NOW_BEFORE = True
        End If

    End Sub

    ''' <summary>
    ''' Copies the PC clock into the write fields each tick, zero-padding month, day, hour, minute
    ''' and second to two digits.
    ''' </summary>
    Private Sub timNowTimer_Tick(sender As Object, e As EventArgs) Handles timNowTimer.Tick
        Dim dn As Date
        Dim sYear As String
        Dim sMonth As String
        Dim sHour As String
        Dim sDay As String
        Dim sMinite As String
        Dim sSec As String

        dn = Now()

        sYear = dn.Year
        sMonth = dn.Month
        sDay = dn.Day
        sHour = dn.Hour
        sMinite = dn.Minute
        sSec = dn.Second

        If Len(sMonth) = 1 Then sMonth = "0" & sMonth
        If Len(sDay) = 1 Then sDay = "0" & sDay
        If Len(sHour) = 1 Then sHour = "0" & sHour
        If Len(sMinite) = 1 Then sMinite = "0" & sMinite
        If Len(sSec) = 1 Then sSec = "0" & sSec


        ' Keeps the last two digits of the four-digit year.
        txtNowYearW.Text = sYear.Substring(2, 2)
        txtNowMonthW.Text = sMonth
        txtNowdayW.Text = sDay
        txtNowHourW.Text = sHour
        txtNowMiniteW.Text = sMinite
        txtNowSecW.Text = sSec


    End Sub

    Private Sub cmbTiten1W_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTiten1W.SelectedIndexChanged

    End Sub

    Private Sub pnlWrite_Click(sender As Object, e As EventArgs) Handles pnlWrite.Click

    End Sub

    ''' <summary>
    ''' Sends only the reset command. There is no read-back comparison, so "OK" means the command
    ''' exchange succeeded.
    ''' </summary>
    Private Sub btnSoftReset_Click(sender As Object, e As EventArgs) Handles btnSoftReset.Click
        Dim chk As String
        lblSoftResetOkNg.Text = ""
        btnSoftReset.Enabled = False

        chk = fncWriteBeforeChk()
        If chk <> "OK" Then
            lblSoftResetOkNg.Text = chk
            btnSoftReset.Enabled = True
            Return
        End If

        lblSoftResetOkNg.Text = fncSoftResetW()
        btnSoftReset.Enabled = True
    End Sub
    ''' <summary>
    ''' Returns whatever fncCmdSend returns, so the label shows "OK" or its error text.
    ''' </summary>
    Private Function fncSoftResetW()
        Return fncCmdSend(HEX_STX, HEX_SOFT_RESET_W, "00", "00", "00", REC_DATA_BYTE)

    End Function

    ''' <summary>
    ''' The level text is read from the combo before the button is disabled. On "OK",
    ''' frmMain.DISP_WATER_LV and R_WATER_LEVEL take the confirmed W_WATER_LEVEL.
    ''' </summary>
    Private Sub btnWaterLevelW_Click(sender As Object, e As EventArgs) Handles btnWaterLevelW.Click
        Dim chk As String
        Dim dat As String

        lblWaterLevelOkNg.Text = ""
        dat = cmbWaterLevelW.Text
        btnWaterLevelW.Enabled = False

        chk = fncWriteBeforeChk()
        If chk <> "OK" Then
            lblWaterLevelOkNg.Text = chk
            btnWaterLevelW.Enabled = True
            Return
        End If

        chk = fncWaterLevelW(dat)
        If chk = "OK" Then
            frmMain.DISP_WATER_LV = W_WATER_LEVEL
            R_WATER_LEVEL = W_WATER_LEVEL
        End If

        lblWaterLevelOkNg.Text = chk
        btnWaterLevelW.Enabled = True
    End Sub
    Function fncWaterLevelW(ByVal level As String) As String
        ' Pads a single character to two, so "5" becomes "05". The decimal text itself goes into
        ' the first data byte without Hex conversion, so "10" is sent as the byte field "10".
        If Len(level) = "1" Then
            level = "0" & level
        End If

        Dim reqRet As String
        reqRet = fncCmdSend(HEX_STX, HEX_WATER_LV_W, level, "00", "00", REC_DATA_BYTE)
        If reqRet <> "OK" Then Return reqRet

        Dim reqRech As String
        ' Reads back with HEX_WATER_LV_NOW_R and compares the first two characters. W_WATER_LEVEL
        ' changes only on a match.
        reqRech = fncCmdSend(HEX_STX, HEX_WATER_LV_NOW_R, "00", "00", "00", REC_DATA_BYTE)
        If reqRech <> "OK" Then Return reqRech

        Dim str As String
        str = REC_232C_DATA
        str = Mid(str, 1, 2)

        If str = level Then
            W_WATER_LEVEL = level
            Return "OK"
        Else
            Return "COMP_ERR_fncVerW " & System.Reflection.MethodBase.GetCurrentMethod().Name
        End If

    End Function

    ''' <summary>
    ''' Calls fncDataSaveShow first, then writes each log line, trimmed, to CSV_PATH.
    ''' </summary>
    Private Sub btnListDataSave_Click(sender As Object, e As EventArgs) Handles btnListDataSave.Click
        Dim i As Integer
        fncDataSaveShow()
        ' OpenMode.Output creates the file or empties an existing one, so each save replaces the
        ' previous contents.
        FileOpen(1, CSV_PATH, OpenMode.Output)
        For i = 0 To lstLog.Items.Count - 1
            PrintLine(1, Trim(lstLog.Items(i)))
        Next

        ' FileClose with no arguments closes every file opened with FileOpen, including file 1
        ' here.
        FileClose()
        MessageBox.Show("保存完了")
    End Sub

    ''' <summary>
    ''' Same pattern as the reset button. The label shows the string that fncSoftSleep returns.
    ''' </summary>
    Private Sub btnSleep_Click(sender As Object, e As EventArgs) Handles btnSleep.Click
        Dim chk As String
        lblSoftSleepOkNg.Text = ""
        btnSleep.Enabled = False

        chk = fncWriteBeforeChk()
        If chk <> "OK" Then
            lblSoftSleepOkNg.Text = chk
            btnSleep.Enabled = True
            Return
        End If
        lblSoftSleepOkNg.Text = fncSoftSleep()
        btnSleep.Enabled = True
    End Sub

    ''' <summary>
    ''' While the timer is enabled, every tick repeats the write pre-check and, when it passes,
    ''' sends fncDsOn and shows its result. A failed pre-check shows its text and skips that tick's
    ''' send.
    ''' </summary>
    Private Sub timDsOn_Tick(sender As Object, e As EventArgs) Handles timDsOn.Tick

        Dim chk As String
        lblDsOnOkNg.Text = fncWriteBeforeChk()
        chk = fncWriteBeforeChk()
        If chk = "OK" Then
            lblDsOnOkNg.Text = fncDsOn()

        Else
            lblDsOnOkNg.Text = chk
            Return
        End If

    End Sub

    ''' <summary>
    ''' Acts only when this option becomes checked. The timer starts only if the pre-check passes;
    ''' otherwise the error text stays in the label and nothing is sent.
    ''' </summary>
    Private Sub rdbDsOn_CheckedChanged(sender As Object, e As EventArgs) Handles rdbDsOn.CheckedChanged
        Dim chk As String
        If rdbDsOn.Checked = False Then Exit Sub
        lblDsOnOkNg.Text = fncWriteBeforeChk()

        chk = fncWriteBeforeChk()
        If chk = "OK" Then
            timDsOn.Enabled = True
        Else
            lblDsOnOkNg.Text = chk
            Return
        End If


    End Sub

    ''' <summary>
    ''' Runs on any change of rdbDsOff, checked or unchecked, and always stops the periodic DsOn
    ''' sends.
    ''' </summary>
    Private Sub rdbDsOff_CheckedChanged(sender As Object, e As EventArgs) Handles rdbDsOff.CheckedChanged
        timDsOn.Enabled = False
    End Sub

    ''' <summary>
    ''' Three stages, each of which must answer "OK": the write pre-check, fncVrefR, then fncZeroNW.
    ''' The first failure is shown, and the button is re-enabled.
    ''' </summary>
    Private Sub btnZeroNW_Click(sender As Object, e As EventArgs) Handles btnZeroNW.Click

        Dim chk As String

        lblZeroNOkNg.Text = ""
        btnZeroNW.Enabled = False

        chk = fncWriteBeforeChk()
        If chk <> "OK" Then
            lblZeroNOkNg.Text = chk
            btnZeroNW.Enabled = True
            Return
        Else
            chk = fncVrefR()
            If chk <> "OK" Then
                lblZeroNOkNg.Text = chk
                btnZeroNW.Enabled = True
                Return
            Else
                chk = fncZeroNW(txtZeroNW.Text)
                If chk = "OK" Then
                    ' On success, the text box is replaced by W_ZERO_AD, the value decoded from
                    ' the read-back, not the volts that were typed.
                    txtZeroNW.Text = W_ZERO_AD
                    R_ZERO_AD = W_ZERO_AD
                End If
            End If
        End If

        lblZeroNOkNg.Text = chk
        btnZeroNW.Enabled = True

    End Sub
    ''' <summary>
    ''' Turns a voltage into a 16-bit count of VREF/65535 steps, writes it with HEX_ZERO_N_W, then
    ''' compares the read-back from HEX_ZERO_R.
    ''' </summary>
    Function fncZeroNW(ByVal volt As String)

        Dim hexCount As String
        ' Example: with VREF 3.3 and volt 1, the count is 1 / (3.3 / 65535) ≈ 19859.09. Hex rounds
        ' it to 19859, which gives "4D93".
        hexCount = Hex(volt / (VREF / 65535))

        Dim hexLow As String
        Dim hexHigh As String

        Dim reqRet As String

        ' Splits the count into hexHigh and hexLow, zero-filled to two digits each. "4D93" becomes
        ' 4D and 93, and "F" becomes 00 and 0F.
        If Len(hexCount) = 4 Then
            hexLow = hexCount.Substring(2, 2)
            hexHigh = hexCount.Substring(0, 2)
        ElseIf Len(hexCount) = 3 Then
            hexLow = hexCount.Substring(1, 2)
            hexHigh = "0" & hexCount.Substring(0, 1)
        ElseIf Len(hexCount) = 2 Then
            hexLow = hexCount.Substring(0, 2)
            hexHigh = "00"
        ElseIf Len(hexCount) = 1 Then
            hexLow = "0" & hexCount.Substring(0, 1)
            hexHigh = "00"

        End If

        reqRet = fncCmdSend(HEX_STX, HEX_ZERO_N_W, hexHigh, hexLow, "00", REC_DATA_BYTE)
        If reqRet <> "OK" Then Return reqRet

        Dim reqRech As String
        reqRech = fncCmdSend(HEX_STX, HEX_ZERO_R, "00", "00", "00", REC_DATA_BYTE)
        If reqRech <> "OK" Then Return reqRech

        Dim readBack As String

        readBack = REC_232C_DATA

        readBack = Mid(readBack, 1, 4)
        ' The first four reply characters must equal the high byte followed by the low byte.
        If hexHigh & hexLow = readBack Then
            ' W_ZERO_AD is decoded from the whole reply by fncStr16bitToDbl, not from the text
            ' that was sent.
            W_ZERO_AD = fncStr16bitToDbl(REC_232C_DATA)
            Return "OK"
        Else
            Return "COMP_ERR_fncSerW"
        End If

    End Function

    ''' <summary>
    ''' Same three-stage sequence as btnZeroNW_Click, but for span. On success, txtSpanNW shows
    ''' W_SPAN_AD.
    ''' </summary>
    Private Sub btnSpanNW_Click(sender As Object, e As EventArgs) Handles btnSpanNW.Click
        Dim chk As String
        lblSpanNOkNg.Text = ""
        btnSpanNW.Enabled = False

        chk = fncWriteBeforeChk()
        If chk <> "OK" Then
            lblSpanNOkNg.Text = chk
            btnSpanNW.Enabled = True
            Return
        Else
            chk = fncVrefR()
            If chk <> "OK" Then
                lblSpanNOkNg.Text = chk
                btnSpanNW.Enabled = True
                Return
            Else
                chk = fncSpanNW(txtSpanNW.Text)
                If chk = "OK" Then
                    txtSpanNW.Text = W_SPAN_AD
                    R_SPAN_AD = W_SPAN_AD
                End If
            End If
        End If

        lblSpanNOkNg.Text = chk
        btnSpanNW.Enabled = True


    End Sub
    ''' <summary>
    ''' Same count conversion and byte split as fncZeroNW. It writes with HEX_SPAN_N_W, reads back
    ''' with HEX_SPAN_R, and sets W_SPAN_AD on a match.
    ''' </summary>
    Function fncSpanNW(ByVal volt As String)

        Dim hexCount As String
        hexCount = Hex(volt / (VREF / 65535))

        Dim hexLow As String
        Dim hexHigh As String

        Dim reqRet As String

        If Len(hexCount) = 4 Then
            hexLow = hexCount.Substring(2, 2)
            hexHigh = hexCount.Substring(0, 2)
        ElseIf Len(hexCount) = 3 Then
            hexLow = hexCount.Substring(1, 2)
            hexHigh = "0" & hexCount.Substring(0, 1)
        ElseIf Len(hexCount) = 2 Then
            hexLow = hexCount.Substring(0, 2)
            hexHigh = "00"
        ElseIf Len(hexCount) = 1 Then
            hexLow = "0" & hexCount.Substring(0, 1)
            hexHigh = "00"

        End If

        reqRet = fncCmdSend(HEX_STX, HEX_SPAN_N_W, hexHigh, hexLow, "00", REC_DATA_BYTE)
        If reqRet <> "OK" Then Return reqRet

        Dim reqRech As String
        reqRech = fncCmdSend(HEX_STX, HEX_SPAN_R, "00", "00", "00", REC_DATA_BYTE)
        If reqRech <> "OK" Then Return reqRech

        Dim readBack As String

        readBack = REC_232C_DATA

        readBack = Mid(readBack, 1, 4)
        If hexHigh & hexLow = readBack Then
            W_SPAN_AD = fncStr16bitToDbl(REC_232C_DATA)
            Return "OK"
        Else
            Return "COMP_ERR_fncSerW"
        End If

    End Function

    ''' <summary>
    ''' The label is not cleared first. It shows the pre-check error or the result of fncDgainW, and
    ''' R_D_GAIN changes only on "OK".
    ''' </summary>
    Private Sub btnDgainW_Click(sender As Object, e As EventArgs) Handles btnDgainW.Click

        Dim chk As String
        btnDgainW.Enabled = False

        chk = fncWriteBeforeChk()
        If chk = "OK" Then
            chk = fncDgainW(Trim(txtDgainW.Text))
            If chk = "OK" Then
                R_D_GAIN = W_D_GAIN
            End If
        End If

        lblDgainOkNg.Text = chk
        btnDgainW.Enabled = True
    End Sub

    Function fncDgainW(ByVal dat As String) As String
        'D-Gain書込み
        W_D_GAIN = dat
        Return fncDvalueW(HEX_D_GAIN_W, HEX_D_GAIN_R, dat)
    End Function

    Function fncDoffsetW(ByVal dat As String) As String
        'D-Offset書込み (符号は fncDoffsetpW)
        W_D_OFFSET = dat
        Return fncDvalueW(HEX_D_OFFSET_W, HEX_D_OFFSET_R, dat)
    End Function

    ' Writes Abs(value) x 100000 as six hex digits over the three data bytes, the encoding that
    ' fncDgainR and fncDoffsetR decode, and compares the read-back.
    Private Function fncDvalueW(ByVal cmdW As String, ByVal cmdR As String, ByVal dat As String) As String
        Dim cHex As String
        Dim reqRet As String
        ' Example: "1.23456" gives 123456 = 1E240, padded to "01E240" and sent as 01, E2, 40. A
        ' negative value loses its sign here.
        cHex = Hex(CLng(Math.Abs(CDbl(dat)) * 100000)).PadLeft(6, "0"c)
        reqRet = fncCmdSend(HEX_STX, cmdW, cHex.Substring(0, 2), cHex.Substring(2, 2), cHex.Substring(4, 2), REC_DATA_BYTE)
        If reqRet <> "OK" Then Return reqRet

        reqRet = fncCmdSend(HEX_STX, cmdR, "00", "00", "00", REC_DATA_BYTE)
        If reqRet <> "OK" Then Return reqRet

        If Mid(REC_232C_DATA, 1, 6) = cHex Then
            Return "OK"
        Else
            Return "COMP_ERR"
        End If
    End Function

    ''' <summary>
    ''' Sends only the sign: "01" for a negative value, "00" for zero or a positive one. It then
    ''' compares the first two characters read back with HEX_D_OFFSET_P_R.
    ''' </summary>
    Function fncDoffsetpW(ByVal dat As String) As String
        'D-Offset符号書込み　"00":+ "01":-
        Dim cHex As String
        Dim reqRet As String
        W_D_OFFSET_P = dat
        If CDbl(dat) < 0 Then
            cHex = "01"
        Else
            cHex = "00"
        End If
        reqRet = fncCmdSend(HEX_STX, HEX_D_OFFSET_P_W, cHex, "00", "00", REC_DATA_BYTE)
        If reqRet <> "OK" Then Return reqRet

        reqRet = fncCmdSend(HEX_STX, HEX_D_OFFSET_P_R, "00", "00", "00", REC_DATA_BYTE)
        If reqRet <> "OK" Then Return reqRet

        If Mid(REC_232C_DATA, 1, 2) = cHex Then
            Return "OK"
        Else
            Return "COMP_ERR"
        End If
    End Function

    Private Sub frmSettingDetail_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Text = FORM_TITLE
    End Sub

    Private Sub btnDoffsetW_Click(sender As Object, e As EventArgs) Handles btnDoffsetW.Click

        Dim chk As String
        btnDoffsetW.Enabled = False

        ' The sign and the magnitude are written from the same signed text, as 自動調整 does.
        chk = fncWriteBeforeChk()
        If chk = "OK" Then
            ' The magnitude is written only after the sign write succeeded, so a failure stops
            ' before the second command.
            chk = fncDoffsetpW(Trim(txtDoffsetW.Text))
            If chk = "OK" Then chk = fncDoffsetW(Trim(txtDoffsetW.Text))
            If chk = "OK" Then
                ' R_D_OFFSET takes the magnitude, and R_D_OFFSET_P takes "-1" or "+1" from the
                ' sign of the same text.
                R_D_OFFSET = Math.Abs(CDbl(W_D_OFFSET))
                R_D_OFFSET_P = If(CDbl(W_D_OFFSET) < 0, "-1", "+1")
            End If
        End If

        lblDoffsetOkNg.Text = chk
        btnDoffsetW.Enabled = True
    End Sub

    ''' <summary>
    ''' Writes the count as one hex byte, reads it back with fncTiten1_Now_CT_20R, then compares
    ''' R_TITEN1_CT_20 numerically with the typed count.
    ''' </summary>
    Private Sub btnTiten1_20_CtW_Click(sender As Object, e As EventArgs) Handles btnTiten1_20_CtW.Click

        Dim chk As String
        Dim cHex As String
        btnTiten1_20_CtW.Enabled = False

        '地点情報1の文字数書込み、読込みで確認
        chk = fncWriteBeforeChk()
        If chk = "OK" Then
            ' Decimal text becomes a two-digit hex byte, so 12 is sent as "0C".
            cHex = Hex(CInt(Trim(txtTiten1_20_CtW.Text))).PadLeft(2, "0"c)
            chk = fncCmdSend(HEX_STX, HEX_TITEN1_20_CT_W, cHex, "00", "00", REC_DATA_BYTE)
            If chk = "OK" Then chk = fncTiten1_Now_CT_20R()
            If chk = "OK" Then
                ' The comparison is numeric, so the padded reply and the typed decimal text match
                ' when they are the same value. W_TITEN1_CT_20 is set only on a match.
                If CInt(R_TITEN1_CT_20) = CInt(Trim(txtTiten1_20_CtW.Text)) Then
                    W_TITEN1_CT_20 = R_TITEN1_CT_20
                Else
                    chk = "COMP_ERR"
                End If
            End If
        End If

        lblTiten1_20_CtOkNg.Text = chk
        btnTiten1_20_CtW.Enabled = True
    End Sub

    Private Sub btnHensuR_Click(sender As Object, e As EventArgs) Handles btnHensuR.Click
        '変数読込
        If fncReadBeforeChk() = "OK" AndAlso fncCmdSend(HEX_STX, HEX_VARIABLE_R, "00", "00", "00", REC_DATA_BYTE) = "OK" Then
            R_VARIAVLE = REC_232C_DATA
            lstLog.Items.Add("変数:" & R_VARIAVLE)
        End If
    End Sub

End Class
