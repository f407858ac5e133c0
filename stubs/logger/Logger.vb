' Logger.vb - a stand-in for the data logger in its USB cradle, for running the program without the
' device. It is not part of the program: it plays the logger's side of the serial link.
'
' It reads the program's requests from stdin and writes its replies to stdout, raw bytes and nothing
' else (stubs/cradle.sh links stdin/stdout to /dev/ttyUSB0 through a pty; notes go to stderr).
'   request 02 CC D1 D2 D3 CS     CS = (0x100 - ((CC+D1+D2+D3) And &HFF)) And &HFF
'   reply   R0 R1 R2 RC           RC = (0x100 - ((CC+R0+R1+R2) And &HFF)) And &HFF, CC = the command sent
'   0x33    no reply frame: the bank's records follow at once, 5 bytes each, TH TL PH PL CK
'           with CK = (0x100 - ((TH+TL+PH+PL) And &HFF)) And &HFF.
' A frame with a bad checksum, a command the program never sends, and every frame while muted
' get no answer.
'
' Every read answers from the state below, which the writes change. The records and the live
' readings (0x30/0x31) come from a simulated temperature and pressure, turned into raw counts by the
' inverse of the program's conversions (frmSettingDetail.MeasureData.vb fncTempConvert, fncKpaConvert):
'   temperature  raw = signed 16 bit of round(C / 0.0625)
'   pressure     kPa_pre = (kPa - offset * sign) / gain        (gain 1, offset 0 for firmware "10")
'                raw = round(((kPa_pre - L) * (SPAN_V - ZERO_V) / (H - L) + ZERO_V) * 65535 / VREF)
'                ZERO_V, SPAN_V = count * VREF / 65535
' Simulation: temperature = base + 0.5 * sin(2 pi t / 6 h), pressure = base + 0.05 * sin(2 pi t / 1 h)
' (t = the logger's clock), the bases from --temperature / --pressure or the control file.
'
' Decisions where the program leaves a detail open:
' - State: 32.R0 and 28.R2 follow the screens' labels (frmSettingDetail.ReadAllAndStopMode.vb, frmProductCheck.vb):
'   stopped 00/flag as written by 0x08, measuring started at once 00/01 (R_STATE 01),
'   waiting for the reserved start 01/01 (R_STATE 02), measuring started by the reservation 01/00
'   (R_STATE 03).
' - 0x0C with D1=01 (firmware above 11, which writes the reservation A7 + 08 just before) starts at
'   the reserved date/time: waiting until then, measuring after. D1=00, or a reserved time that is
'   not ahead of the clock, starts at once. Either way a fresh bank becomes current and the other
'   keeps the last measurement (0x38 00 / 01). --state measuring counts as started by a reservation
'   for firmware above 11 (R_STATE 03), at once for "10"/"11" (R_STATE 01).
' - A record is taken at the start time and then every interval (the program dates row i as
'   start + i * interval). Measuring ends by itself: stop mode 00 at 32000 records (stop type 01
'   memory full), 01/03 at the stop date/time (type 05), 02 at the stop count (type 04); any mode
'   stops at 32000 (type 01); 0x0B stops it (type 00).
' - 0x09 / 0x0A take the pressure input's present count as the zero / span count.
' - 0x0D sets a bank's record count: records are dropped, or made up dated start + k * interval.
' - 0xA6 sets only the site-1 length (the detail screen writes it on its own too); 0xA5 writes the
'   characters one by one (positions 1-20).
' - The baud-rate check (0xA9) and the host's resets to 1200 (after 0x0C, 0xAA, 0x17) are tracked
'   only: a pty does not carry a rate, so nothing is refused because of it.
' - Commands the program defines but never sends (06, 10, 26, 34, 3A, 3D, 61, A8) get no answer.
' - Start values: interval 600 s, scale L 69 / H 103, water level 00, site 1 "A", site 2 01 (air),
'   VREF 2.596 V, zero 0.40 V, span 2.40 V, gain 1, offset +0, battery 3.600 V, total count 150000
'   (1440000 with --low-battery); the clock-set date is today (--old-clock: a year ago).
'
' Options (defaults in brackets):
'   --firmware NN       version as the program decodes 0x20: "10","11" old path, "13" new [13]
'   --serial N          serial number 0-65535 [1234]
'   --records N         records in the current bank [0]. Stopped: the bank stopped 60 s ago and
'                       its records start N intervals before that. Measuring: the last record is
'                       half an interval old and more follow. Reserved: ignored, the bank waits
'                       for its start 10 minutes ahead (rounded down to the minute).
'   --prev-records N    records in the other bank [0], stopped an hour before the current start
'   --state S           stopped | measuring | reserved [stopped]
'   --low-battery       battery reads low (0x35 01, 2.900 V)
'   --old-clock         the clock-set date (0x4E) is a year old, so the program warns
'   --mute              never answer (a logger that does not respond)
'   --pressure kPa      simulated pressure [101.3]
'   --temperature C     simulated temperature [22.5]
'   --interval S        measuring interval in seconds, also for the records made up at start [600]
'   --control FILE      re-read when it changes; lines "pressure=105.2", "temperature=20",
'                       "mute=1" override the options while they stand
Option Strict On

Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Threading

Friend Enum RunMode
    Stopped
    Waiting
    Measuring
End Enum

' One memory bank: the settings copied when its measurement started, and its records.
Friend Class Bank
    Public Temps As New List(Of Integer)
    Public Presses As New List(Of Integer)
    Public StartTime As DateTime
    Public StopTime As DateTime
    Public Interval As Integer
    Public ScaleL As Integer
    Public ScaleH As Integer
    Public Site1Letter As Integer
    Public Site1Text(19) As Integer
    Public Site1Count As Integer
    Public Site2 As Integer
    Public WaterLevel As Integer
    Public StopType As Integer
