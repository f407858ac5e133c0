' Jobs of the factory screen 出荷時 製造用 (issue 8): センサへ書込み, live reading, Zero / Span, 自動調整, センサ情報読込, sleep, DS_ON, 再接続, TOTAL CT リセット.
Public Module ProductCheckTests

    Private Function OpenProductCheck(main As frmMain) As frmProductCheck
        OpenFactory(main)
        Return main.FM_PC
    End Function

    ''' <summary>
    ''' Counts the digits after the first dot. "2.300" gives 5 − 1 − 1 = 3, and text without a dot
    ''' gives 0.
    ''' </summary>
    Private Function Decimals(text As String) As Integer
        Return If(text.Contains("."), text.Length - text.IndexOf("."c) - 1, 0)
    End Function

    Public Sub TestWriteToSensor()
        ' An empty control file. SetControl changes the logger's behaviour later, here to mute=1.
        Dim ctl = ControlFile("")
        StartLogger("--control", ctl)
        Dim main = StartMain()
        Dim pc = OpenProductCheck(main)
        pc.cmbWaterLevelW.SelectedIndex = 3 ' 10 m
        ' Choosing level 10 alone sets low scale 69 and high scale 200.
        Check(pc.txtScaleLW.Text = "69" AndAlso pc.txtScaleHW.Text = "200", "water level 10 presets the scales")
        pc.cmbVer1W.Text = "1" : pc.cmbVer2W.Text = "2"
        pc.txtSerW.Text = "777"
        pc.txtVrefW.Text = "2.6"
        ' One click writes every field. A single "OK" message means all of them went through.
        pc.btnAllW.PerformClick()
        Check(Messages.SequenceEqual({"OK"}), "written: " & String.Join(" | ", Messages))
        Dim sd = main.FM_SD
        ' Reads the sensor back through the detail screen, so each field is checked on the logger,
        ' not on this form.
        sd.btnSenserSettingRead.PerformClick()
        Check(sd.lblVerR.Text = "Ver 1.2" AndAlso sd.lblSerR.Text = "777" AndAlso sd.lblWaterLevelR.Text = "10", "version, serial, water level")
        Check(sd.lblScaleLR.Text = "69" AndAlso sd.lblScaleHR.Text = "200" AndAlso sd.lblVrefR.Text = "2.6", "scales and VREF")

        ' With mute=1 the logger stops answering, so the same write must end in a single NG.
        SetControl(ctl, "mute=1")
        Messages.Clear()
        pc.btnAllW.PerformClick()
        Check(Messages.SequenceEqual({"NG"}), "NG without an answering logger: " & String.Join(" | ", Messages))
    End Sub

    Public Sub TestLiveReadingAndDigits()
        StartLogger()
        Dim pc = OpenProductCheck(StartMain())
        pc.tabProductCheck.SelectedTab = pc.t2
        pc.btnNowSampleStart.PerformClick()
        ' 101.3 kPa on L 69 / H 103 over 0.4 / 2.4 V reads 2.3 V.
        WaitFor(Function() pc.lblNowPressV.Text <> "STOP" AndAlso Decimals(pc.lblNowPressV.Text) = 3, 30, "a reading with 3 decimals")
        ' Traced: (101.3 − 69) / 34 = 0.95 of the scale, times the 2.0 V span, plus 0.4 V gives
        ' 2.3 V.
        Check(Near(pc.lblNowPressV.Text, 2.3, 0.01), "reading " & pc.lblNowPressV.Text)
        ' Each ↑ removes one decimal and each ↓ adds one: 3 − 1 = 2, then 2 + 3 = 5.
        pc.btnKetaUp.PerformClick()
        WaitFor(Function() Decimals(pc.lblNowPressV.Text) = 2, 30, "2 decimals after ↑")
        pc.btnKetaDown.PerformClick() : pc.btnKetaDown.PerformClick() : pc.btnKetaDown.PerformClick()
        WaitFor(Function() Decimals(pc.lblNowPressV.Text) = 5, 30, "5 decimals after ↓↓↓")
        pc.btnNowSampleStop.PerformClick()
        ' Pumps messages for 1.5 s so the stop takes effect before the label is read.
        Pump(1500)
        Check(pc.lblNowPressV.Text = "STOP" AndAlso pc.btnAllW.Enabled, "stopped")
    End Sub

    ' Zero at 0.4 V without asking; span outside 2.4 ± 0.01 V asks first: No writes nothing, Yes writes.
    Public Sub TestZeroAndSpanFromReading()
        ' 69 kPa is the low scale, so the reading sits at the 0.4 V zero point.
        Dim ctl = ControlFile("pressure=69")
        StartLogger("--control", ctl)
        Dim pc = OpenProductCheck(StartMain())
        pc.tabProductCheck.SelectedTab = pc.t2
        pc.btnNowSampleStart.PerformClick()
        WaitFor(Function() pc.lblNowPressV.Text <> "STOP", 30, "a reading")
        pc.btnZeroW.PerformClick()
        WaitMessage("オフセットを", 30)
        ' A single message and one A0 frame show the zero was written without a question.
        Check(Messages.Count = 1 AndAlso Frames("A0") = 1 AndAlso Near(pc.lblZeroW.Text, 0.4, 0.005), "zero written without asking: " & pc.lblZeroW.Text)

        ' 104 kPa reads 2.459 V.
        SetControl(ctl, "pressure=104")
        ' Traced: (104 − 69) / 34 × 2.0 + 0.4 = 2.459 V. That is 0.059 V over 2.4 V, outside ±0.01
        ' V, so the span click asks first.
        WaitFor(Function() Near(pc.lblNowPressV.Text, 2.459, 0.005), 30, "the reading at 104 kPa")
        Answer = YesTo("nothing")
        pc.btnSpanW.PerformClick()
        WaitMessage("2.4±0.01V", 30)
        ' After No, the button comes back enabled and the span label keeps "-".
        WaitFor(Function() pc.btnSpanW.Enabled, 30, "span offered again")
        Check(Frames("A1") = 0 AndAlso pc.lblSpanW.Text = "-", "No writes nothing")
        Answer = Nothing
        pc.btnSpanW.PerformClick()
        WaitMessage("スパンを", 30)
        Check(Frames("A1") = 1 AndAlso Near(pc.lblSpanW.Text, 2.459, 0.005), "span written: " & pc.lblSpanW.Text)
        pc.btnNowSampleStop.PerformClick()
    End Sub

    ' The operator sets the controller to the low and then the high scale (68 and 100 kPa read instead of
    ' 69 and 103): gain and offset make the line through both points.
    Public Sub TestAutoAdjust()
        Dim ctl = ControlFile("")
        StartLogger("--control", ctl)
        Dim main = StartMain()
        Dim pc = OpenProductCheck(main)
        ' Answers every prompt OK. When the low or high adjustment prompt appears, it first moves
        ' the logger's pressure, so the reading the program takes is off scale.
        Answer = Function(t)
                     If t.Contains("低圧の微調整") Then SetControl(ctl, "pressure=68")
                     If t.Contains("高圧の微調整") Then SetControl(ctl, "pressure=100")
                     Return DialogResult.OK
                 End Function
        pc.tabProductCheck.SelectedTab = pc.t4
        pc.btnMicroCalAuto.PerformClick()
        ' The low prompt names 69 kPa, the high prompt names 103 kPa, and the last message is the
        ' result.
        Check(Messages.Count = 3 AndAlso Messages(0).Contains("69(kPa") AndAlso Messages(1).Contains("103(kPa") AndAlso Messages(2) = "OK", "prompts: " & String.Join(" | ", Messages))
        ' Line through (68, 69) and (100, 103): gain = 34 / 32 = 1.0625 and offset = 69 − 68 ×
        ' 1.0625 = −3.25. Check: 100 × 1.0625 − 3.25 = 103.
        Dim gain = 34 / 32.0, offset = 69 - 68 * gain
        Check(Near(pc.txtMicroCalGain.Text, gain, 0.001) AndAlso Near(pc.txtMicroCalOffset.Text, offset, 0.06), "shown " & pc.txtMicroCalGain.Text & " " & pc.txtMicroCalOffset.Text)
        Dim sd = main.FM_SD
        ' The read-back keeps the offset as a sign and a magnitude. With −3.25 shown, R_D_OFFSET_P
        ' is "-1" and R_D_OFFSET is 3.25, the negated shown value.
        Check(Near(sd.R_D_GAIN, CDbl(pc.txtMicroCalGain.Text), 0.00001) AndAlso sd.R_D_OFFSET_P = "-1" AndAlso Near(sd.R_D_OFFSET, -CDbl(pc.txtMicroCalOffset.Text), 0.00001),
              "read back " & sd.R_D_GAIN & " " & sd.R_D_OFFSET_P & " " & sd.R_D_OFFSET)
    End Sub

    Public Sub TestSensorInfoRead()
        ' Serial 42 and 7 records reappear in the info text and in the saved file name.
        StartLogger("--serial", "42", "--records", "7")
        Dim main = StartMain()
        Dim pc = OpenProductCheck(main)
        pc.tabProductCheck.SelectedTab = pc.t3
        pc.btnSenserInfoR.PerformClick()
        WaitMessage("OK", 30)
        Dim info = pc.txtSenserInfo.Text
        For Each line In {"◆Ver：1.3", "◆ｼﾘｱﾙ：42", "◆地点1：A", "◆地点2：大気", "◆予約：予約なし停止中", "◆現在の測定回数：7", "◆トータルカウント：150000", "◆VREF：2.596", "◆ｵﾌｾｯﾄ電圧：0.400", "◆Dゲイン：1"}
            Check(info.Contains(line), "info holds " & line)
        Next
        ' Serial 42 becomes the four-digit name 0042.txt under the common application data folder.
        Dim saved = Path.Combine(Application.CommonAppDataPath, "SenserInfoData", "0042.txt")
        Check(File.Exists(saved) AndAlso File.ReadAllText(saved, Text.Encoding.GetEncoding("Shift-JIS")) = info, "saved as 0042.txt")

        ' While measuring the stop date is not read; the rest of the info stays and is saved.
        Check(main.FM_SD.fncMesStartW() = "OK", "measuring started")
        Messages.Clear()
        pc.btnSenserInfoR.PerformClick()
        WaitMessage("OK", 30)
        Check(pc.txtSenserInfo.Text.Contains("◆ｼﾘｱﾙ：42") AndAlso pc.txtSenserInfo.Text.Contains("◆測定停止日時：測定中") AndAlso pc.txtSenserInfo.Text.Contains("◆Dゲイン：1"), "info while measuring: " & pc.txtSenserInfo.Text)
        ' The same file is overwritten with the text read while measuring.
        Check(File.ReadAllText(saved, Text.Encoding.GetEncoding("Shift-JIS")) = pc.txtSenserInfo.Text, "saved again")
    End Sub

    ' Sleep, and TOTAL CT リセット only after Yes.
    Public Sub TestSleepAndTotalCountReset()
        StartLogger()
        Dim pc = OpenProductCheck(StartMain())
        pc.btnSleep.PerformClick()
        Check(pc.lblSoftSleepOkNg.Text = "OK" AndAlso Frames("17") = 1, "sleep sent")
        Answer = YesTo("nothing")
        pc.btnTotalReset.PerformClick()
        ' The one message is the question. After No, 0E is never sent and the label stays empty.
        Check(Messages.Count = 1 AndAlso Frames("0E") = 0 AndAlso pc.lblTotalReset.Text = "", "No resets nothing")
        Answer = YesTo("TOTAL CT リセットしますか")
        pc.btnTotalReset.PerformClick()
        Check(Frames("0E") = 1 AndAlso pc.lblTotalReset.Text = "OK", "Yes resets: " & pc.lblTotalReset.Text)
    End Sub

    Public Sub TestDsOnResentUntilOff()
        StartLogger()
        Dim pc = OpenProductCheck(StartMain())
        ' The period is 30 s; a shorter one keeps the test short.
        pc.timDsOn.Interval = 1500
        ' Checking DS ON sends 0F at once and locks the tabs and the sleep button until OFF.
        pc.rdbDsOn.Checked = True
        Check(Frames("0F") = 1 AndAlso pc.lblDsOnOkNg.Text = "OK" AndAlso Not pc.tabProductCheck.Enabled AndAlso Not pc.btnSleep.Enabled, "DS ON sent, screen locked")
        ' At least two resends by the timer within 30 s.
        WaitFor(Function() Frames("0F") >= 3, 30, "DS ON resent")
        pc.rdbDsOff.Checked = True
        ' Counted after OFF. Pump(4000) spans more than two 1.5 s periods, so a timer still
        ' running would add a frame.
        Dim sent = Frames("0F")
        Check(pc.tabProductCheck.Enabled AndAlso pc.btnSleep.Enabled, "OFF unlocks")
        Pump(4000)
        Check(Frames("0F") = sent, "no DS ON after OFF")
    End Sub

    Public Sub TestReconnect()
        Dim ctl = ControlFile("")
        StartLogger("--control", ctl)
        ' Connect rather than StartMain, so reconnecting starts from an open connection.
        Dim pc = OpenProductCheck(Connect())
        pc.btnReconnect.PerformClick()
        Check(pc.txtReconnect.Text = "OK" AndAlso Frames("A9") >= 1, "reconnect OK")
        SetControl(ctl, "mute=1")
        pc.btnReconnect.PerformClick()
        ' On failure the program tells the operator to unplug and replug the cradle (「抜き差し」).
        Check(pc.txtReconnect.Text = "NG" AndAlso Messages.Any(Function(m) m.Contains("「抜き差し」")), "reconnect NG: " & String.Join(" | ", Messages))
    End Sub
End Module
