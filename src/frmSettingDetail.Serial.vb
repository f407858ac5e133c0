' Drives a sensor over a serial port from the settings form: it finds and opens the COM port,
' checks the link, steps the baud rate and writes and verifies the firmware version and serial
' number. Every command goes through fncCmdSend, which sends data0 to data4 plus a checksum one
' byte at a time, waits in RS232_Rec for a fixed-length reply, checks the reply's checksum and
' stores the reply as hex text in REC_232C_DATA. The write handlers first call fncWriteBeforeChk
' (port open, connect check, state "00"), then write, read back and compare the first four hex
' characters. Results travel as strings, "OK" or an error code, and end up in the form's labels.
Imports System.Threading
Imports System.IO.Ports
Imports System.Text
Imports System

Partial Public Class frmSettingDetail
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes one key to setting.ini in the all-users application data folder and returns what
    ''' WritePrivateProfileString returns.
    ''' </summary>
    Private Function IniWrite(ByVal Section As String, _
        ByVal Key As String, _
        ByVal Value As String _
    ) As Integer
        Dim Path As String
        Path = Application.CommonAppDataPath & "\setting.ini"

        Return WritePrivateProfileString(Section, Key, Value, Path)
    End Function

    Private Function IniRead(ByVal Section As String, _
        ByVal Key As String, _
        ByRef Value As String _
    ) As String
        Dim Buf As String
        Dim Ret As Integer
        Dim [Default] As String
        Dim length As Integer
        Dim Path As String

        ' A 1024-character buffer of spaces; GetPrivateProfileString copies the value into it and
        ' ends it with a NUL character.
        Buf = LSet("", 1024)
        [Default] = ""
        length = Len(Buf)
        Path = Application.CommonAppDataPath & "\setting.ini"

        Ret = GetPrivateProfileString(Section, Key, [Default], Buf, length, Path)
        ' The value handed back to the caller is everything before the first NUL, so the padding
        ' spaces are dropped.
        Value = Buf.Substring(0, InStr(Buf, Chr(0)) - 1)

        Return Ret
    End Function

    Private Sub btnVerW_Click(sender As Object, e As EventArgs) Handles btnVerW.Click

        lblVerOkNg.Text = ""

        Dim VER1 As String = cmbVer1W.Text
        Dim VER2 As String = cmbVer2W.Text

        ' The button stays disabled during the exchange because RS232_Rec calls
        ' Application.DoEvents, which would otherwise let a second click start another write while
        ' the first is still waiting on the port.
        btnVerW.Enabled = False

        Dim ret As String
        ret = fncWriteBeforeChk()
        If (ret = "OK") Then

            ' Runs only when the port is open, the sensor answers and its state is "00"; otherwise
            ' ret holds the precheck's error code.
            ret = fncVerW(VER1, VER2)
            If (ret = "OK") Then
                R_FIRM_VER = VER1 & VER2
                frmMain.DISP_VER = VER1 & VER2
                lblVerOkNg.Text = "OK"
            End If

        End If

        ' Shows the final result code in every case; on success ret is "OK", so this matches the
        ' text set just above.
        lblVerOkNg.Text = ret

        btnVerW.Enabled = True
    End Sub

    Public Function fncSoftSleep() As String
        fncSoftSleep = fncCmdSend(HEX_STX, HEX_SOFT_SLEEP_W, "00", "00", "00", REC_DATA_BYTE)
    End Function

    Public Function fncDisConnect() As String
        fncDisConnect = fncCmdSend(HEX_STX, HEX_DISCONNECT, "00", "00", "00", REC_DATA_BYTE)
    End Function

    ''' <summary>
    ''' Each combo text gets a leading "0" so it becomes a two-digit hex byte: ver1 "1" and ver2 "3"
    ''' are sent as "01" and "03", and W_VER becomes "0103".
    ''' </summary>
    Public Function fncVerW(ByVal ver1 As String, ByVal ver2 As String) As String

        Dim ret As String
        Dim retStr As String
        Dim W_VER As String

        ver1 = "0" + ver1
        ver2 = "0" + ver2

        W_VER = ver1 + ver2

        ret = fncCmdSend(HEX_STX, HEX_VERSION_W, ver1, ver2, "00", REC_DATA_BYTE)
        If (ret <> "OK") Then
            fncVerW = ret
            Exit Function
        End If

        ' The version is read back after the write so the stored value can be checked, not just
        ' the write's acknowledgement.
        ret = fncCmdSend(HEX_STX, HEX_VERSION_R, "00", "00", "00", REC_DATA_BYTE)
        If (ret <> "OK") Then
            fncVerW = ret
            Exit Function
        End If

        retStr = REC_232C_DATA
        ' The first four hex characters of the reply are the bytes fncCmdSend parses as the echoed
        ' command byte and the first data byte; they must equal W_VER, for example "0103".
        retStr = Mid(retStr, 1, 4)

        If (retStr = W_VER) Then
            ' W_FIRM_VER is only set when the read-back matches, so callers can rely on it holding
            ' a confirmed value.
            W_FIRM_VER = ver1 + ver2
            fncVerW = "OK"
        Else
            fncVerW = "COMP_ERR_fncVerW " & System.Reflection.MethodBase.GetCurrentMethod().Name
        End If

    End Function

    ''' <summary>
    ''' Returns True at once when srlSenser is already open in either mode. In automatic mode the
    ''' port is found from the device key through WMI, and in manual mode com must exactly match one
    ''' of the port names the system reports.
    ''' </summary>
    Public Function fncCradleConnectCheck(ByVal manualPort As Boolean, ByVal com As String, ByVal device As String) As Boolean

        Dim ret As Boolean
        Dim i As Integer

        Dim check_flg As Boolean
        Dim comInt As Integer
        Dim end_mark As Integer
        Dim start_mark As Integer
        Dim deviceNames As String
        Dim check_com_port As String

        If (manualPort = False) Then

            If (srlSenser.IsOpen = False) Then

                ' An empty result means no COM device name contains the key. The WMI lookup runs
                ' again on the next line, so the query is made twice.
                If (FindComPortFromKey(device) = "") Then
                    Return False
                End If

                deviceNames = FindComPortFromKey(device)

                ' The port name is taken from between the last "(" and the last ")". For example,
                ' "... (COM3)" gives "COM3". If several devices match, their names are joined by
                ' line breaks and the last parentheses in the whole text win. The key may stand
                ' anywhere in the name, as FindComPortFromKey matches it.
                If (InStr(deviceNames, device) > 0) Then

                    For i = Len(device) + 1 To Len(deviceNames)
                        If (Mid(deviceNames, i, 1) = "(") Then
                            start_mark = i + 1
                        ElseIf (Mid(deviceNames, i, 1) = ")") Then
                            end_mark = i - 1
                        End If
                    Next

                    ' Takes the text between the marks; for "Sensor (COM3)" start_mark points at
                    ' "C" and end_mark at "3", so the length is 4 and the port name is "COM3".
                    check_com_port = Mid(deviceNames, start_mark, end_mark - start_mark + 1)
                    srlSenser.PortName = check_com_port
                    If (srlSenser.IsOpen = False) Then
                        Try
                            ' If Open throws, for example because the port is in use, the failure
                            ' comes back as False instead of an exception.
                            srlSenser.Open()
                        Catch ex As Exception
                            Return False
                        End Try
                    End If
                    Return True

                End If

            End If

        ElseIf (manualPort = True) Then

            If (srlSenser.IsOpen = False) Then

                Dim myPortNames As String()
                myPortNames = System.IO.Ports.SerialPort.GetPortNames()

                For Each myPortName As String In myPortNames
                    ' An exact, case-sensitive comparison, so "com3" does not match "COM3".
                    If (com = myPortName) Then
                        srlSenser.PortName = com
                        If (srlSenser.IsOpen = False) Then
                            Try
                                srlSenser.Open()
                            Catch ex As Exception
                                Return False
                            End Try
                        End If
                        Return True
                    End If
                Next

                Return False
            End If

        End If
        ' Reached when the port was already open, so nothing is reopened or renamed.
        Return True
    End Function

    Public Function fncStopKakunin() As String
        fncStopKakunin = fncCmdSend(HEX_STX, HEX_RESERVE_TIME_STATE_R, "00", "00", "00", REC_DATA_BYTE)
    End Function

    Public Function fncBaurateWrite(ByVal [in] As String) As String
        fncBaurateWrite = fncCmdSend(HEX_STX, HEX_BAURATE_W, [in], "00", "00", REC_DATA_BYTE)
    End Function

    ''' <summary>
    ''' Steps the link from 1200 to 2400 to 4800 baud. At each new rate it sends five "01" checks
    ''' and then a confirmation ("02" at 2400, "03" at 4800); any failure puts the port back on the
    ''' previous rate and returns "LO" or "MD". "HI" means every check passed and the port is left
    ''' at 4800.
    ''' </summary>
    Public Function fncBaudrateCheck() As String

        Dim ret As String
        Dim i As Integer

        ' Starts at 1200 and waits about one second (100 × 10 ms) before the first check.
        srlSenser.BaudRate = 1200

        For i = 1 To 100
            Call Thread.Sleep(10)
        Next

        ' A failure at 1200 returns fncCmdSend's own error code, not "LO", "MD" or "HI".
        ret = fncCmdSend(HEX_STX, HEX_Baurate_CHECK, "00", "00", "00", REC_DATA_BYTE)
        If (ret <> "OK") Then
            Return ret
        End If

        srlSenser.BaudRate = 2400

        For i = 1 To 10
            Call Thread.Sleep(10)
        Next
        '-------------------------------------------------
        For i = 1 To 5
            ret = fncCmdSend(HEX_STX, HEX_Baurate_CHECK, "01", "00", "00", REC_DATA_BYTE)
            If (ret = "OK") Then
                If (i = 5) Then
                    ret = fncCmdSend(HEX_STX, HEX_Baurate_CHECK, "02", "00", "00", REC_DATA_BYTE)
                    If (ret <> "OK") Then
                        srlSenser.BaudRate = 1200
                        Return "LO"
                    Else
                        ' The rate is switched only after the fifth check and the confirmation at
                        ' 2400 have both succeeded.
                        srlSenser.BaudRate = 4800
                    End If
                End If
            Else
                ' The result of this send is not checked; the port goes back to 1200 whatever the
                ' reply.
                ret = fncCmdSend(HEX_STX, HEX_Baurate_CHECK, "02", "01", "00", REC_DATA_BYTE)
                srlSenser.BaudRate = 1200
                Return "LO"
            End If
        Next
        '---------------------------------------------------------
        For i = 1 To 10
            Call Thread.Sleep(10)
        Next

        For i = 1 To 5
            ret = fncCmdSend(HEX_STX, HEX_Baurate_CHECK, "01", "00", "00", REC_DATA_BYTE)
            If (ret = "OK") Then
                If (i = 5) Then
                    ret = fncCmdSend(HEX_STX, HEX_Baurate_CHECK, "03", "00", "00", REC_DATA_BYTE)
                    If (ret <> "OK") Then
                        srlSenser.BaudRate = 2400
                        Return "MD"
                    Else
                        srlSenser.BaudRate = 4800
                    End If
                End If
            Else
                ' As at 2400, the reply is ignored and the port returns to the last rate that
                ' worked.
                ret = fncCmdSend(HEX_STX, HEX_Baurate_CHECK, "03", "01", "00", REC_DATA_BYTE)
                srlSenser.BaudRate = 2400
                Return "MD"
            End If
        Next

        Return "HI"

    End Function

    ''' <summary>
    ''' Sends one command and validates the reply. Parameters are two-character hex strings. Each
    ''' failure returns a code ending in data1, for example "REC_TIME_OUT_" followed by the command
    ''' byte, so the caller can tell which command failed. Any exception, including a non-hex
    ''' argument or a reply shorter than eight hex characters, becomes "SERIAL_EXCEPTION".
    ''' </summary>
    Private Function fncCmdSend(ByVal data0 As String, ByVal data1 As String, ByVal data2 As String, ByVal data3 As String, ByVal data4 As String, ByVal recByte As Integer) As String

        Dim ret As String
        Dim retCheckSum As String
        Dim sentCmd As Integer
        Dim recCmd As Integer
        Dim r_data1 As Integer
        Dim r_data2 As Integer
        Dim r_data3 As Integer
        Dim r_data4 As Integer
        Dim checkSum As Integer
        Dim hexArray(5) As String
        Dim BAD_RS232_REC_DATA As String
        Dim TIME_OUT_ERR As String
        Dim i As Integer
        Dim CHECK_SUM_ERR As String

        TIME_OUT_ERR = "REC_TIME_OUT_" & data1
        BAD_RS232_REC_DATA = "REC_DATA_ERR_" & data1
        CHECK_SUM_ERR = "REC_CHECK_SUM_" & data1

        Try

            ' Stale bytes are thrown away so that BytesToRead in RS232_Rec counts only the reply
            ' to this command.
            srlSenser.DiscardInBuffer()
            srlSenser.DiscardOutBuffer()
            srlSenser.DtrEnable = False

            hexArray(0) = data0
            hexArray(1) = data1
            hexArray(2) = data2
            hexArray(3) = data3
            hexArray(4) = data4
            ' The checksum covers data1 to data4 but not data0.
            hexArray(5) = CheckSumCreate(CInt("&H" & data1), CInt("&H" & data2), CInt("&H" & data3), CInt("&H" & data4))

            Dim sendByteArray(5) As Byte

            For i = 0 To 5
                sendByteArray(i) = CByte("&H" & hexArray(i))
                Call Thread.Sleep(10)
            Next

            ' The bytes go out one at a time with a 5 ms gap, each written by fncRS232_Send.
            For i = 0 To 5
                fncRS232_Send(hexArray(i))
                Call Thread.Sleep(5)
            Next

            srlSenser.DtrEnable = True

            Call Thread.Sleep(10)

            ' Waits up to 1000 ms for exactly recByte bytes to arrive.
            ret = RS232_Rec(1000, recByte)

            If (ret = "REC_TIME_OUT") Then
                fncCmdSend = TIME_OUT_ERR
                Exit Function
            End If

            sentCmd = CInt("&H" & data1)

            ' The reply is read as four hex pairs: command, two data bytes and a checksum.
            ' IsNumeric accepts the "&H" prefix, so a pair that is not valid hex gives the
            ' REC_DATA_ERR code.
            If (IsNumeric("&H" & ret.Substring(0, 2)) = True) Then
                recCmd = CInt("&H" & ret.Substring(0, 2))
            Else
                fncCmdSend = BAD_RS232_REC_DATA
                Exit Function
            End If

            If (IsNumeric("&H" & ret.Substring(2, 2)) = True) Then
                r_data1 = CInt("&H" & ret.Substring(2, 2))
            Else
                fncCmdSend = BAD_RS232_REC_DATA
                Exit Function
            End If

            If (IsNumeric("&H" & ret.Substring(4, 2)) = True) Then
                r_data2 = CInt("&H" & ret.Substring(4, 2))
            Else
                fncCmdSend = BAD_RS232_REC_DATA
                Exit Function
            End If

            If (IsNumeric("&H" & ret.Substring(6, 2)) = True) Then
                r_data3 = CInt("&H" & ret.Substring(6, 2))
            Else
                fncCmdSend = BAD_RS232_REC_DATA
                Exit Function
            End If

            ' The expected checksum is built from both the command that was sent and the one
            ' received, so a mismatched echo shows up as a checksum error.
            checkSum = RecieveDataChkSum(sentCmd, recCmd, r_data1, r_data2)

            If (checkSum <> r_data3) Then
                fncCmdSend = CHECK_SUM_ERR
                Exit Function
            End If

            ' REC_232C_DATA changes only on a fully validated reply; callers read it after getting
            ' "OK".
            REC_232C_DATA = ret

            Call Thread.Sleep(10)

            fncCmdSend = "OK"

        Catch ex As Exception
            fncCmdSend = "SERIAL_EXCEPTION"
        End Try

    End Function

    ''' <summary>
    ''' Sends five bytes with no checksum and reads no reply; it returns True whenever the writes do
    ''' not throw.
    ''' </summary>
    Public Function fncCmdSendTest(ByVal data0 As String, ByVal data1 As String, ByVal data2 As String, ByVal data3 As String, ByVal data4 As String, ByVal recByte As Integer) As Boolean

        Dim hexArray(4) As String
        Dim i As Integer

        srlSenser.DiscardInBuffer()

        hexArray(0) = data0
        hexArray(1) = data1
        hexArray(2) = data2
        hexArray(3) = data3
        hexArray(4) = data4

        For i = 0 To 4
            fncRS232_Send(hexArray(i))
            Call Thread.Sleep(1)
        Next

        srlSenser.DtrEnable = True

        Return True

    End Function

    ''' <summary>
    ''' Polls every millisecond, pumping UI messages, until the buffer holds exactly recbyte bytes
    ''' or waittime passes. If more bytes than recbyte arrive before the count is checked, the loop
    ''' keeps waiting until the time runs out.
    ''' </summary>
    Private Function RS232_Rec(ByVal waittime As Integer, ByVal recbyte As Integer) As String

        Dim hexByte As String
        Dim cnt As Integer = 0

        RS232_Rec = ""

        SW_SD.Reset()
        SW_SD.Start()

        Do
            Application.DoEvents()
            Call Thread.Sleep(1)
        Loop While ((srlSenser.BytesToRead <> recbyte) AndAlso (SW_SD.ElapsedMilliseconds <= waittime))

        SW_SD.Stop()

        ' A timeout is judged by elapsed time alone, not by how many bytes arrived.
        If (SW_SD.ElapsedMilliseconds > waittime) Then
            Return "REC_TIME_OUT"
        End If

        ' Reads every buffered byte, including any beyond recbyte.
        While (srlSenser.BytesToRead <> 0)
            hexByte = Trim(Hex(srlSenser.ReadByte))
            If Len(hexByte) = 1 Then
                ' Pads single digits so each byte takes two characters: 0x0A becomes "A" and then
                ' "0A", which keeps the fixed offsets in fncCmdSend correct.
                hexByte = "0" + hexByte
            End If
            RS232_Rec = RS232_Rec + hexByte
        End While

        Return RS232_Rec

    End Function

    ''' <summary>
    ''' Turns one two-character hex string into a single byte and writes that byte to the port.
    ''' </summary>
    Private Sub fncRS232_Send(ByVal data As String)

        Dim byteArray(1) As Byte

        byteArray(0) = CByte("&H" & data)
        Dim sjis As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
        Dim sjisString As String = sjis.GetString(byteArray)
        srlSenser.Write(byteArray, 0, 1) '書き込み

    End Sub

    ''' <summary>
    ''' Asks WMI for Plug and Play devices whose name contains "(COM" and keeps those whose name
    ''' contains keyString (case-sensitive). The matching names are joined with CRLF, and an empty
    ''' string means none matched.
    ''' </summary>
    Public Function FindComPortFromKey(ByVal keyString As String) As String

        Dim OBJ_SEARCH As Object
        OBJ_SEARCH = GetObject("winmgmts:\\.\root\cimv2")

        Dim itemCollection As Object
        itemCollection = OBJ_SEARCH.ExecQuery("Select * from Win32_PNPEntity Where (Name like '%(COM%)')")
        Dim item As Object
        Dim strResult As String

        strResult = ""
        For Each item In itemCollection
            If item.Name.Contains(keyString) = True Then
                If strResult <> "" Then strResult = strResult & vbCrLf
                strResult = strResult & item.Name
            End If
        Next
        Return strResult

    End Function

    ''' <summary>
    ''' Sets 1200 baud, 8 data bits, no parity, one stop bit, no handshake, DTR and RTS low, and no
    ''' read or write timeout. The port name COM5 is later replaced by fncCradleConnectCheck.
    ''' </summary>
    Public Sub srlSenserInit()

        srlSenser.BaudRate = 1200
        srlSenser.DataBits = 8
        srlSenser.DtrEnable = False
        srlSenser.Handshake = Handshake.None
        srlSenser.Parity = Parity.None
        srlSenser.PortName = "COM5"
        srlSenser.ReadBufferSize = 140000
        srlSenser.ReadTimeout = -1
        srlSenser.RtsEnable = False
        srlSenser.StopBits = StopBits.One
        srlSenser.WriteBufferSize = 10000
        srlSenser.WriteTimeout = -1
    End Sub

    Private Sub btnSerW_Click(sender As Object, e As EventArgs) Handles btnSerW.Click

        lblSerOkNg.Text = ""
        btnSerW.Enabled = False

        Dim ret As String
        ret = fncWriteBeforeChk()
        ' The IsNumeric check runs before Hex is called on the text.
        If (ret = "OK") And IsNumeric(txtSerW.Text) = False Then ret = "INPUT_ERR"
        If (ret = "OK") Then

            ' Sends the number as hex text: "300" becomes "12C", which fncSerW pads to "012C" and
            ' sends as "01" and "2C".
            ret = fncSerW(Trim(Hex(txtSerW.Text)))

            If (ret = "OK") Then
                lblSerOkNg.Text = "OK"
                ' W_SERIAL_NO is set by fncSerW only after the read-back matches.
                R_SERIAL_NO = W_SERIAL_NO
                frmMain.DISP_SERIAL_NO = W_SERIAL_NO
            End If
        End If

        lblSerOkNg.Text = ret

        btnSerW.Enabled = True
    End Sub

    Public Function fncSerW(ByVal serialNo As String) As String

        Dim ret As String
        Dim retStr As String
        Dim W_SER As String

        ' Left-pads to four hex characters. Values above FFFF stay longer; only their first four
        ' characters are sent, and the comparison with the four-character read-back then fails.
        If Len(serialNo) = 1 Then
            serialNo = "000" & serialNo
        ElseIf Len(serialNo) = 2 Then
            serialNo = "00" & serialNo
        ElseIf Len(serialNo) = 3 Then
            serialNo = "0" & serialNo
        End If

        W_SER = serialNo

        ret = fncCmdSend(HEX_STX, HEX_SELIAL_W, Mid(serialNo, 1, 2), Mid(serialNo, 3, 2), "00", REC_DATA_BYTE)
        If (ret <> "OK") Then
            fncSerW = ret
            Exit Function
        End If

        ret = fncCmdSend(HEX_STX, HEX_SERIAL_R, "00", "00", "00", REC_DATA_BYTE)
        If (ret <> "OK") Then
            fncSerW = ret
            Exit Function
        End If

        retStr = REC_232C_DATA
        retStr = Mid(retStr, 1, 4)

        ' Compares the padded value with the first four hex characters of the reply, as in
        ' fncVerW.
        If (W_SER = retStr) Then
            W_SERIAL_NO = serialNo
            fncSerW = "OK"
        Else
            fncSerW = "COMP_ERR_fncSerW"
        End If
    End Function

    ''' <summary>
    ''' The checks run in this order: port open, then sensor answers, then state. The connect
    ''' check's own code is replaced by "CONNECT_ERR", but an error from fncStateAndReservTimeR
    ''' passes through unchanged. After a successful read, any R_STATE other than "00" blocks the
    ''' write with "STOP_ERR".
    ''' </summary>
    Public Function fncWriteBeforeChk() As String

        Dim ret As String

        If (fncCradleConnectCheck(HOW_CONNECT, COM_PORT, DEVICE_NAME) = False) Then
            fncWriteBeforeChk = "PORT_OPEN_ERR"
            Exit Function
        End If

        ret = fncSenserConnectCheck()
        If (ret <> "OK") Then
            fncWriteBeforeChk = "CONNECT_ERR"
            Exit Function
        End If

        ret = fncStateAndReservTimeR()
        If (ret = "OK") Then
            If (R_STATE <> "00") Then
                fncWriteBeforeChk = "STOP_ERR"
                Exit Function
            End If
        Else
            fncWriteBeforeChk = ret
            Exit Function
        End If

        fncWriteBeforeChk = "OK"

    End Function

    Public Function fncSenserConnectCheck() As String
        fncSenserConnectCheck = fncCmdSend(HEX_STX, HEX_CONNECT_CHECK_R, "00", "00", "00", REC_DATA_BYTE)
    End Function

    ''' <summary>
    ''' Runs the same port and connect checks as fncWriteBeforeChk but skips the state check, so
    ''' reads are allowed in any state.
    ''' </summary>
    Public Function fncReadBeforeChk() As String

        If (fncCradleConnectCheck(HOW_CONNECT, COM_PORT, DEVICE_NAME) = False) Then
            fncReadBeforeChk = "PORT_OPEN_ERR"
            Exit Function
        End If

        If (fncSenserConnectCheck() <> "OK") Then
            fncReadBeforeChk = "CONNECT_ERR"
            Exit Function
        End If

        fncReadBeforeChk = "OK"

    End Function
End Class
