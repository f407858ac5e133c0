' Issue 4: 測定開始 through the start dialog (firmware above 11 and 10/11), its input checks, CANCEL/Esc, and 測定停止.
Imports System.Reflection

''' <summary>
''' Drives the main window's measure-start and measure-stop menu against a logger started with a
''' chosen firmware and state, and checks both the forms and what the logger ends up holding. Start
''' tests open the dialog through OpenStartDialog, which also waits for the dialog's first clock
''' read. Inputs that must be refused go through Refused, which clears Messages, clicks OK and
''' expects one message with the dialog still open. LoggerCommands reads command codes from the
''' logger's log, so a test can tell whether a write was sent after a given point. A successful
''' start leaves the program disconnected, so tests call Connect again before reading the logger's
''' values back.
''' </summary>
Public Module MeasureTests
    ''' <summary>
    ''' Command codes that TestStartInputChecksWriteNothing treats as writes. Codes not in this list
    ''' are ignored, so reads the dialog makes while open do not fail that test.
    ''' </summary>
    Private ReadOnly WriteCommands As String() = {"05", "08", "A7", "14", "A6", "A5", "15", "0C", "AB", "AC", "AD", "AE"}

    ' Clicks 測定開始 and waits until the dialog is up and its clock has read the logger once.
    Private Function OpenStartDialog(main As frmMain) As frmMesureStart
        main.mnuMesureStart.PerformClick()
        ' The clock label starts as "-", so any other text shows the dialog has read the logger at
        ' least once.
        WaitFor(Function() main.FM_MS.Visible AndAlso main.FM_MS.lblNowTime.Text <> "-", 60, "the start dialog")
        Return main.FM_MS
    End Function

    ' Clicks OK with an input the dialog must refuse: its message shows, the dialog stays open and usable.
    Private Sub Refused(ms As frmMesureStart, message As String)
        Messages.Clear()
        ms.btnOk.PerformClick()
        WaitMessage(message, 30)
        ' Both the dialog and its OK button must be enabled again before the next value is typed
        ' in.
        WaitFor(Function() ms.Enabled AndAlso ms.btnOk.Enabled, 10, "the dialog back after " & message)
        ' Messages was cleared before the click, so the count covers this click alone; a second
        ' message fails the check.
        Check(ms.Visible AndAlso Messages.Count = 1, "only the message " & message & ", dialog open")
    End Sub

    ' Command bytes the stand-in has received so far (from its notes in the cradle folder).
    Private Function LoggerCommands() As List(Of String)
        ' Keeps lines containing " logger: rx " and takes the two characters after " rx ", whose
        ' four characters give the +4. A line "… logger: rx A7 …" yields "A7". Log order is kept,
        ' so an earlier count can be skipped with Skip.
        Return LoggerLog().Split(CChar(vbLf)).Where(Function(l) l.Contains(" logger: rx ")).
            Select(Function(l) l.Substring(l.IndexOf(" rx ") + 4, 2)).ToList()
    End Function

    Public Sub TestStartReservesWithTheDialogValues()
        ' Firmware 13 gives the layout with free-text site 1 and a start picker, as the first
        ' check shows.
        StartLogger("--firmware", "13")
        Dim main = Connect()
        Dim ms = OpenStartDialog(main)
        Check(ms.txtTiten1_20.Visible AndAlso Not ms.cmbTiten1.Visible AndAlso ms.dtpStart.Visible, "free-text site 1 and the start picker")
        Check(ms.txtTiten1_20.Text = "A" AndAlso ms.cmbTiten2.Text = "大気" AndAlso ms.cmbInterval.Text = "10分", "preset from the logger: " & ms.txtTiten1_20.Text & " " & ms.cmbTiten2.Text & " " & ms.cmbInterval.Text)
        ' This compares the picker against the PC clock, so it holds only while the logger's clock
        ' is within 30 s of it.
        Check(Math.Abs((ms.dtpStart.Value - Now).TotalSeconds) < 30, "start picker preset to the logger clock")
        ' A reserved start left at the logger clock is moved to 90 s after it.
        ms.rdbTime1Start.Checked = True
        ms.txtTiten1_20.Text = "WELL-7"
        ' Index 0 in both lists gives 水中 and 1分, which the summary check below expects.
        ms.cmbTiten2.SelectedIndex = 0
        ms.cmbInterval.SelectedIndex = 0
        ms.txtEndData.Text = "3"
        ' before and after bracket the click, so the reserved start can be checked without reading
        ' the logger clock.
        Dim before = Now
        ms.btnOk.PerformClick()
        WaitMessage("上記条件で測定開始しました", 60)
        Dim after = Now
        Dim summary = Messages.Last()
        For Each part In {"地点１=WELL-7", "地点2=水中", "測定間隔=1分", "測定終了条件=指定データ数 3"}
            Check(summary.Contains(part), "summary shows " & part)
        Next
        ' The marker 開始日時＝ is five characters long, so i lands on the date. The 17 characters
        ' cover "yyyy/MM/dd  HH:mm" including its two spaces.
        Dim i = summary.IndexOf("開始日時＝") + 5
        Dim start = Date.ParseExact(summary.Substring(i, 17), "yyyy/MM/dd  HH:mm", Nothing)
        Dim earliest = before.AddSeconds(90)
        ' The summary shows only minutes, so the lower bound drops seconds. A click at 10:00:45
        ' gives 10:02:15, rounded down to 10:02:00. The upper bound, after + 90 s, is not rounded.
        earliest = New Date(earliest.Year, earliest.Month, earliest.Day, earliest.Hour, earliest.Minute, 0)
        Check(start >= earliest AndAlso start <= after.AddSeconds(90), "start " & start & " is the logger clock + 90 s")
        Check(Not ms.Visible AndAlso main.lblState.Text = "未接続" AndAlso main.mnuConnect.Text = "接続", "main window back to 未接続")

        Connect()
        ' 予約中 with the reserved date and time, or 測定中 from it once that time has passed.
        Dim shown = If(main.lblSenserState.Text.StartsWith("予約中"), main.lblSenserState.Text.Substring(3), If(main.lblSenserState.Text = "測定中", main.lblStart.Text, main.lblSenserState.Text))
        ' Spaces are removed, so the label's spacing between date and time does not matter.
        Check(shown.Replace(" ", "") = start.ToString("yyyy/MM/ddHH:mm"), "reserved for " & start & ", shows " & main.lblSenserState.Text & " " & main.lblStart.Text)
        Check(main.mnuMesureStart.Text = "測定停止" AndAlso main.mnuMesureStart.Enabled AndAlso Not main.mnuDataSave.Enabled, "menu offers 測定停止")
        Check(main.lblTiten1.Text = "WELL-7" AndAlso main.lblTiten2.Text = "水中" AndAlso main.lblInterval.Text = "1分" AndAlso main.lblEndType.Text = "指定データ数 3 データ",
              "logger holds the dialog's values: " & main.lblTiten1.Text & " " & main.lblTiten2.Text & " " & main.lblInterval.Text & " " & main.lblEndType.Text)
    End Sub

    Public Sub TestStartOldFirmwareLetterSiteAtOnce()
        StartLogger("--firmware", "11")
        Dim main = Connect()
        Dim ms = OpenStartDialog(main)
        ' Firmware 11 has a letter list instead of the text box and no start picker, so the start
        ' is immediate.
        Check(ms.cmbTiten1.Visible AndAlso Not ms.txtTiten1_20.Visible AndAlso Not ms.dtpStart.Visible, "the A-Z list and no start picker")
        ' Index 2 of an A-Z list is C, the site checked after reconnecting.
        ms.cmbTiten1.SelectedIndex = 2
        Dim stopAt = Now.AddDays(1)
        ms.dtpEnd.Value = stopAt
        ms.btnOk.PerformClick()
        WaitMessage("上記条件で測定開始しました", 60)
        Check(Not Messages.Last().Contains("開始日時"), "no reservation")

        Connect()
        WaitFor(Function() main.lblSenserState.Text = "測定中", 30, "測定中")
        Check(main.mnuMesureStart.Text = "測定停止" AndAlso main.lblTiten1.Text = "C", "measuring at site C: " & main.lblTiten1.Text)
        ' stopAt keeps its seconds, but the format drops them, so the label is matched to the
        ' minute.
        Check(main.lblEndType.Text = "指定日時 " & stopAt.ToString("yyyy/MM/dd  HH:mm"), "end condition " & main.lblEndType.Text)

        ' Stopped again, a fresh start of the program presets the list from the logger's letter.
        main.mnuMesureStart.PerformClick()
        WaitFor(Function() main.lblSenserState.Text = "停止中", 60, "停止中")
        ' Closing the program and rewriting settings before connecting means the preset cannot
        ' come from the earlier dialog, only from the logger.
        CloseApp()
        WriteSettings()
        main = Connect()
        ms = OpenStartDialog(main)
        Check(ms.cmbTiten1.Text = "C", "list preset to the logger's site 1, not " & ms.cmbTiten1.Text)
    End Sub

    Public Sub TestStartInputChecksWriteNothing()
        StartLogger("--firmware", "13")
        Dim main = Connect()
        Dim ms = OpenStartDialog(main)
        ' Commands received during connect and dialog opening are counted here, so that only later
        ' ones are checked below.
        Dim sent = LoggerCommands().Count
        ms.cmbInterval.SelectedIndex = 0
        ' 21 characters, one over the limit of 20.
        ms.txtTiten1_20.Text = "ABCDEFGHIJKLMNOPQRSTU"
        Refused(ms, "地点1は20文字以下にしてください。")
        ' The first letter is full-width, so the text is not half-width alphanumerics.
        ms.txtTiten1_20.Text = "ＡB"
        Refused(ms, "地点1は半角英数字を入力して下さい。")
        ms.txtTiten1_20.Text = "A,B"
        Refused(ms, " , は使用しないで下さい")
        ms.txtTiten1_20.Text = "AB"
        ms.txtEndData.Text = "x"
        Refused(ms, "指定データ数は数値を入力してください")
        ' 0 and 32001 lie just outside 1–32000. 99999999999 is beyond Int32 and must still get the
        ' range message, not the numeric one.
        For Each count In {"0", "32001", "99999999999"}
            ms.txtEndData.Text = count
            Refused(ms, "指定データ数は1～32000データを入力してください")
        Next
        ' The data-count box still holds 99999999999, so switching the end condition moves the
        ' checks on to the start time.
        ms.rdbEndMaxData.Checked = True
        ms.rdbTime1Start.Checked = True
        ms.dtpStart.Value = Now.AddMinutes(-5)
        Refused(ms, "測定開始年月日時間エラー")
        ' A quick start takes the past start time out of the checks, leaving the end picker five
        ' minutes back as the next input to be refused.
        ms.rdbQuickStart.Checked = True
        ms.dtpEnd.Value = Now.AddMinutes(-5)
        Refused(ms, "測定終了年月日時間エラー")
        ' Every refusal above must have sent none of the WriteCommands codes.
        Dim written = LoggerCommands().Skip(sent).Where(Function(c) WriteCommands.Contains(c)).ToList()
        Check(written.Count = 0, "nothing written, got " & String.Join(" ", written))
    End Sub

    Public Sub TestStartCancelResumesPolling()
        StartLogger("--firmware", "13")
        Dim main = Connect()
        Dim ms = OpenStartDialog(main)
        ' The serial label reads "-" while the main window is not refreshing under the dialog.
        Check(main.lblSerial.Text = "-", "polling paused under the dialog")
        ' This interval change must not reach the logger, as the 10分 check below shows.
        ms.cmbInterval.SelectedIndex = 0
        ' Esc, which the dialog routes to its CANCEL button.
        ms.GetType().GetMethod("ProcessDialogKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ms, New Object() {Keys.Escape})
        WaitFor(Function() Not ms.Visible, 10, "the dialog to close")
        ' The serial 1234 coming back shows that polling restarted after the dialog closed.
        WaitFor(Function() main.lblSerial.Text = "1234" AndAlso main.lblSenserState.Text = "停止中" AndAlso main.mnuMesureStart.Enabled, 30, "polling to resume")
        Check(main.mnuMesureStart.Text = "測定開始" AndAlso main.lblInterval.Text = "10分" AndAlso Messages.Count = 0, "nothing written")
    End Sub

    Public Sub TestStopAsksThenStops()
        StartLogger("--firmware", "13", "--state", "measuring", "--records", "3")
        Dim main = Connect()
        WaitFor(Function() main.lblSenserState.Text = "測定中" AndAlso main.mnuMesureStart.Text = "測定停止" AndAlso main.mnuMesureStart.Enabled, 30, "測定中")
        Check(Not main.mnuDataSave.Enabled AndAlso Not main.mnuBeforeData.Enabled, "no data collection while measuring")
        ' Makes the stop question below answered No, as the "polling after No" wait expects.
        Answer = YesTo("nothing")
        main.mnuMesureStart.PerformClick()
        WaitMessage("測定停止しますか？", 30)
        WaitFor(Function() main.lblSerial.Text = "1234" AndAlso main.mnuMesureStart.Enabled, 30, "polling after No")
        Check(main.lblSenserState.Text = "測定中" AndAlso main.mnuMesureStart.Text = "測定停止" AndAlso Not main.mnuDataSave.Enabled, "No changes nothing")

        ' With Answer cleared, the question is accepted and the logger is stopped.
        Answer = Nothing
        main.mnuMesureStart.PerformClick()
        ' Messages was not cleared, so two means the question from the No round and this one.
        WaitFor(Function() Messages.Count = 2, 30, "the question again")
        Dim stopped = Now
        WaitFor(Function() main.lblSenserState.Text = "停止中" AndAlso main.mnuDataSave.Enabled AndAlso main.lblStop.Text <> "-", 30, "停止中 with its stop time")
        Check(main.mnuMesureStart.Text = "測定開始" AndAlso main.mnuBeforeData.Enabled, "menus of a stopped logger")
        Dim shown = Date.ParseExact(main.lblStop.Text, "yyyy/MM/dd  HH:mm", Nothing)
        ' The label shows only minutes, losing up to 60 s to truncation; 70 s leaves room for
        ' delay.
        Check(Math.Abs((shown - stopped).TotalSeconds) < 70, "stop time " & main.lblStop.Text)
    End Sub
End Module