End Class

Module LoggerMain

    Const MaxRecords As Integer = 32000
    Const VoltsPerBatteryCount As Double = 634.77 * 0.001 * 0.001 * 2

    ReadOnly Gate As New Object()
    ReadOnly Epoch As New DateTime(2000, 1, 1)
    Dim Output As Stream
    Dim SimTimer As Timer

    ' Identity
    Dim FirmHi As Integer
    Dim FirmLo As Integer
    Dim Serial As Integer

    ' Settings for the next measurement
    Dim Interval As Integer
    Dim ScaleL As Integer
    Dim ScaleH As Integer
    Dim Site1Letter As Integer
    Dim Site1Text(19) As Integer
    Dim Site1Count As Integer
    Dim Site2 As Integer
    Dim WaterLevel As Integer

    ' Clock (the logger's clock is the PC's clock plus this offset)
    Dim ClockOffset As TimeSpan
    Dim ClockSetDate As DateTime

    ' Reservation and end condition, kept as written (BCD where the program writes BCD)
    Dim ReserveYmd(2) As Integer
    Dim ReserveHour As Integer
    Dim ReserveMinute As Integer
    Dim ReserveFlag As Integer
    Dim StopMode As Integer
    Dim StopCount As Integer
    Dim StopYmd(2) As Integer
    Dim StopHour As Integer
    Dim StopMinute As Integer

    ' Measurement
    Dim Mode As RunMode
    Dim ByReservation As Boolean
    Dim ReservedStart As DateTime
    Dim NextRecord As DateTime
    Dim CurBank As Integer
    ReadOnly Banks(1) As Bank

    ' Calibration
    Dim VrefMv As Integer
    Dim ZeroCount As Integer
    Dim SpanCount As Integer
    Dim GainCode As Integer
    Dim OffsetCode As Integer
    Dim OffsetSign As Integer

    ' Power and link
    Dim TotalCount As Integer
    Dim DsOn As Boolean
    Dim Baud As Integer
    Dim NextBaud As Integer
    Dim NextBaudWhy As String

    ' Simulation inputs: the options, and the values in force (options overridden by the control file)
    Dim OptPressure As Double
    Dim OptTemperature As Double
    Dim OptLowBattery As Boolean
    Dim OptMute As Boolean
    Dim BasePressure As Double
    Dim BaseTemperature As Double
    Dim LowBattery As Boolean
    Dim Muted As Boolean
    Dim ControlPath As String
    Dim ControlText As String
    Dim ControlChecked As DateTime

    Function Main(ByVal args As String()) As Integer
        Dim firmware As String = "13"
        Dim records As Integer = 0
        Dim prevRecords As Integer = 0
        Dim state As String = "stopped"
        Dim oldClock As Boolean = False
        Serial = 1234
        Interval = 600
        OptPressure = 101.3
        OptTemperature = 22.5

        Dim i As Integer = 0
        Try
            While i < args.Length
                Dim a As String = args(i)
                Select Case a
                    Case "--firmware" : i += 1 : firmware = args(i)
                    Case "--serial" : i += 1 : Serial = Integer.Parse(args(i), CultureInfo.InvariantCulture)
                    Case "--records" : i += 1 : records = Integer.Parse(args(i), CultureInfo.InvariantCulture)
                    Case "--prev-records" : i += 1 : prevRecords = Integer.Parse(args(i), CultureInfo.InvariantCulture)
                    Case "--state" : i += 1 : state = args(i)
                    Case "--low-battery" : OptLowBattery = True
                    Case "--old-clock" : oldClock = True
                    Case "--mute" : OptMute = True
                    Case "--pressure" : i += 1 : OptPressure = Double.Parse(args(i), CultureInfo.InvariantCulture)
                    Case "--temperature" : i += 1 : OptTemperature = Double.Parse(args(i), CultureInfo.InvariantCulture)
                    Case "--interval" : i += 1 : Interval = Integer.Parse(args(i), CultureInfo.InvariantCulture)
                    Case "--control" : i += 1 : ControlPath = args(i)
                    Case Else : Throw New ArgumentException("unknown option " & a)
                End Select
                i += 1
            End While
            If firmware.Length <> 2 OrElse Not Char.IsDigit(firmware(0)) OrElse Not Char.IsDigit(firmware(1)) Then
                Throw New ArgumentException("--firmware takes two decimal digits, such as 13")
            End If
            If Serial < 0 OrElse Serial > 65535 Then Throw New ArgumentException("--serial takes 0 to 65535")
            If records < 0 OrElse records > MaxRecords OrElse prevRecords < 0 OrElse prevRecords > MaxRecords Then
                Throw New ArgumentException("--records and --prev-records take 0 to 32000")
            End If
            If Interval < 1 OrElse Interval > 65535 Then Throw New ArgumentException("--interval takes 1 to 65535")
            If state <> "stopped" AndAlso state <> "measuring" AndAlso state <> "reserved" Then
                Throw New ArgumentException("--state takes stopped, measuring or reserved")
            End If
        Catch ex As Exception When TypeOf ex Is ArgumentException OrElse TypeOf ex Is FormatException _
                                 OrElse TypeOf ex Is IndexOutOfRangeException OrElse TypeOf ex Is OverflowException
            Console.Error.WriteLine("Logger: " & ex.Message)
            Console.Error.WriteLine("usage: mono Logger.exe [--firmware NN] [--serial N] [--records N] [--prev-records N]")
            Console.Error.WriteLine("       [--state stopped|measuring|reserved] [--low-battery] [--old-clock] [--mute]")
            Console.Error.WriteLine("       [--pressure kPa] [--temperature C] [--interval S] [--control FILE]")
            Return 2
        End Try

        FirmHi = AscW(firmware(0)) - AscW("0"c)
        FirmLo = AscW(firmware(1)) - AscW("0"c)
        Setup(records, prevRecords, state, oldClock)

        Output = Console.OpenStandardOutput()
        Dim input As Stream = Console.OpenStandardInput()
        SimTimer = New Timer(AddressOf OnTimer, Nothing, 1000, 1000)
        Log("ready: firmware " & FirmText() & ", serial " & Serial & ", state " & state & _
            ", bank " & (CurBank + 1) & " holds " & Banks(CurBank).Temps.Count & ", other " & Banks(1 - CurBank).Temps.Count)

        Dim buf(511) As Byte
        Dim pending As New List(Of Byte)
        Do
            Dim n As Integer = input.Read(buf, 0, buf.Length)
            If n <= 0 Then Exit Do
            For k As Integer = 0 To n - 1
                pending.Add(buf(k))
            Next
            ' Frames are found by length and checksum, not by the 02 alone: data bytes can be 02 too.
            While pending.Count >= 6
                If pending(0) = 2 AndAlso Sum8(pending(1), pending(2), pending(3), pending(4), pending(5)) = 0 Then
                    Dim cc As Integer = pending(1), d1 As Integer = pending(2), d2 As Integer = pending(3), d3 As Integer = pending(4)
                    pending.RemoveRange(0, 6)
                    Dim reply As Byte() = Nothing
                    SyncLock Gate
                        CheckControl(False)
                        Advance()
                        If Muted Then
                            Log(String.Format("rx {0:X2} {1:X2} {2:X2} {3:X2} (muted, no answer)", cc, d1, d2, d3))
                        Else
                            reply = Handle(cc, d1, d2, d3)
                        End If
                    End SyncLock
                    If reply IsNot Nothing AndAlso reply.Length > 0 Then
                        Output.Write(reply, 0, reply.Length)
                        Output.Flush()
                    End If
                Else
                    If pending(0) = 2 Then Log("dropped a byte: 02 without a valid frame after it")
                    pending.RemoveAt(0)
                End If
            End While
        Loop
        Log("link closed")
        Return 0
    End Function

    ' ----------------------------------------------------------------- initial state

    Sub Setup(ByVal records As Integer, ByVal prevRecords As Integer, ByVal state As String, ByVal oldClock As Boolean)
        Dim now As DateTime = Whole(DateTime.Now)
        ClockOffset = TimeSpan.Zero
        ClockSetDate = If(oldClock, now.Date.AddYears(-1), now.Date)

        ScaleL = 69
        ScaleH = 103
        WaterLevel = &H0
        Site1Letter = AscW("A"c)
        SetSite1Text("A")
        Site2 = &H1

        VrefMv = 2596
        ZeroCount = CInt(Math.Round(0.4 * 65535 / 2.596))
        SpanCount = CInt(Math.Round(2.4 * 65535 / 2.596))
        GainCode = 100000
        OffsetCode = 0
        OffsetSign = 0

        OptsToBase()
        ControlText = Nothing
        CheckControl(True)

        TotalCount = If(LowBattery, 1440000, 150000)
        Baud = 1200

        SetBcdDate(ReserveYmd, now)
        ReserveHour = Bcd(now.Hour)
        ReserveMinute = Bcd(now.Minute)
        ReserveFlag = 0
        StopMode = 0
        StopCount = MaxRecords
        SetBcdDate(StopYmd, now)
        StopHour = Bcd(now.Hour)
        StopMinute = Bcd(now.Minute)

        CurBank = 0
        Banks(0) = NewBank()
        Banks(1) = NewBank()
        Dim cur As Bank = Banks(0)
        Dim iv As Integer = Interval
        Mode = RunMode.Stopped

        Select Case state
            Case "stopped"
                cur.StopTime = now.AddSeconds(-60)
                cur.StartTime = cur.StopTime.AddSeconds(-CDbl(records) * iv)
                FillRecords(cur, records)
                cur.StopType = 0
            Case "measuring"
                ' Records 0..N-1 lie before now; the next one falls half an interval from now.
                If records > 0 Then
                    cur.StartTime = now.AddSeconds(-CDbl(records) * iv + iv \ 2)
                Else
                    cur.StartTime = now
                End If
                FillRecords(cur, records)
                cur.StopTime = cur.StartTime
                Mode = RunMode.Measuring
                ByReservation = IsNewFirmware()
                NextRecord = cur.StartTime.AddSeconds(CDbl(records) * iv)
            Case "reserved"
                If records > 0 Then Log("--records ignored: a bank waiting for its reserved start holds nothing yet")
                Dim at As DateTime = now.AddMinutes(10)
                at = New DateTime(at.Year, at.Month, at.Day, at.Hour, at.Minute, 0)
                SetBcdDate(ReserveYmd, at)
                ReserveHour = Bcd(at.Hour)
                ReserveMinute = Bcd(at.Minute)
                cur.StartTime = at
                cur.StopTime = at
                Mode = RunMode.Waiting
                ByReservation = True
                ReservedStart = at
                NextRecord = at
        End Select

        Dim prev As Bank = Banks(1)
        prev.StopTime = cur.StartTime.AddHours(-1)
        prev.StartTime = prev.StopTime.AddSeconds(-CDbl(prevRecords) * iv)
        FillRecords(prev, prevRecords)
        prev.StopType = 0
    End Sub

    ' A bank carrying the present settings; its times are set by the caller.
    Function NewBank() As Bank
        Dim b As New Bank()
        b.Interval = Interval
        b.ScaleL = ScaleL
        b.ScaleH = ScaleH
        b.Site1Letter = Site1Letter
        Array.Copy(Site1Text, b.Site1Text, Site1Text.Length)
        b.Site1Count = Site1Count
        b.Site2 = Site2
        b.WaterLevel = WaterLevel
        b.StopType = 0
        b.StartTime = ClockNow()
        b.StopTime = b.StartTime
        Return b
    End Function

    ' Makes records up (or drops them) until the bank holds n, dated start + k * interval.
    Sub FillRecords(ByVal b As Bank, ByVal n As Integer)
        If b.Temps.Count > n Then
            b.Temps.RemoveRange(n, b.Temps.Count - n)
            b.Presses.RemoveRange(n, b.Presses.Count - n)
        End If
        While b.Temps.Count < n
            Dim t As DateTime = b.StartTime.AddSeconds(CDbl(b.Temps.Count) * Math.Max(1, b.Interval))
            b.Temps.Add(TempRaw(SimTemperature(t)))
            b.Presses.Add(PressRaw(SimPressure(t), b.ScaleL, b.ScaleH))
        End While
    End Sub

    Sub SetSite1Text(ByVal s As String)
        For k As Integer = 0 To 19
            Site1Text(k) = If(k < s.Length, AscW(s(k)) And &HFF, &H20)
        Next
        Site1Count = Math.Min(s.Length, 20)
    End Sub

    ' ----------------------------------------------------------------- clock and measuring

    Function ClockNow() As DateTime
        Return DateTime.Now + ClockOffset
    End Function

    Function Whole(ByVal t As DateTime) As DateTime
        Return New DateTime(t.Year, t.Month, t.Day, t.Hour, t.Minute, t.Second)
    End Function

    Sub OnTimer(ByVal ignored As Object)
        SyncLock Gate
            Try
                CheckControl(True)
                Advance()
            Catch ex As Exception
                Log("timer: " & ex.Message)
            End Try
        End SyncLock
    End Sub

    ' Brings the measurement up to the logger's clock: the reserved start, the records due, the end.
    Sub Advance()
        Dim now As DateTime = ClockNow()
        If Mode = RunMode.Waiting AndAlso now >= ReservedStart Then
            Mode = RunMode.Measuring
            Banks(CurBank).StartTime = ReservedStart
            Banks(CurBank).StopTime = ReservedStart
            NextRecord = ReservedStart
            Log("reserved start " & Stamp(ReservedStart) & " reached: measuring")
        End If
        Dim cur As Bank = Banks(CurBank)
        Dim iv As Integer = Math.Max(1, cur.Interval)
        While Mode = RunMode.Measuring
            Dim stopAt As DateTime
            If (StopMode = 1 OrElse StopMode = 3) AndAlso StopDateTime(stopAt) AndAlso stopAt <= now AndAlso stopAt <= NextRecord Then
                EndMeasuring(stopAt, 5)
                Exit While
            End If
            If cur.Temps.Count >= MaxRecords Then
                EndMeasuring(If(cur.Temps.Count > 0, NextRecord.AddSeconds(-iv), NextRecord), 1)
                Exit While
            End If
            If NextRecord > now Then Exit While
            cur.Temps.Add(TempRaw(SimTemperature(NextRecord)))
            cur.Presses.Add(PressRaw(SimPressure(NextRecord), cur.ScaleL, cur.ScaleH))
            If TotalCount < &HFFFFFF Then TotalCount += 1
            If cur.Temps.Count >= MaxRecords Then
                EndMeasuring(NextRecord, 1)
            ElseIf StopMode = 2 AndAlso StopCount > 0 AndAlso cur.Temps.Count >= StopCount Then
                EndMeasuring(NextRecord, 4)
            Else
                NextRecord = NextRecord.AddSeconds(iv)
            End If
        End While
    End Sub

    Sub EndMeasuring(ByVal at As DateTime, ByVal stopType As Integer)
        Dim cur As Bank = Banks(CurBank)
        If Mode = RunMode.Waiting Then cur.StartTime = at
        cur.StopTime = at
        cur.StopType = stopType
        Mode = RunMode.Stopped
        ByReservation = False
        Log("measuring ended " & Stamp(at) & ", stop type " & stopType.ToString("00") & ", " & cur.Temps.Count & " records in bank " & (CurBank + 1))
    End Sub

    Sub StartMeasuring(ByVal d1 As Integer)
        If Mode <> RunMode.Stopped Then
            Log("0C ignored: already " & Mode.ToString().ToLowerInvariant())
            Return
        End If
        CurBank = 1 - CurBank
        Dim b As Bank = NewBank()
        Banks(CurBank) = b
        Dim now As DateTime = Whole(ClockNow())
        Dim at As DateTime
        If d1 = 1 AndAlso ReservedDateTime(at) AndAlso at > now Then
            Mode = RunMode.Waiting
            ByReservation = True
            ReservedStart = at
            b.StartTime = at
            Log("0C: bank " & (CurBank + 1) & " waits for the reserved start " & Stamp(at))
        Else
            If d1 = 1 Then Log("0C: the reserved start is not ahead of the clock, measuring at once")
            Mode = RunMode.Measuring
            ByReservation = False
            b.StartTime = now
            Log("0C: bank " & (CurBank + 1) & " measuring from " & Stamp(now) & " every " & b.Interval & " s")
        End If
        b.StopTime = b.StartTime
        NextRecord = b.StartTime
    End Sub

    Function ReservedDateTime(ByRef at As DateTime) As Boolean
        Return BcdToDateTime(ReserveYmd(0), ReserveYmd(1), ReserveYmd(2), ReserveHour, ReserveMinute, 0, at)
    End Function

    Function StopDateTime(ByRef at As DateTime) As Boolean
        Return BcdToDateTime(StopYmd(0), StopYmd(1), StopYmd(2), StopHour, StopMinute, 0, at)
    End Function

    ' 32.R0 and 28.R2, which the program folds into R_STATE (see the head of this file).
    Function StartStopFlag() As Integer
        Select Case Mode
            Case RunMode.Waiting : Return 1
            Case RunMode.Measuring : Return If(ByReservation, 1, 0)
            Case Else : Return 0
        End Select
    End Function

    Function ReserveStateFlag() As Integer
        Select Case Mode
            Case RunMode.Waiting : Return 1
            Case RunMode.Measuring : Return If(ByReservation, 0, 1)
            Case Else : Return ReserveFlag
        End Select
    End Function

    ' ----------------------------------------------------------------- simulation and conversions

    Function SimTemperature(ByVal t As DateTime) As Double
        Dim s As Double = (t - Epoch).TotalSeconds
        Return BaseTemperature + 0.5 * Math.Sin(2 * Math.PI * s / 21600.0)
    End Function

    Function SimPressure(ByVal t As DateTime) As Double
        Dim s As Double = (t - Epoch).TotalSeconds
        Return BasePressure + 0.05 * Math.Sin(2 * Math.PI * s / 3600.0)
    End Function

    ' Inverse of fncTempConvert: a signed 16-bit count of 0.0625 degC, returned as 0-65535.
    Function TempRaw(ByVal c As Double) As Integer
        Dim n As Double = Math.Round(c / 0.0625)
        n = Math.Max(-32768, Math.Min(32767, n))
        Return CInt(n) And &HFFFF
    End Function

    ' Inverse of fncStr16bitToDbl, fncKpaConvert and the gain/offset the program applies after it.
    Function PressRaw(ByVal kpa As Double, ByVal l As Integer, ByVal h As Integer) As Integer
        Dim vref As Double = VrefMv / 1000.0
        If vref <= 0 Then Return 0
        Dim zeroV As Double = ZeroCount * vref / 65535.0
        Dim spanV As Double = SpanCount * vref / 65535.0
        Dim gain As Double = 1.0, offset As Double = 0.0, sign As Double = 1.0
        If FirmText() <> "10" Then
            gain = GainCode / 100000.0
            offset = OffsetCode / 100000.0
            sign = If(OffsetSign = 1, -1.0, 1.0)
        End If
        If gain = 0 Then gain = 1.0
        Dim pre As Double = (kpa - offset * sign) / gain
        Dim v As Double
        If h = l Then
            v = zeroV
        Else
            v = (pre - l) * (spanV - zeroV) / (h - l) + zeroV
        End If
        Dim raw As Double = Math.Round(v * 65535.0 / vref)
        Return CInt(Math.Max(0, Math.Min(65535, raw)))
    End Function

    Function LivePressRaw() As Integer
        Return PressRaw(SimPressure(ClockNow()), ScaleL, ScaleH)
    End Function

    Function FirmText() As String
        Return FirmHi.ToString(CultureInfo.InvariantCulture) & FirmLo.ToString(CultureInfo.InvariantCulture)
    End Function

    Function IsNewFirmware() As Boolean
        Dim v As Integer
        Return Integer.TryParse(FirmText(), v) AndAlso v > 11
    End Function

    ' ----------------------------------------------------------------- control file

    Sub OptsToBase()
        BasePressure = OptPressure
        BaseTemperature = OptTemperature
        LowBattery = OptLowBattery
        Muted = OptMute
    End Sub

    ' Re-reads the control file (at most every 250 ms unless forced) and applies it when its text
    ' changed. A key missing from the file falls back to its option.
    Sub CheckControl(ByVal force As Boolean)
        If ControlPath Is Nothing Then Return
        Dim now As DateTime = DateTime.UtcNow
        If Not force AndAlso (now - ControlChecked).TotalMilliseconds < 250 Then Return
        ControlChecked = now
        Dim text As String
        Try
            If Not File.Exists(ControlPath) Then Return
            text = File.ReadAllText(ControlPath)
        Catch ex As IOException
            Return
        Catch ex As UnauthorizedAccessException
            Return
        End Try
        If text = ControlText Then Return
        ControlText = text
        OptsToBase()
        For Each raw As String In text.Split(ControlChars.Lf)
            Dim line As String = raw.Trim()
            If line = "" OrElse line.StartsWith("#") Then Continue For
            Dim eq As Integer = line.IndexOf("="c)
            If eq < 0 Then
                Log("control: ignored line '" & line & "'")
                Continue For
            End If
            Dim key As String = line.Substring(0, eq).Trim().ToLowerInvariant()
            Dim value As String = line.Substring(eq + 1).Trim()
            Dim d As Double
            Select Case key
                Case "pressure"
                    If Double.TryParse(value, NumberStyles.Float, CultureInfo.InvariantCulture, d) Then BasePressure = d
                Case "temperature"
                    If Double.TryParse(value, NumberStyles.Float, CultureInfo.InvariantCulture, d) Then BaseTemperature = d
                Case "mute"
                    Muted = IsOn(value)
                Case Else
                    Log("control: unknown key '" & key & "'")
            End Select
        Next
        Log(String.Format(CultureInfo.InvariantCulture, "control: pressure {0} kPa, temperature {1} C, mute {2}", _
                          BasePressure, BaseTemperature, Muted))
    End Sub

    Function IsOn(ByVal v As String) As Boolean
        Dim s As String = v.ToLowerInvariant()
        Return s = "1" OrElse s = "true" OrElse s = "yes" OrElse s = "on"
    End Function

    ' ----------------------------------------------------------------- frames

    Function Handle(ByVal cc As Integer, ByVal d1 As Integer, ByVal d2 As Integer, ByVal d3 As Integer) As Byte()
        Dim cur As Bank = Banks(CurBank)
        Dim now As DateTime = ClockNow()
        Dim r As Byte() = Nothing
        Dim note As String = ""

        Select Case cc
            ' ---- writes and actions (acknowledged with 00 00 00)
            Case &H0 : FirmHi = d1 : FirmLo = d2 : r = Ack(cc)
            Case &H1 : Serial = d1 * 256 + d2 : r = Ack(cc)
            Case &H3
                Dim t As DateTime
                If BcdToDateTime(d1, d2, d3, 0, 0, 0, t) Then
                    SetClock(t + now.TimeOfDay)
                Else
                    note = "not a BCD date, clock unchanged"
                End If
                r = Ack(cc)
            Case &H4
                Dim hh, mi, ss As Integer
                If FromBcd(d1, hh) AndAlso FromBcd(d2, mi) AndAlso FromBcd(d3, ss) AndAlso hh < 24 AndAlso mi < 60 AndAlso ss < 60 Then
                    SetClock(now.Date + New TimeSpan(hh, mi, ss))
                Else
                    note = "not a BCD time, clock unchanged"
                End If
                r = Ack(cc)
            Case &H5 : Interval = d1 * 256 + d2 : r = Ack(cc)
            Case &H8 : ReserveHour = d1 : ReserveMinute = d2 : ReserveFlag = d3 : r = Ack(cc)
            Case &HA7 : ReserveYmd(0) = d1 : ReserveYmd(1) = d2 : ReserveYmd(2) = d3 : r = Ack(cc)
            Case &H9 : ZeroCount = LivePressRaw() : note = "zero count " & ZeroCount : r = Ack(cc)
            Case &HA : SpanCount = LivePressRaw() : note = "span count " & SpanCount : r = Ack(cc)
            Case &HA0 : ZeroCount = d1 * 256 + d2 : r = Ack(cc)
            Case &HA1 : SpanCount = d1 * 256 + d2 : r = Ack(cc)
            Case &HB
                If Mode <> RunMode.Stopped Then EndMeasuring(Whole(now), 0) Else note = "already stopped"
                r = Ack(cc)
            Case &HC
                r = Ack(cc)
                StartMeasuring(d1)
                SetBaud(1200, "the program resets to 1200 after 0C")
            Case &HD
                Dim b As Bank = BankOf(d3)
                FillRecords(b, Math.Min(MaxRecords, d1 * 256 + d2))
                note = "bank holds " & b.Temps.Count
                r = Ack(cc)
            Case &HE : TotalCount = 0 : r = Ack(cc)
            Case &HF : DsOn = True : r = Ack(cc)
            Case &H12 : ScaleL = d1 * 256 + d2 : r = Ack(cc)
            Case &H13 : ScaleH = d1 * 256 + d2 : r = Ack(cc)
            Case &H14 : Site1Letter = d1 : r = Ack(cc)
            Case &HA6 : Site1Count = Math.Min(d1, 20) : r = Ack(cc)
            Case &HA5
                If d2 >= 1 AndAlso d2 <= 20 Then Site1Text(d2 - 1) = d1 Else note = "position out of 1-20, ignored"
                r = Ack(cc)
            Case &H15 : Site2 = d1 : r = Ack(cc)
            Case &H16 : VrefMv = d1 * 256 + d2 : r = Ack(cc)
            Case &H17
                r = Ack(cc)
                SetBaud(1200, "sleep")
            Case &H18 : r = Ack(cc)
            Case &H19 : WaterLevel = d1 : r = Ack(cc)
            Case &HA2 : GainCode = (d1 << 16) Or (d2 << 8) Or d3 : r = Ack(cc)
            Case &HA3 : OffsetCode = (d1 << 16) Or (d2 << 8) Or d3 : r = Ack(cc)
            Case &HA4 : OffsetSign = d1 : r = Ack(cc)
            Case &HA9
                r = Ack(cc)
                BaudCheck(d1, d2)
            Case &HAA
                r = Ack(cc)
                SetBaud(1200, "disconnect")
            Case &HAB : StopCount = d1 * 256 + d2 : r = Ack(cc)
            Case &HAC : StopYmd(0) = d1 : StopYmd(1) = d2 : StopYmd(2) = d3 : r = Ack(cc)
            Case &HAD : StopHour = d1 : StopMinute = d2 : r = Ack(cc)
            Case &HAE : StopMode = d1 : r = Ack(cc)

            ' ---- reads
            Case &H20 : r = Reply(cc, FirmHi, FirmLo, 0)
            Case &H21 : r = Reply16(cc, Serial)
            Case &H23 : r = Reply(cc, Bcd(now.Year Mod 100), Bcd(now.Month), Bcd(now.Day))
            Case &H24 : r = Reply(cc, Bcd(now.Hour), Bcd(now.Minute), Bcd(now.Second))
            Case &H25 : r = Reply16(cc, BankOf(d1).Interval)
            Case &H28 : r = Reply(cc, ReserveHour, ReserveMinute, ReserveStateFlag())
            Case &H59 : r = Reply(cc, ReserveYmd(0), ReserveYmd(1), ReserveYmd(2))
            Case &H29 : r = Reply16(cc, ZeroCount)
            Case &H2A : r = Reply16(cc, SpanCount)
            Case &H2B : r = ReplyDate(cc, BankOf(d1).StartTime)
            Case &H2C : r = ReplyTime(cc, BankOf(d1).StartTime)
            Case &H2D : r = ReplyDate(cc, BankOf(d1).StopTime)
            Case &H2E : r = ReplyTime(cc, BankOf(d1).StopTime)
            Case &H2F : r = Reply16(cc, BankOf(d1).Temps.Count)
            Case &H30 : r = Reply16(cc, TempRaw(SimTemperature(now)))
            Case &H31 : r = Reply16(cc, LivePressRaw())
            Case &H32 : r = Reply(cc, StartStopFlag(), 0, 0)
            Case &H33
                Dim b As Bank = BankOf(d1)
                r = Records(b)
                note = "sent " & b.Temps.Count & " records"
            Case &H35 : r = Reply(cc, If(LowBattery, 1, 0), 0, 0)
            Case &H36 : r = Reply16(cc, cur.Temps.Count)
            Case &H37 : r = Reply(cc, BankOf(d1).StopType, 0, 0)
            Case &H38 : r = Reply(cc, CurBank, 0, 0)
            Case &H39 : r = Reply16(cc, Interval)
            Case &H3C : r = Reply(cc, (TotalCount >> 16) And &HFF, (TotalCount >> 8) And &HFF, TotalCount And &HFF)
            Case &H3F : r = Reply(cc, 0, 0, 0)
            Case &H40 : r = Reply16(cc, BankOf(d1).ScaleL)
            Case &H41 : r = Reply16(cc, BankOf(d1).ScaleH)
            Case &H42 : r = Reply16(cc, ScaleL)
            Case &H43 : r = Reply16(cc, ScaleH)
            Case &H44 : r = Reply(cc, BankOf(d1).Site1Letter, 0, 0)
            Case &H45 : r = Reply(cc, BankOf(d1).Site2, 0, 0)
            Case &H46 : r = Reply(cc, Site1Letter, 0, 0)
            Case &H47 : r = Reply(cc, Site2, 0, 0)
            Case &H48 : r = Reply16(cc, VrefMv)
            Case &H49 : r = ReplyDate(cc, cur.StartTime)
            Case &H4A : r = ReplyTime(cc, cur.StartTime)
            Case &H4B : r = ReplyDate(cc, cur.StopTime)
            Case &H4C : r = ReplyTime(cc, cur.StopTime)
            Case &H4D : r = Reply(cc, cur.StopType, 0, 0)
            Case &H4E : r = ReplyDate(cc, ClockSetDate)
            Case &H4F : r = Reply(cc, WaterLevel, 0, 0)
            Case &H50 : r = Reply(cc, BankOf(d1).WaterLevel, 0, 0)
            Case &H51
                Dim volts As Double = If(LowBattery, 2.9, 3.6)
                r = Reply16(cc, CInt(Math.Round(volts / VoltsPerBatteryCount)))
            Case &H52 : r = Reply(cc, (GainCode >> 16) And &HFF, (GainCode >> 8) And &HFF, GainCode And &HFF)
            Case &H53 : r = Reply(cc, (OffsetCode >> 16) And &HFF, (OffsetCode >> 8) And &HFF, OffsetCode And &HFF)
            Case &H54 : r = Reply(cc, OffsetSign, 0, 0)
            Case &H55
                Dim b As Bank = BankOf(d1)
                r = Reply(cc, If(d2 >= 1 AndAlso d2 <= 20, b.Site1Text(Math.Max(0, d2 - 1)), &H20), 0, 0)
            Case &H56 : r = Reply(cc, BankOf(d1).Site1Count, 0, 0)
            Case &H57 : r = Reply(cc, If(d2 >= 1 AndAlso d2 <= 20, Site1Text(Math.Max(0, d2 - 1)), &H20), 0, 0)
            Case &H58 : r = Reply(cc, Site1Count, 0, 0)
            Case &H62 : r = Reply16(cc, StopCount)
            Case &H63 : r = Reply(cc, StopYmd(0), StopYmd(1), StopYmd(2))
            Case &H64 : r = Reply(cc, StopHour, StopMinute, 0)
            Case &H65 : r = Reply(cc, StopMode, 0, 0)
            Case Else
                note = "not a command of the program, no answer"
        End Select

        If cc = &H33 Then
            Log(String.Format("rx {0:X2} {1:X2} {2:X2} {3:X2}  {4}", cc, d1, d2, d3, note))
        Else
            Log(String.Format("rx {0:X2} {1:X2} {2:X2} {3:X2}  tx {4}{5}", cc, d1, d2, d3, HexOf(r), If(note = "", "", "  (" & note & ")")))
        End If
        ApplyBaud()
        Return r
    End Function

    ' Banks are addressed 01 and 02; anything else means the current one.
    Function BankOf(ByVal d As Integer) As Bank
        If d = 1 Then Return Banks(0)
        If d = 2 Then Return Banks(1)
        Return Banks(CurBank)
    End Function

    Sub SetClock(ByVal t As DateTime)
        ClockOffset = t - DateTime.Now
        ClockSetDate = t.Date
    End Sub

    ' The steps of fncBaudrateCheck (frmSettingDetail.Serial.vb): each probe is answered at the present
    ' rate, then the rate moves where the program moves its port.
    Sub BaudCheck(ByVal d1 As Integer, ByVal d2 As Integer)
        If d1 = 0 Then
            If Baud <> 1200 Then Log("A9 00 came while tracking " & Baud & " baud; a real logger would not have heard it")
            SetBaud(2400, "A9 00")
        ElseIf d1 = 2 AndAlso d2 = 0 Then
            SetBaud(4800, "A9 02 00")
        ElseIf d1 = 2 AndAlso d2 = 1 Then
            SetBaud(1200, "A9 02 01")
        ElseIf d1 = 3 AndAlso d2 = 1 Then
            SetBaud(2400, "A9 03 01")
        End If
    End Sub

    ' The rate moves after the reply has gone out at the present rate (applied at the end of Handle).
    Sub SetBaud(ByVal rate As Integer, ByVal why As String)
        NextBaud = rate
        NextBaudWhy = why
    End Sub

    Sub ApplyBaud()
        If NextBaud = 0 Then Return
        If NextBaud <> Baud Then Log("baud " & Baud & " -> " & NextBaud & " (" & NextBaudWhy & ")")
        Baud = NextBaud
        NextBaud = 0
    End Sub

    Function Ack(ByVal cc As Integer) As Byte()
        Return Reply(cc, 0, 0, 0)
    End Function

    Function Reply(ByVal cc As Integer, ByVal r0 As Integer, ByVal r1 As Integer, ByVal r2 As Integer) As Byte()
        Dim b(3) As Byte
        b(0) = CByte(r0 And &HFF)
        b(1) = CByte(r1 And &HFF)
        b(2) = CByte(r2 And &HFF)
        b(3) = CByte((&H100 - ((cc + b(0) + b(1) + b(2)) And &HFF)) And &HFF)
        Return b
    End Function

    Function Reply16(ByVal cc As Integer, ByVal v As Integer) As Byte()
        Return Reply(cc, (v >> 8) And &HFF, v And &HFF, 0)
    End Function

    Function ReplyDate(ByVal cc As Integer, ByVal t As DateTime) As Byte()
        Return Reply(cc, Bcd(t.Year Mod 100), Bcd(t.Month), Bcd(t.Day))
    End Function

    Function ReplyTime(ByVal cc As Integer, ByVal t As DateTime) As Byte()
        Return Reply(cc, Bcd(t.Hour), Bcd(t.Minute), Bcd(t.Second))
    End Function

    Function Records(ByVal b As Bank) As Byte()
        Dim n As Integer = b.Temps.Count
        Dim out(n * 5 - 1) As Byte
        For k As Integer = 0 To n - 1
            Dim th As Integer = (b.Temps(k) >> 8) And &HFF, tl As Integer = b.Temps(k) And &HFF
            Dim ph As Integer = (b.Presses(k) >> 8) And &HFF, pl As Integer = b.Presses(k) And &HFF
            out(k * 5) = CByte(th)
            out(k * 5 + 1) = CByte(tl)
            out(k * 5 + 2) = CByte(ph)
            out(k * 5 + 3) = CByte(pl)
            out(k * 5 + 4) = CByte((&H100 - ((th + tl + ph + pl) And &HFF)) And &HFF)
        Next
        Return out
    End Function

    Function Sum8(ParamArray bytes As Byte()) As Integer
        Dim s As Integer = 0
        For Each v As Byte In bytes
            s += v
        Next
        Return s And &HFF
    End Function

    ' ----------------------------------------------------------------- BCD and text helpers

    Function Bcd(ByVal n As Integer) As Integer
        Return ((n \ 10) Mod 10) * 16 + n Mod 10
    End Function

    Function FromBcd(ByVal b As Integer, ByRef n As Integer) As Boolean
        Dim hi As Integer = (b >> 4) And &HF, lo As Integer = b And &HF
        If hi > 9 OrElse lo > 9 Then Return False
        n = hi * 10 + lo
        Return True
    End Function

    Function BcdToDateTime(ByVal yy As Integer, ByVal mo As Integer, ByVal dd As Integer, ByVal hh As Integer, _
                           ByVal mi As Integer, ByVal ss As Integer, ByRef t As DateTime) As Boolean
        Dim y, m, d, h, n, s As Integer
        If Not (FromBcd(yy, y) AndAlso FromBcd(mo, m) AndAlso FromBcd(dd, d) AndAlso FromBcd(hh, h) AndAlso FromBcd(mi, n) AndAlso FromBcd(ss, s)) Then
            Return False
        End If
        If m < 1 OrElse m > 12 OrElse d < 1 OrElse d > DateTime.DaysInMonth(2000 + y, m) OrElse h > 23 OrElse n > 59 OrElse s > 59 Then
            Return False
        End If
        t = New DateTime(2000 + y, m, d, h, n, s)
        Return True
    End Function

    Sub SetBcdDate(ByVal target As Integer(), ByVal t As DateTime)
        target(0) = Bcd(t.Year Mod 100)
        target(1) = Bcd(t.Month)
        target(2) = Bcd(t.Day)
    End Sub

    Function Stamp(ByVal t As DateTime) As String
        Return t.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
    End Function

    Function HexOf(ByVal b As Byte()) As String
        If b Is Nothing Then Return "(none)"
        Return BitConverter.ToString(b).Replace("-", " ")
    End Function

    Sub Log(ByVal message As String)
        Console.Error.WriteLine(DateTime.Now.ToString("HH:mm:ss.fff", CultureInfo.InvariantCulture) & " logger: " & message)
    End Sub

End Module
