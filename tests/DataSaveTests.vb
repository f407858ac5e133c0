' Issue 5: 測定データ回収 and 前回のデータ保存 to CSV (current and other bank, firmware 10/11 name), and their refusals.
Imports System.Reflection

Public Module DataSaveTests
    Private DefaultName As String

    ' A fresh folder for the saved files; setting.ini points the save dialog at it.
    Private Function NewFolder(name As String) As String
        Dim dir = Path.Combine(Path.GetTempPath(), "datasave-" & name)
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
        Directory.CreateDirectory(dir)
        Return dir
    End Function

    ' Answers the save dialog (Mono's FileDialog form): notes the default name, then saves or cancels.
    Private Sub AnswerSaveDialog(save As Boolean)
        DefaultName = Nothing
        FormHandler = Sub(f As Form)
                          If f.GetType().Name <> "DialogForm" OrElse f.Tag IsNot Nothing Then Return
                          f.Tag = "answered"
                          Dim flags = BindingFlags.NonPublic Or BindingFlags.Instance
                          Dim dlg = f.GetType().GetField("owner", flags).GetValue(f)
                          DefaultName = CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(dlg), ComboBox).Text
                          CType(GetType(FileDialog).GetField(If(save, "openSaveButton", "cancelButton"), flags).GetValue(dlg), Button).PerformClick()
                      End Sub
    End Sub

    ' Clicks a save menu and waits for the result message (or, with none, for the save dialog) and for polling.
    Private Sub SaveThrough(main As frmMain, menu As ToolStripMenuItem, Optional message As String = Nothing)
        menu.PerformClick()
        If message Is Nothing Then WaitFor(Function() DefaultName IsNot Nothing, 60, "the save dialog") Else WaitMessage(message, 120)
        WaitFor(Function() main.Enabled AndAlso main.lblSerial.Text = "1234", 30, "polling to resume")
    End Sub

    ' The header value of a CSV line "name,value".
    Private Function Header(lines As String(), name As String) As String
        Return lines.First(Function(l) l.StartsWith(name & ",")).Substring(name.Length + 1)
    End Function

    ' Checks the default name, the header and the rows of the saved file; returns its lines.
    Private Function CheckCsv(dir As String, site As String, count As Integer, interval As Integer) As String()
        Dim files = Directory.GetFiles(dir)
        Check(files.Length = 1 AndAlso Path.GetFileName(files(0)) = DefaultName & ".csv", "one file under the default name " & DefaultName)
        Dim lines = File.ReadAllLines(files(0))
        Dim start = Date.Parse(Header(lines, "測定開始日時"))
        Dim stopAt = Date.Parse(Header(lines, "測定停止日時"))
        Dim span = start.ToString("yyyy／MM／dd HH：mm") & "～" & stopAt.ToString("yyyy／MM／dd HH：mm")
        Check(DefaultName = "1234┃00mH2O┃" & site & "┃" & span, "default name from serial, water scale, site 1, start-stop: " & DefaultName)
        Check(Header(lines, "製番") = "1234" AndAlso Header(lines, "地点1") = site AndAlso Header(lines, "測定データ数") = CStr(count), "header")
        Dim rows = lines.SkipWhile(Function(l) Not l.StartsWith("番号.")).Skip(1).ToArray()
        Check(rows.Length = count, rows.Length & " rows")
        ' The water level formula points at its own row of the sheet.
        Dim firstRow = Array.FindIndex(lines, Function(l) l.StartsWith("番号.")) + 2
        For i = 0 To count - 1
            Dim c = rows(i).Split(","c)
            Dim t = start.AddSeconds(i * interval)
            Check(c(0) = CStr(i + 1) AndAlso c(1) = t.Year & "/" & t.Month & "/" & t.Day AndAlso c(2) = t.Hour & ":" & t.Minute & ":" & t.Second, "row " & rows(i))
            Check(c(6) = "=(E" & firstRow + i & "-F" & firstRow + i & ")*0.10197", "formula " & rows(i))
        Next
        Return rows
    End Function

    ' The stand-in's simulated temperature and pressure at a time (stubs/logger/Logger.vb SimTemperature, SimPressure).
    Private Function SimTemperature(t As Date, base As Double) As Double
        Return base + 0.5 * Math.Sin(2 * Math.PI * (t - New Date(2000, 1, 1)).TotalSeconds / 21600.0)
    End Function

    Private Function SimPressure(t As Date, base As Double) As Double
        Return base + 0.05 * Math.Sin(2 * Math.PI * (t - New Date(2000, 1, 1)).TotalSeconds / 3600.0)
    End Function

    Public Sub TestSaveCurrentBankToCsv()
        StartLogger("--firmware", "13", "--records", "4", "--prev-records", "2", "--temperature", "-0.25", "--pressure", "95.2")
        Dim dir = NewFolder("current")
        WriteSettings(dir:=dir)
        Dim main = Connect()
        Dim progressShown = False
        AddHandler main.FM_SDIG.VisibleChanged, Sub() progressShown = progressShown OrElse main.FM_SDIG.Visible
        AnswerSaveDialog(True)
        SaveThrough(main, main.mnuDataSave, "データを保存しました。")
        Check(Messages.Count = 1, "only the result message")
        Check(progressShown AndAlso Not main.FM_SDIG.Visible AndAlso main.FM_SDIG.pgbSave.Value = 4, "progress dialog shown to the last record, then hidden")
        Dim rows = CheckCsv(dir, "A", 4, 600)
        Dim start = Date.Parse(Header(File.ReadAllLines(Directory.GetFiles(dir)(0)), "測定開始日時"))
        For i = 0 To 3
            Dim c = rows(i).Split(","c)
            Dim t = start.AddSeconds(i * 600)
            ' 0.0625 °C steps; pressure within the logger's count and the file's 3 decimals.
            Check(Math.Abs(CDbl(c(3)) - SimTemperature(t, -0.25)) <= 0.0313 AndAlso c(3).StartsWith(If(CDbl(c(3)) < 0, "-", "+")), "temperature " & rows(i))
            Check(Math.Abs(CDbl(c(4)) - SimPressure(t, 95.2)) <= 0.0015 AndAlso c(5) = "101.325", "pressure " & rows(i))
        Next
        Check(File.ReadAllText(IniPath).Contains("IniDirectory=" & dir & "\" & vbLf), "folder stored in setting.ini")
    End Sub

    Public Sub TestSavePreviousBankToCsv()
        StartLogger("--firmware", "13", "--records", "2", "--prev-records", "3", "--interval", "60")
        Dim dir = NewFolder("previous")
        WriteSettings(dir:=dir)
        Dim main = Connect()
        AnswerSaveDialog(True)
        SaveThrough(main, main.mnuBeforeData, "データを保存しました。")
        CheckCsv(dir, "A", 3, 60)
    End Sub

    ' A measurement with a site 2 code that the file has no line for: the formulas still point at their rows.
    Public Sub TestSaveWithoutSite2Line()
        StartLogger("--firmware", "13", "--interval", "60")
        Dim dir = NewFolder("site2")
        WriteSettings(dir:=dir)
        Dim main = Connect()
        main.timDataRead.Enabled = False
        Check(main.FM_SD.fncTiten2W(2) = "OK" AndAlso main.FM_SD.fncMesStartW() = "OK" AndAlso main.FM_SD.fncMesStopW() = "OK", "site 2 code 02, one record")
        main.timDataRead.Enabled = True
        WaitFor(Function() main.mnuDataSave.Enabled AndAlso main.lblMemory.Text.Contains("(1/"), 60, "the new measurement")
        AnswerSaveDialog(True)
        SaveThrough(main, main.mnuDataSave, "データを保存しました。")
        Dim lines = File.ReadAllLines(Directory.GetFiles(dir)(0))
        Check(Not lines.Any(Function(l) l.StartsWith("地点2,")), "no 地点2 line")
        CheckCsv(dir, "A", 1, 60)
    End Sub

    Public Sub TestSaveOldFirmwareNamesTheLetterSite()
        StartLogger("--firmware", "10", "--records", "2")
        Dim dir = NewFolder("old")
        WriteSettings(dir:=dir)
        Dim main = Connect()
        AnswerSaveDialog(True)
        SaveThrough(main, main.mnuDataSave, "データを保存しました。")
        CheckCsv(dir, "A", 2, 600)
    End Sub

    Public Sub TestSaveRefusals()
        StartLogger("--firmware", "13", "--records", "2")
        Dim dir = NewFolder("refused")
        WriteSettings(dir:=dir)
        Dim main = Connect()
        ' Save dialog cancelled: nothing written, polling resumes.
        AnswerSaveDialog(False)
        SaveThrough(main, main.mnuDataSave)
        Check(DefaultName IsNot Nothing AndAlso Messages.Count = 0 AndAlso Directory.GetFiles(dir).Length = 0, "cancelled: no file, no message")
        ' The other bank holds no records.
        SaveThrough(main, main.mnuBeforeData, "測定データがありません")
        Check(Directory.GetFiles(dir).Length = 0, "no records: no file")

        ' A logger that has started measuring since the menus were last refreshed.
        CloseApp()
        StartLogger("--firmware", "13", "--state", "measuring", "--records", "2")
        WriteSettings(dir:=dir)
        main = Connect()
        For Each menu In {main.mnuDataSave, main.mnuBeforeData}
            Messages.Clear()
            menu.Enabled = True
            SaveThrough(main, menu, "「測定停止」してから再度データ回収を行ってください。")
            Check(Messages.Count = 1 AndAlso Directory.GetFiles(dir).Length = 0, "measuring: refused, no file")
        Next
    End Sub
End Module
