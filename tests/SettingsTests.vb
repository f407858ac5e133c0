' Issue 6: 設定 > センサの時計をPCの時計に合わせる, 設定 > 設定 (port settings: OK, CANCEL, close box), the factory password, and
' 設定 > 基準大気圧補正 (reference file in and out).
Public Module SettingsTests
    Public Sub TestAdjustClockToPc()
        StartLogger("--state", "stopped")
        Dim main = Connect()
        ' The logger's clock is put off first, through the program's own clock writer.
        main.timDataRead.Enabled = False
        ' The arguments are a two-digit year, then month, day, hour, minute and second. The label
        ' shows them to the minute as 2020/01/02  03:04.
        Check(main.FM_SD.fncNowTimeW("20", "01", "02", "03", "04", "05") = "OK", "clock put off")
        main.timDataRead.Enabled = True
        WaitFor(Function() main.lblTime.Text = "2020/01/02  03:04", 60, "the off clock on screen")
        Answer = YesTo("nothing")
        main.mnuAdjustRtc.PerformClick()
        WaitMessage("センサの時間をPCの時間に合わせますか", 60)
        ' The main window is enabled again with a time shown only once polling has restarted after
        ' the question.
        WaitFor(Function() main.Enabled AndAlso main.lblTime.Text <> "-", 60, "polling after No")
        Check(main.lblTime.Text = "2020/01/02  03:04", "No writes nothing: " & main.lblTime.Text)
        Answer = YesTo("センサの時間をPCの時間に合わせますか")
        main.mnuAdjustRtc.PerformClick()
        ' Any year other than 2020 shows the PC's time reached the logger.
        WaitFor(Function() main.lblTime.Text <> "-" AndAlso Not main.lblTime.Text.StartsWith("2020"), 60, "the PC's time on screen")
        Dim t = CDate(main.lblTime.Text)
        ' The label drops seconds and polling lags, hence the two-minute allowance.
        Check(Math.Abs((Now - t).TotalMinutes) < 2, "clock " & main.lblTime.Text)
        Check(main.mnuRtcTime.Text = "センサ内蔵時計の時間：" & main.lblTime.Text, "menu line " & main.mnuRtcTime.Text)
        ' The two messages are the No question and the Yes question; a third would be an error.
        Check(Messages.Count = 2, "no error: " & String.Join(" | ", Messages))

        ' Measuring by now, with the menu still offered: the refusal gives the main window and polling back.
        main.timDataRead.Enabled = False
        Check(main.FM_SD.fncMesStartW() = "OK", "measuring started")
        Messages.Clear()
        main.mnuAdjustRtc.PerformClick()
        WaitMessage("測定中、または予約中です。", 60)
        ' Polling was off before the click, so 測定中 appearing again shows that the refusal
        ' restarted it.
        WaitFor(Function() main.Enabled AndAlso main.lblSenserState.Text.Contains("測定中"), 60, "polling after the refusal")
    End Sub

    Public Sub TestPortSettingsOkWhileConnected()
        StartLogger()
        Dim main = Connect()
        main.mnuComSetting.PerformClick()
        Dim sc = main.FM_SC
        WaitFor(Function() sc.Visible, 60, "the settings screen")
        Check(sc.rdbComSelManu.Checked AndAlso sc.txtDeviceName.Text = "USB Serial Port" AndAlso sc.cmbComNo.Text = CradlePort, "screen shows setting.ini")
        sc.txtDeviceName.Text = "Cradle B"
        ' OK while connected saves the settings, shows a message and closes the port.
        sc.btnOk.PerformClick()
        WaitMessage("通信設定を変更しました", 30)
        Check(Not sc.Visible, "screen closed")
        Check(File.ReadAllText(IniPath).Contains("DeviceName=Cradle B") AndAlso main.FM_SD.DEVICE_NAME = "Cradle B", "device name saved")
        WaitFor(Function() main.mnuConnect.Text = "接続" AndAlso main.lblState.Text = "未接続", 30, "disconnected")
        ' After the disconnect, the timer stays off and the start menu is disabled.
        Check(Not main.timDataRead.Enabled AndAlso Not main.mnuMesureStart.Enabled, "no polling on the closed port")
        ' Connecting again works with the saved settings.
        Connect()
    End Sub

    Public Sub TestPortSettingsWhileNotConnected()
        WriteSettings()
        Dim main = StartMain()
        Dim before = File.ReadAllText(IniPath)
        Dim sc = main.FM_SC
        ' CANCEL and the close box put the controls back from FM_SD and write nothing.
        For Each leave As Action In {CType(Sub() sc.btnCancel.PerformClick(), Action), Sub() sc.Close()}
            main.mnuComSetting.PerformClick()
            WaitFor(Function() sc.Visible, 30, "the settings screen")
            sc.rdbComSelAuto.Checked = True
            sc.txtDeviceName.Text = "Other"
            sc.cmbComNo.Text = "COM9"
            leave()
            Pump(200)
            ' The form is hidden, not disposed, so the same sc is opened again in the next round.
            Check(Not sc.Visible AndAlso Not sc.IsDisposed, "screen hidden")
            ' The controls show FM_SD's values again, not the typed ones.
            Check(sc.rdbComSelManu.Checked AndAlso sc.txtDeviceName.Text = "USB Serial Port" AndAlso sc.cmbComNo.Text = CradlePort, "controls put back")
            Check(File.ReadAllText(IniPath) = before, "setting.ini unchanged")
            Check(Not main.timDataRead.Enabled AndAlso Not main.mnuMesureStart.Enabled, "no polling without a connection")
        Next
        ' OK writes the three keys and FM_SD, with nothing to disconnect.
        main.mnuComSetting.PerformClick()
        WaitFor(Function() sc.Visible, 30, "the settings screen")
        sc.rdbComSelAuto.Checked = True
        sc.txtDeviceName.Text = "Other"
        sc.cmbComNo.Text = "COM9"
        sc.btnOk.PerformClick()
        Pump(200)
        Dim ini = File.ReadAllText(IniPath)
        ' The automatic choice is saved as HowPortSearch=0 and leaves FM_SD.HOW_CONNECT False.
        Check(ini.Contains("HowPortSearch=0") AndAlso ini.Contains("DeviceName=Other") AndAlso ini.Contains("ComPort=COM9"), "setting.ini: " & ini)
        Check(Not main.FM_SD.HOW_CONNECT AndAlso main.FM_SD.DEVICE_NAME = "Other" AndAlso main.FM_SD.COM_PORT = "COM9", "FM_SD port fields")
        Check(Not sc.Visible AndAlso main.lblState.Text = "未接続" AndAlso Messages.Count = 0, "closed without a message: " & String.Join(" | ", Messages))
    End Sub

    Public Sub TestFactoryPassword()
        WriteSettings()
        Dim main = StartMain()
        Dim sc = main.FM_SC
        main.mnuComSetting.PerformClick()
        WaitFor(Function() sc.Visible, 30, "the settings screen")
        ' Empty input first, then two entries. The checks after the loop need one of the two to be
        ' refused and the other to open the factory screens.
        For Each pw In {"", "1234", "0722"}
            Dim typed = False
            ' Answers only a plain Form with a text box, the password prompt, and only once per
            ' round. Setting DialogResult closes it with OK.
            FormHandler = Sub(f)
                              Dim box = f.Controls.OfType(Of TextBox)().FirstOrDefault()
                              If f.GetType() Is GetType(Form) AndAlso box IsNot Nothing AndAlso Not typed Then
                                  typed = True
                                  box.Text = pw
                                  f.DialogResult = DialogResult.OK
                              End If
                          End Sub
            sc.mnuSettingFactory.PerformClick()
            Check(typed, "asked for the password")
            Pump(200)
            ' An empty entry must show no message and leave the detail screen hidden.
            If pw = "" Then Check(Messages.Count = 0 AndAlso Not main.FM_SD.Visible, "empty password does nothing")
        Next
        ' Messages gathers across all three rounds, so its one entry comes from the refused
        ' password.
        Check(Messages.Count = 1 AndAlso Messages(0) = "パスワードが間違っています。", "wrong password: " & String.Join(" | ", Messages))
        Check(main.FM_SD.Visible AndAlso main.FM_PC.Visible, "the two factory screens open")
        Check(main.FM_SD.Text = "詳細設定画面" AndAlso main.FM_PC.Text = "出荷時　製造用", "titles")
    End Sub

    ' 設定 > 基準大気圧補正 > ◆基準大気圧データ読込: a reference file is taken into the menu and the stored copy; one with
    ' fewer than 13 rows is refused and leaves both as they were. ◆基準大気圧データ保存 copies the stored file out.
    Public Sub TestReferenceFromFile()
        WriteSettings()
        Dim main = StartMain()
        Dim stored = Path.Combine(Application.CommonAppDataPath, "基準大気圧.csv")
        ' Thirteen rows. Taking 5 keeps only the first five, which must be refused.
        Dim rows = {"型番,RALVONIA-00M（大気圧用）", "製番,555", "地点1,A", "地点2,大気", "大気圧補正,標準大気圧", "測定インターバル,10min", "圧力下限,69kPa(abs)",
                    "圧力上限,103kPa(abs)", "水圧スケール,00mH2O", "測定開始日時,26/12/15 04:00:00", "測定停止日時,26/12/15 05:00:00", "測定データ数,7", "停止の種類,通常停止"}
        ' Answers the next open or save dialog with this file.
        Dim chooseFile = Sub(name As String)
                             ' Tag marks the dialog as answered, so a repeat call of the handler
                             ' on the same form does nothing.
                             FormHandler = Sub(f As Form)
                                               If f.GetType().Name <> "DialogForm" OrElse f.Tag IsNot Nothing Then Return
                                               f.Tag = "answered"
                                               Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                                               ' Reads private fields by name: the form's owning
                                               ' dialog, then that dialog's file-name box and
                                               ' open/save button. It types the name and clicks the
                                               ' button.
                                               Dim dlg = f.GetType().GetField("owner", flags).GetValue(f)
                                               CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(dlg), ComboBox).Text = name
                                               CType(GetType(FileDialog).GetField("openSaveButton", flags).GetValue(dlg), Button).PerformClick()
                                           End Sub
                         End Sub
        Try
            For Each take In {13, 5}
                Dim source = Path.Combine(Path.GetTempPath(), "reference-" & take & ".csv")
                ' Code page 932 is Shift-JIS, the encoding the reads below use.
                File.WriteAllLines(source, rows.Take(take), Text.Encoding.GetEncoding(932))
                chooseFile(source)
                main.mnuCopyDeltaAirFromFile.PerformClick()
                WaitFor(Function() Messages.Count > 0, 30, "the result")
                ' Both rounds compare against the 13-row file. The first round stores it, and the
                ' refused 5-row file must leave it in place.
                Check(File.ReadAllText(stored, Text.Encoding.GetEncoding(932)) = File.ReadAllText(Path.Combine(Path.GetTempPath(), "reference-13.csv"), Text.Encoding.GetEncoding(932)), "stored copy")
                ' The menu keeps the 13-row file's values after the refusal too.
                Check(main.mnuDeltaAirSerial.Text = "製番:555" AndAlso main.mnuDeltaAirStopKind.Text = "停止の種類:通常停止", "menu " & main.mnuDeltaAirSerial.Text)
                ' Single() also fails when there are no messages or several.
                Check(Messages.Single().EndsWith(If(take = 13, "を基準大気圧に設定しました", "は基準大気圧データとして読み込めません")), "message " & Messages.Single())
                Messages.Clear()
            Next

            ' ◆基準大気圧データ保存: the stored reference to a new file, then to a folder where no file can be made.
            Dim copy = Path.Combine(Path.GetTempPath(), "reference-copy.csv")
            ' Deleted first, so the byte comparison below can only pass on this run's write.
            File.Delete(copy)
            ' The second target is one where no file can be created, so only the failure message
            ' may appear.
            For Each target In {copy, "/proc/reference-copy.csv"}
                chooseFile(target)
                main.mnuCopyDeltaAirToFile.PerformClick()
                WaitFor(Function() Messages.Count > 0, 30, "the result")
                Check(Messages.Single().Contains(If(target = copy, "基準大気圧データをcsvファイルに書き出しました。", "に書き出せませんでした。")), "message " & Messages.Single())
                Messages.Clear()
            Next
            ' Only the first target was written, so its bytes must equal the stored file's.
            Check(File.ReadAllBytes(copy).SequenceEqual(File.ReadAllBytes(stored)), "copy")
        Finally
            ' A stored reference changes what the start shows and how data is saved in later tests.
            File.Delete(stored)
        End Try
    End Sub
End Module
