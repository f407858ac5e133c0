' The start and exit jobs of the main window.
Public Module StartTests
    Public Sub TestFirstStartWritesDefaults()
        ' Deleting the settings file makes the start take the first-start path, which must write
        ' the defaults checked below.
        If File.Exists(IniPath) Then File.Delete(IniPath)
        Dim main = StartMain()
        Check(main.lblState.Text = "未接続", "state shows 未接続")
        Dim ini = File.ReadAllText(IniPath)
        ' Each default line is checked on its own, so the order of lines in the file does not
        ' matter.
        For Each line In {"[Setting]", "HowPortSearch=0", "DeviceName=USB Serial Port", "ComPort=COM1", "DeltaAirRun=0", "Baurate=1200", "BaurateCheck=0", "IniDirectory=C:\"}
            Check(ini.Contains(line), "setting.ini holds " & line)
        Next
        Check(main.FM_SC.rdbComSelAuto.Checked AndAlso main.FM_SC.cmbComNo.Text = "COM1", "settings screen shows the defaults")
    End Sub

    Public Sub TestSecondStartReadsSettings()
        WriteSettings("/dev/ttyS7", "/tmp/saved")
        ' Changing the device name makes the check below tell a read value from the default.
        File.WriteAllText(IniPath, File.ReadAllText(IniPath).Replace("USB Serial Port", "Cradle A"))
        Dim main = StartMain()
        Check(main.FM_SC.rdbComSelManu.Checked, "manual search selected")
        Check(main.FM_SC.txtDeviceName.Text = "Cradle A" AndAlso main.FM_SC.cmbComNo.Text = "/dev/ttyS7", "settings screen fields")
        Check(main.FM_SD.HOW_CONNECT AndAlso main.FM_SD.DEVICE_NAME = "Cradle A" AndAlso main.FM_SD.COM_PORT = "/dev/ttyS7", "FM_SD port fields")
        Check(main.FM_SD.INI_DIRECTORY = "/tmp/saved", "FM_SD folder")
    End Sub

    Public Sub TestExitAsksToConfirm()
        Dim main = StartMain()
        ' The answer here is not tied to the exit prompt, so the first click is expected to leave
        ' the window open.
        Answer = YesTo("nothing")
        main.mnuEnd.PerformClick()
        WaitMessage("終了しますか", 10)
        ' Pumping for a while lets a close happen if one were pending, before the window is
        ' checked.
        Pump(500)
        Check(Not main.IsDisposed AndAlso main.Visible, "No keeps the window")
        Answer = YesTo("終了しますか")
        main.mnuEnd.PerformClick()
        WaitFor(Function() main.IsDisposed OrElse Not main.Visible, 10, "the window to close")
        ' One prompt is counted per click, so exactly two are expected.
        Check(Messages.Count = 2, "asked twice")
    End Sub
End Module
