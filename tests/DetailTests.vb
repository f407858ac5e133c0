' Jobs of the factory screen 詳細設定画面 (issue 7): 設定読込 and the cradle check, the SENDs with read-back, STOP_ERR, live sampling and the list save.
Public Module DetailTests

    ' 設定 → 設定 → 設定（工場用） with the password, as the operator opens both factory screens.
    Friend Function OpenFactory(main As frmMain) As frmSettingDetail
        main.mnuComSetting.PerformClick()
        WaitFor(Function() main.FM_SC.Visible, 60, "the settings screen")
        FormHandler = Sub(f)
                          ' The password box is a plain Form with a TextBox and OK / Cancel.
                          If f.Tag IsNot Nothing OrElse f.GetType() IsNot GetType(Form) Then Return
                          f.Tag = "typed"
                          f.Controls.OfType(Of TextBox)().First().Text = "0722"
                          f.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
                      End Sub
        main.FM_SC.mnuSettingFactory.PerformClick()
        WaitFor(Function() main.FM_SD.Visible AndAlso main.FM_PC.Visible, 60, "the factory screens")
        FormHandler = Nothing
        Return main.FM_SD
    End Function

    ' A control file for the stand-in (pressure=, mute=), one per cradle port.
    Friend Function ControlFile(text As String) As String
        Dim p = Path.Combine(Path.GetTempPath(), "control-" & Path.GetFileName(CradlePort) & ".txt")
        File.WriteAllText(p, text & vbLf)
        Return p
    End Function

    ' Sets the control file and waits until the stand-in has read it (it looks at least once a second).
    Friend Sub SetControl(ctl As String, text As String)
        File.WriteAllText(ctl, text & vbLf)
        Threading.Thread.Sleep(1500)
    End Sub

    ' How many frames with this command byte the stand-in has received since it started.
    Friend Function Frames(cmd As String) As Integer
        Return LoggerLog().Split(CChar(vbLf)).Count(Function(l) l.Contains(" rx " & cmd & " "))
    End Function

    Friend Function Near(text As String, value As Double, tolerance As Double) As Boolean
        Return Math.Abs(CDbl(text) - value) <= tolerance
    End Function

    Public Sub TestSettingsReadAndCradleCheck()
        Dim ctl = ControlFile("")
        StartLogger("--serial", "4321", "--records", "25", "--control", ctl)
        Dim sd = OpenFactory(StartMain())
        sd.btnSenserSettingRead.PerformClick()
        Check(sd.Text = "詳細設定画面", "title")
        Check(sd.lblVerR.Text = "Ver 1.3" AndAlso sd.lblSerR.Text = "4321" AndAlso sd.lblTiten_20R.Text = "A" AndAlso sd.lblTiten2R.Text = "大気", "version, serial, sites")
        Check(sd.lblNowTimeR.Text.StartsWith(Now.ToString("yy/MM/dd")) AndAlso sd.lblStatesR.Text.StartsWith("予約なし停止中") AndAlso sd.lblMesureStop.Text <> "", "clock and state")
        Check(sd.lblMesCtR.Text = "25" AndAlso sd.lblNowMemoryR.Text = "000000" AndAlso sd.lblTotalCtR.Text = "150000" AndAlso sd.lblIntervalR.Text = "10min", "counts and interval")
        Check(sd.lblBatR.Text = "NORMAL" AndAlso sd.lblBatLevel.Text = "3.600" AndAlso sd.lblWaterLevelR.Text = "00", "battery and water level")
        Check(sd.lblScaleLR.Text = "69" AndAlso sd.lblScaleHR.Text = "103" AndAlso sd.lblVrefR.Text = "2.596" AndAlso sd.lblZeroR.Text = "0.4000" AndAlso sd.lblSpanR.Text = "2.4000", "calibration")
        Check(sd.lblDgain.Text = "1" AndAlso sd.lblDoffset.Text = "0", "D gain and offset")

        sd.btnCSConnect.PerformClick()
        Check(sd.lblCSConnect.Text = "OK", "cradle-sensor check OK")
        SetControl(ctl, "mute=1")
        sd.btnCSConnect.PerformClick()
        Check(sd.lblCSConnect.Text = "NG", "cradle-sensor check NG without an answering logger, shows " & sd.lblCSConnect.Text)
    End Sub

    ' Identity and site writes on firmware 1.1 (site 1 is a letter there); the read screen and, after the
    ' screens close, the main window show the new values.
    Public Sub TestIdentitySendsShowOnReadAndMainScreens()
        StartLogger("--firmware", "11")
        Dim main = Connect()
        Dim sd = OpenFactory(main)
        sd.cmbTiten1W.Text = "K" : sd.btnTiten1W.PerformClick()
        sd.txtSerW.Text = "4321" : sd.btnSerW.PerformClick()
        sd.cmbTiten2W.SelectedIndex = 0 : sd.btnTiten2W.PerformClick()
        sd.cmbIntervalW.SelectedIndex = 7 : sd.btnIntervalW.PerformClick()
        sd.cmbWaterLevelW.Text = "20" : sd.btnWaterLevelW.PerformClick()
        sd.cmbVer1W.Text = "1" : sd.cmbVer2W.Text = "0" : sd.btnVerW.PerformClick()
        For Each l In {sd.lblTiten1OkNg, sd.lblSerOkNg, sd.lblTiten2OkNg, sd.lblIntervalOkNg, sd.lblWaterLevelOkNg, sd.lblVerOkNg}
            Check(l.Text = "OK", l.Name & " shows " & l.Text)
        Next
        sd.btnSenserSettingRead.PerformClick()
        Check(sd.lblVerR.Text = "Ver 1.0" AndAlso sd.lblSerR.Text = "4321" AndAlso sd.lblTitenR.Text = "K" AndAlso sd.lblTiten2R.Text = "水中", "read screen identity")
        Check(sd.lblIntervalR.Text = "1hour" AndAlso sd.lblWaterLevelR.Text = "20", "read screen interval and water level")

        sd.Close()
        main.FM_SC.btnCancel.PerformClick()
        WaitFor(Function() main.lblSerial.Text = "4321" AndAlso main.lblWaterLevel.Text = "20 mH2O", 60, "the main window polling again")
        Check(main.lblVer.Text = "10" AndAlso main.lblTiten1.Text = "K" AndAlso main.lblTiten2.Text = "水中" AndAlso main.lblInterval.Text = "1時間",
              "main window shows " & main.lblVer.Text & " " & main.lblTiten1.Text & " " & main.lblTiten2.Text & " " & main.lblInterval.Text)
    End Sub

    ' ZERO / SPAN from the present input and as typed (two- and three-digit counts), scales, VREF, D gain and
    ' a negative D offset.
    Public Sub TestCalibrationSends()
        Dim ctl = ControlFile("pressure=72.4")
        StartLogger("--control", ctl)
        Dim sd = OpenFactory(StartMain())
        ' With L 69 / H 103 over 0.4 / 2.4 V, 72.4 kPa reads 0.6 V; after that zero, 99.6 kPa reads 2.22 V.
        sd.btnZeroW.PerformClick()
        Check(sd.lblZeroOkNg.Text = "OK" AndAlso Near(sd.lblZeroW.Text, 0.6, 0.01), "zero from the input: " & sd.lblZeroOkNg.Text & " " & sd.lblZeroW.Text)
        SetControl(ctl, "pressure=99.6")
        sd.btnSpanW.PerformClick()
        Check(sd.lblSpanOkNg.Text = "OK" AndAlso Near(sd.lblSpanW.Text, 2.22, 0.01), "span from the input: " & sd.lblSpanOkNg.Text & " " & sd.lblSpanW.Text)

        sd.txtVrefW.Text = "2.5" : sd.btnVrefW.PerformClick()
        sd.txtScaleLW.Text = "70" : sd.btnScaleLW.PerformClick()
        sd.txtScaleHW.Text = "300" : sd.btnScaleHW.PerformClick()
        ' 0.005 V is count 83 hex, 0.1 V is count A3D hex at VREF 2.5.
        sd.txtZeroNW.Text = "0.005" : sd.btnZeroNW.PerformClick()
        sd.txtSpanNW.Text = "0.1" : sd.btnSpanNW.PerformClick()
        sd.txtDgainW.Text = "1.2345" : sd.btnDgainW.PerformClick()
        sd.txtDoffsetW.Text = "-2.5" : sd.btnDoffsetW.PerformClick()
        For Each l In {sd.lblVrefOkNg, sd.lblScaleLOkNg, sd.lblScaleHOkNg, sd.lblZeroNOkNg, sd.lblSpanNOkNg, sd.lblDgainOkNg, sd.lblDoffsetOkNg}
            Check(l.Text = "OK", l.Name & " shows " & l.Text)
        Next
        sd.txtScaleLW.Text = "x" : sd.btnScaleLW.PerformClick()
        sd.txtSerW.Text = "" : sd.btnSerW.PerformClick()
        Check(sd.lblScaleLOkNg.Text = "INPUT_ERR" AndAlso sd.lblSerOkNg.Text = "INPUT_ERR" AndAlso sd.btnScaleLW.Enabled AndAlso sd.btnSerW.Enabled, "no numbers: " & sd.lblScaleLOkNg.Text & " " & sd.lblSerOkNg.Text)
        Check(Near(sd.txtZeroNW.Text, 0.005, 0.0001) AndAlso Near(sd.txtSpanNW.Text, 0.1, 0.0001), "typed zero / span read back: " & sd.txtZeroNW.Text & " " & sd.txtSpanNW.Text)

        sd.btnSenserSettingRead.PerformClick()
        Check(sd.lblVrefR.Text = "2.5" AndAlso sd.lblScaleLR.Text = "70" AndAlso sd.lblScaleHR.Text = "300", "read screen VREF and scales")
        Check(sd.lblZeroR.Text = "0.0050" AndAlso sd.lblSpanR.Text = "0.1000", "read screen zero / span: " & sd.lblZeroR.Text & " " & sd.lblSpanR.Text)
        Check(sd.lblDgain.Text = "1.2345" AndAlso sd.lblDoffset.Text = "-2.5", "read screen D gain / offset: " & sd.lblDgain.Text & " " & sd.lblDoffset.Text)
    End Sub

    ' Site 1 as text (firmware above 1.1) and its length, the forced count, the total count reset and the clock.
    Public Sub TestTextCountAndClockSends()
        StartLogger("--records", "10", "--old-clock")
        Dim sd = OpenFactory(StartMain())
        sd.txtTiten1_20W.Text = "TOKYO-BAY 7" : sd.btnTiten1W.PerformClick()
        sd.txtTiten1_20_CtW.Text = "5" : sd.btnTiten1_20_CtW.PerformClick()
        sd.cmbKyouseiCtW.Text = "M0" : sd.txtKyouseiCtW.Text = "300" : sd.btnKyouseiCtW.PerformClick()
        sd.btnCtRstW.PerformClick()
        WaitFor(Function() sd.txtNowYearW.Text = Now.ToString("yy"), 10, "the PC clock in the clock fields")
        sd.btnNowTimeW.PerformClick()
        For Each l In {sd.lblTiten1OkNg, sd.lblTiten1_20_CtOkNg, sd.lblKyouseiCtOkNg, sd.lblCtRstOkNg, sd.lblNowTimeOkNg}
            Check(l.Text = "OK", l.Name & " shows " & l.Text)
        Next
        ' Refused text: 21 characters for site 1, a count that is no number.
        sd.txtTiten1_20W.Text = "ABCDEFGHIJKLMNOPQRSTU" : sd.btnTiten1W.PerformClick()
        sd.txtKyouseiCtW.Text = "x" : sd.btnKyouseiCtW.PerformClick()
        Check(sd.lblTiten1OkNg.Text = "STR_OVER" AndAlso sd.lblKyouseiCtOkNg.Text = "INPUT_ERR" AndAlso sd.btnKyouseiCtW.Enabled, "refusals: " & sd.lblTiten1OkNg.Text & " " & sd.lblKyouseiCtOkNg.Text)
        sd.btnSenserSettingRead.PerformClick()
        Check(sd.lblTiten_20R.Text = "TOKYO", "site 1 cut to its new length: " & sd.lblTiten_20R.Text)
        Check(sd.lblMesCtR.Text = "300" AndAlso sd.lblTotalCtR.Text = "0", "counts: " & sd.lblMesCtR.Text & " " & sd.lblTotalCtR.Text)
        Check(sd.lblRtcSetDate.Text = Now.ToString("yy/MM/dd") AndAlso sd.lblNowTimeR.Text.StartsWith(Now.ToString("yy/MM/dd")), "clock set today")
    End Sub

    ' The acknowledged actions: soft reset, sleep, and DS ON resent every period until OFF.
    Public Sub TestActionSends()
        StartLogger()
        Dim sd = OpenFactory(StartMain())
        sd.btnSoftReset.PerformClick()
        sd.btnSleep.PerformClick()
        Check(sd.lblSoftResetOkNg.Text = "OK" AndAlso Frames("18") = 1, "soft reset sent")
        Check(sd.lblSoftSleepOkNg.Text = "OK" AndAlso Frames("17") = 1, "sleep sent")
        ' The period is 30 s; a shorter one keeps the test short.
        sd.timDsOn.Interval = 1500
        sd.rdbDsOn.Checked = True
        Check(sd.lblDsOnOkNg.Text = "OK", "DS ON accepted")
        WaitFor(Function() Frames("0F") >= 2, 30, "DS ON resent")
        sd.rdbDsOff.Checked = True
        Dim sent = Frames("0F")
        Pump(4000)
        Check(Frames("0F") = sent, "no DS ON after OFF")
        ' Closing the screen ends DS ON as well.
        sd.rdbDsOn.Checked = True
        sd.Close()
        sent = Frames("0F")
        Pump(4000)
        Check(Frames("0F") = sent AndAlso Not sd.timDsOn.Enabled, "no DS ON after closing")
    End Sub

    Public Sub TestSendsRefusedWhileMeasuring()
        StartLogger("--state", "measuring", "--records", "3")
        Dim sd = OpenFactory(StartMain())
        sd.txtSerW.Text = "999" : sd.btnSerW.PerformClick()
        sd.txtDgainW.Text = "2" : sd.btnDgainW.PerformClick()
        Check(sd.lblSerOkNg.Text = "STOP_ERR" AndAlso sd.lblDgainOkNg.Text = "STOP_ERR", "STOP_ERR: " & sd.lblSerOkNg.Text & " " & sd.lblDgainOkNg.Text)
        Check(Frames("01") = 0 AndAlso Frames("A2") = 0, "nothing written")
    End Sub

    Public Sub TestLiveSamplingAndListSave()
        StartLogger()
        Dim sd = OpenFactory(StartMain())
        sd.btnNowSampleStart.PerformClick()
        Check(Not sd.pnlWrite.Enabled AndAlso sd.btnNowSampleStop.Enabled, "writes locked while sampling")
        WaitFor(Function() sd.lstLog.Items.Count >= 3, 60, "two sampling periods")
        Check(Near(sd.lblNowPressKpa.Text, 101.3, 0.1) AndAlso Near(sd.lblNowTemp.Text, 22.5, 0.6) AndAlso Near(sd.lblNowPressV.Text, 2.3, 0.01),
              "live labels " & sd.lblNowPressKpa.Text & " " & sd.lblNowTemp.Text & " " & sd.lblNowPressV.Text)
        Check(CStr(sd.lstLog.Items(1)).Split(","c).Length = 4, "log row: " & CStr(sd.lstLog.Items(1)))
        sd.btnNowSampleStop.PerformClick()
        Dim rows = sd.lstLog.Items.Count
        Pump(6000)
        Check(sd.lstLog.Items.Count = rows AndAlso sd.pnlWrite.Enabled, "sampling stopped")

        ' A new file, so that the dialog does not ask to overwrite from inside the answering tick.
        Dim target = Path.Combine(Application.CommonAppDataPath, "list.csv")
        File.Delete(target)
        FormHandler = Sub(f)
                          ' The save dialog: file name box and Save.
                          If f.Tag IsNot Nothing OrElse Not f.GetType().Name.Contains("DialogForm") Then Return
                          f.Tag = "saved"
                          f.Controls.OfType(Of ComboBox)().First(Function(c) c.Text = "").Text = target
                          f.Controls.OfType(Of Button)().First(Function(b) b.Text = "Save").PerformClick()
                      End Sub
        sd.btnListDataSave.PerformClick()
        WaitMessage("保存完了", 30)
        Check(File.ReadAllLines(target).SequenceEqual(sd.lstLog.Items.Cast(Of String)().Select(Function(s) s.Trim())), "the file holds the list")
    End Sub
End Module
