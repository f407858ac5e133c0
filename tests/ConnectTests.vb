' Issue 3: 接続 (two firmware kinds), the connect errors the code checks for, 切断, and the 5-minute battery saver; issue 11: 自動 port search.
Public Module ConnectTests
    Public Sub TestConnectNewFirmwareReserved()
        StartLogger("--firmware", "13", "--state", "reserved", "--serial", "4321", "--pressure", "103.5", "--temperature", "18")
        Dim main = Connect()
        WaitFor(Function() main.lblSenserState.Text <> "-" AndAlso main.lblState.Text.StartsWith("データ受信中"), 60, "polling")
        Check(main.lblSenserState.Text.StartsWith("予約中  "), "state " & main.lblSenserState.Text)
        ' The state label reads "予約中" plus two spaces, five characters in all, so the reserved
        ' date starts at index 5.
        Dim at = CDate(main.lblSenserState.Text.Substring(5))
        ' A reserved start counts only if it lies between 8 and 11 minutes after the test's own
        ' clock.
        Check((at - Now).TotalMinutes > 8 AndAlso (at - Now).TotalMinutes < 11, "reserved date " & main.lblSenserState.Text)
        ' Pressure must be within 0.1 of the value the logger was started with, and temperature
        ' within 0.6.
        Check(Math.Abs(CDbl(main.lblNowPress.Text) - 103.5) < 0.1 AndAlso Math.Abs(CDbl(main.lblNowTemp.Text) - 18) < 0.6, "pressure and temperature")
        Check(Math.Abs((CDate(main.lblTime.Text) - Now).TotalMinutes) < 2, "clock " & main.lblTime.Text)
        Check(main.lblSerial.Text = "4321" AndAlso main.lblVer.Text = "13" AndAlso main.lblTiten1.Text = "A" AndAlso main.lblTiten2.Text = "大気", "serial, version, sites")
        ' With no records stored, memory reads 0 of 32000; the battery must show exactly "90.0%".
        Check(main.lblMemory.Text = "0%(0/32000データ)" AndAlso main.lblBattery.Text = "90.0%" AndAlso main.lblInterval.Text = "10分", "memory, battery, interval")
        Check(main.lblType.Text.EndsWith("-00M（大気圧用）") AndAlso main.lblWaterLevel.Text = "-", "model " & main.lblType.Text)
        Check(main.lblEndType.Text = "データ数　最大時（32000データ）" AndAlso main.lblStart.Text = "-", "stop condition " & main.lblEndType.Text)
        ' While the logger is reserved, the measure menu must offer "測定停止" and saving data must
        ' stay disabled.
        Check(main.mnuMesureStart.Text = "測定停止" AndAlso Not main.mnuDataSave.Enabled, "measure menu")
    End Sub

    Public Sub TestConnectOldFirmwareMeasuring()
        ' The older firmware "10" is paired with a measuring logger holding 8000 records at a
        ' 3600-second interval.
        StartLogger("--firmware", "10", "--state", "measuring", "--records", "8000", "--interval", "3600", "--pressure", "99.2")
        Dim main = Connect()
        WaitFor(Function() main.lblSenserState.Text <> "-" AndAlso main.lblState.Text.StartsWith("データ受信中"), 60, "polling")
        Check(main.lblSenserState.Text = "測定中" AndAlso main.lblVer.Text = "10" AndAlso main.lblTiten1.Text = "A", "state, version, site 1")
        Check(Math.Abs(CDbl(main.lblNowPress.Text) - 99.2) < 0.1, "pressure " & main.lblNowPress.Text)
        ' 8000 of 32000 records is 25%, and 3600 seconds must be shown as "1時間".
        Check(main.lblMemory.Text = "25%(8000/32000データ)" AndAlso main.lblInterval.Text = "1時間", "memory, interval")
        ' The start time must lie within 2 minutes of 7999.5 hours before now, and no stop time
        ' may be shown.
        Check(Math.Abs((CDate(main.lblStart.Text) - Now.AddHours(-7999.5)).TotalMinutes) < 2 AndAlso main.lblStop.Text = "-", "start " & main.lblStart.Text)
    End Sub

    Public Sub TestNoCradleAndSilentLogger()
        ' The settings name a port with no logger behind it, so connecting must end at the
        ' no-cradle state.
        WriteSettings("/dev/ttyUSB97")
        Dim main = StartMain()
        main.mnuConnect.PerformClick()
        WaitFor(Function() main.lblState.Text = "クレイドルが未接続です", 30, "no cradle")
        ' Exactly one message is allowed here, so a second dialog for the same failure would fail
        ' the check.
        Check(Messages.Count = 1 AndAlso Messages(0).Contains("センサと接続出来ません"), "message: " & String.Join(" | ", Messages))
        CloseApp()
        ' The messages are cleared so that the second half counts only its own dialogs.
        Messages.Clear()
        ' "--mute" starts a logger that is present but silent, unlike the missing port above.
        StartLogger("--mute")
        main = StartMain()
        main.mnuConnect.PerformClick()
        WaitMessage("センサの　「抜き差し」　をして、再度接続ボタンを押して下さい", 60)
        Check(main.lblState.Text = "未接続" AndAlso main.mnuConnect.Text = "接続" AndAlso main.Enabled, "not connected")
    End Sub

    ' Issue 11: 自動 port search, chosen in 設定 while not connected: a device name that no port carries, the first
    ' start's name in setting.ini, then a name that stands inside the port's name ("USB Serial Port (/dev/ttyUSB0)").
    Public Sub TestAutoPortSearch()
        StartLogger()
        File.Delete(IniPath)
        Dim main = StartMain()
        Dim setDevice = Sub(name As String)
                            main.mnuComSetting.PerformClick()
                            WaitFor(Function() main.FM_SC.Visible, 60, "the settings screen")
                            ' Each visit to the settings screen must still find "自動" chosen before
                            ' the device name is changed.
                            Check(main.FM_SC.rdbComSelAuto.Checked, "自動")
                            main.FM_SC.txtDeviceName.Text = name
                            main.FM_SC.btnOk.PerformClick()
                        End Sub
        setDevice("Bluetooth Port")
        main.mnuConnect.PerformClick()
        WaitFor(Function() main.lblState.Text = "クレイドルが未接続です", 30, "no such device")
        Check(main.lblState.ForeColor = Drawing.Color.Red AndAlso Messages.Count = 1 AndAlso Messages(0).Contains("センサと接続出来ません"), "message: " & String.Join(" | ", Messages))
        setDevice("USB Serial Port")
        ' After "USB Serial Port" is accepted, the ini must hold these three keys in this order,
        ' each ended by a line feed.
        Check(File.ReadAllText(IniPath).Contains("HowPortSearch=0" & vbLf & "DeviceName=USB Serial Port" & vbLf & "ComPort=COM1"), "setting.ini")
        ' "Serial Port" matches only as a part of the port's longer name, so connecting proves
        ' substring matching.
        setDevice("Serial Port")
        Connect()
        WaitFor(Function() main.lblState.Text.StartsWith("データ受信中") AndAlso IsNumeric(main.lblNowPress.Text), 30, "live readings")
    End Sub

    Public Sub TestLowBatteryAndOldClockWarnings()
        StartLogger("--low-battery", "--old-clock")
        Dim main = Connect()
        WaitFor(Function() main.lblCaution1.Visible, 30, "the caution shown")
        Check(main.lblCaution2.Visible AndAlso main.lblCaution3.Visible, "three caution labels")
        ' The caution is taken to blink once it hides again within the wait.
        WaitFor(Function() Not main.lblCaution1.Visible, 30, "the caution to blink")
        Check(Not main.lblCaution2.Visible AndAlso Not main.lblCaution3.Visible, "the three blink together")
        Check(main.lblBattery.Text = "4.0%", "battery " & main.lblBattery.Text)
        ' The extra pumping lets any repeated warning arrive, so a count of one shows the clock
        ' warning appears only once.
        Pump(3000)
        Check(Messages.Count = 1 AndAlso Messages(0).StartsWith("前回センサの時計設定日：") AndAlso Messages(0).Contains("ずれている可能性"), "clock warning once: " & String.Join(" | ", Messages))
    End Sub

    Public Sub TestDisconnectNoThenYes()
        StartLogger()
        Dim main = Connect()
        ' Answering yes only to "nothing" makes the disconnect question get a no.
        Answer = YesTo("nothing")
        main.mnuConnect.PerformClick()
        WaitMessage("切断しますか", 30)
        WaitFor(Function() main.lblSerial.Text = "1234" AndAlso main.lblState.Text.StartsWith("データ受信中"), 30, "polling again")
        ' No "rx AA" in the logger log means the refused disconnect never reached the device.
        Check(main.mnuConnect.Text = "切断" AndAlso Not LoggerLog().Contains("rx AA"), "still connected")
        Answer = YesTo("切断しますか")
        main.mnuConnect.PerformClick()
        WaitFor(Function() main.mnuConnect.Text = "接続", 30, "disconnected")
        ' The pause lets any poll that was in flight land, so blank labels prove the screen stays
        ' cleared.
        Pump(1500)
        Check(main.lblState.Text = "未接続" AndAlso main.lblSerial.Text = "-" AndAlso main.lblNowPress.Text = "-" AndAlso main.lblTime.Text = "-", "screen cleared")
        Check(LoggerLog().Contains("rx AA"), "disconnect sent")
    End Sub

    Public Sub TestFiveMinutesSendsSleep()
        StartLogger()
        Dim main = Connect()
        ' The flag is set directly, so the test need not wait five real minutes.
        main.TIM_5MIN_FLAG = True
        WaitMessage("接続時間5分を超えました", 30)
        Check(main.lblState.Text = "未接続" AndAlso main.mnuConnect.Text = "接続" AndAlso main.lblNowPress.Text = "-" AndAlso main.lblSerial.Text = "-", "screen cleared")
        Check(LoggerLog().Contains("rx 17"), "sleep sent")
        ' After the pause, the pressure label must still read "-", which shows that polling has
        ' not resumed.
        Pump(1500)
        Check(main.lblNowPress.Text = "-", "polling stopped")
    End Sub
End Module
