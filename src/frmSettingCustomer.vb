' Settings dialog for the sensor connection: it edits automatic or manual port search, the device
' name and the COM port, and stores them in setting.ini under the common application data folder
' through the kernel32 profile functions. The accepted values live in frmMain.FM_SD (HOW_CONNECT,
' DEVICE_NAME, COM_PORT). OK writes the controls to both the ini and FM_SD, while Cancel and
' closing copy FM_SD back into the controls. The form is only hidden, never closed, so one
' instance is reused, and frmMain's timers and menus resume only while frmMain.CONNECT_FLAG is
' set.
Imports System.Runtime.InteropServices                              'API使用のためのインポート

Public Class frmSettingCustomer

    Private Declare Function GetPrivateProfileString Lib "kernel32" _
Alias "GetPrivateProfileStringA" ( _
    ByVal lpAppName As String, _
    ByVal lpKeyName As String, _
    ByVal lpDefault As String, _
    ByVal lpReturnedString As String, _
    ByVal nSize As Integer, _
    ByVal lpFileName As String) As Integer
    '引数　　GetPrivateProfileString：   iniファイルから文字列を読み込む
    '　　　　lpAppName：                 セクション名
    '　　　　lpKeyName：                 キー名
    '　　　　lpDefault：                 キーが見つからない場合に返す文字列（通常は"")
    '　　　　lpReturnedString：　　      読み込んだ文字列（値）を返す
    '　　　　nSize：                     lpReturnedStringのサイズ
    '　　　　lpFileName：　　            iniファイル名（ファイルのフルパス）
    '戻り値　GetPrivateProfileString：   読み込んだ文字数を返す

    Private Declare Function GetPrivateProfileInt Lib "kernel32" _
Alias "GetPrivateProfileIntA" ( _
    ByVal lpAppName As String, _
    ByVal lpKeyName As String, _
    ByVal nDefault As Integer, _
    ByVal lpFileName As String) As Integer
    '引数　　GetPrivateProfileInt：  iniファイルから数値を読み込む
    '　　　　lpAppName：　　    　　セクション名
    '　　　　lpKeyName：　　    　　キー名
    '　　　　nDefault：　　     　　キーが見つからない場合に返す数値（通常は0)
    '　　　　lpFileName：　　   　　iniファイル名（ファイルのフルパス）
    '戻り値　GetPrivateProfileInt：　読み込んだ整数（値）を返す

    Private Declare Function WritePrivateProfileString Lib "kernel32" _
Alias "WritePrivateProfileStringA" ( _
    ByVal lpAppName As String, _
    ByVal lpKeyName As String, _
    ByVal lpString As String, _
    ByVal lpFileName As String) As Integer
    '引数　　WritePrivateProfileString： iniファイルに文字列を書き込む(新規書込み可）
    '　　　　lpAppName：　　             セクション名
    '　　　　lpKeyName：　　             キー名
    '　　　　lpString：　　　        　　書き込む文字列（値）　NothingでKEY Lineを削除
    '　　　　lpFileName：　　            iniファイル名（ファイルのフルパス）
    '戻り値　WritePrivateProfileString： データの編集に成功した場合、ゼロ以外の値を返す。失敗した場合、0を返す。

    Private Function IniWrite(ByVal Section As String, ByVal Key As String, ByVal Value As String) As Integer
        ' IniWrite and IniRead build the same path, so every key written here is read back from
        ' one file. The API returns nonzero on success; callers store it in keyset without testing
        ' it.
        Dim Profile As String = Application.CommonAppDataPath + "\setting.ini"

        Return WritePrivateProfileString(Section, Key, Value, Profile)

    End Function

    Private Function IniRead(ByVal Section As String, ByVal Key As String, ByRef Value As String) As String
        ' A 1024-space buffer is handed to the API, which fills it with the value followed by a
        ' null character; nSize comes from Len of the same buffer, so the two always match.
        Dim RetStr As String = LSet("", 1024)
        Dim RetInt As Integer
        Dim DefVal As String = ""
        Dim RetBufLen As Integer = Len(RetStr)
        Dim Profile As String = Application.CommonAppDataPath + "\setting.ini"

        RetInt = GetPrivateProfileString(Section, Key, DefVal, RetStr, RetBufLen, Profile)

        ' InStr is 1-based: a five-character value puts the null at position 6, giving
        ' Substring(0, 5). A missing key yields the empty default, so the null sits at position 1
        ' and Value becomes empty.
        Value = RetStr.Substring(0, InStr(RetStr, vbNullChar) - 1) '文字列からNULL文字をトリムする

        ' The character count is returned as a string, and callers assign it to an Integer through
        ' implicit conversion.
        Return CStr(RetInt)

    End Function

    Private Sub frmSettingCustomer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' HOW_CONNECT False means automatic search and True means manual, matching the ini values
        ' 0 and 1 written by btnOk_Click.
        If Not frmMain.FM_SD.HOW_CONNECT Then
            rdbComSelAuto.Checked = True
        ElseIf frmMain.FM_SD.HOW_CONNECT Then
            rdbComSelManu.Checked = True
        End If

        ' Unsaved edits are discarded, and the controls are reset to the values last accepted into
        ' FM_SD.
        txtDeviceName.Text = Trim(frmMain.FM_SD.DEVICE_NAME)
        cmbComNo.Text = Trim(frmMain.FM_SD.COM_PORT)

        ' As with Cancel, polling and the menus come back only while connected.
        If frmMain.CONNECT_FLAG Then
            frmMain.FM_MS_SC_SHOW_FLAG = False
            frmMain.timDataRead.Enabled = True
            frmMain.mnuDataSave.Enabled = True
            frmMain.mnuMesureStart.Enabled = True

            frmMain.TIM_CONNECT_FLAG = True
            frmMain.TIM_DATA_READ_FLAG = True
            frmMain.tim5minutes.Enabled = True
            frmMain.mnuMesureStart.Enabled = True
            frmMain.SW_MAIN.Start()
        Else
            frmMain.lblState.Text = "未接続"
        End If
        ' Cancelling the close and hiding keeps the instance and its controls alive, so frmMain
        ' can show the same form again.
        e.Cancel = True
        Me.Hide()

    End Sub

    Private Sub frmSettingCustomer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False

        ' The list holds COM1 through COM256, and because KeyPress is swallowed, a port can only
        ' be picked from these entries.
        For I = 1 To 256
            cmbComNo.Items.Add("COM" & I)
        Next

        ' Esc triggers btnCancel, which takes the same restore path as closing the window.
        Me.CancelButton = Me.btnCancel

    End Sub

    Private Sub IniStart()

    End Sub

    Private Sub mnuSettingFactory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSettingFactory.Click

        '管理者用
        Dim str As String = InputBox("パスワードを入れてください。", "")

        If str = "" Then
            Return
        End If

        ' A fixed code is accepted in either half-width or full-width digits. On success FM_SD and
        ' FM_PC are shown and the five-minute timer is stopped; Cancel, close or an unchanged OK
        ' turn it on again while connected.
        If str = "0722" Or str = "０７２２" Then

            frmMain.FM_SD.Show()

            frmMain.FM_PC.Show()

            frmMain.tim5minutes.Enabled = False

        Else
            MessageBox.Show("パスワードが間違っています。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        '設定値の反映**************************************************

        Dim keyset As Integer
        ' The flag starts True and is cleared by any difference between a control and the ini
        ' value, not the FM_SD value. For example, ini HowPortSearch = 1 with the automatic button
        ' checked counts as a change.
        Dim SETTING_UNCHANGED_FLAG = True

        Dim READstr As String

        '通信設定の変更
        '通信接続の自動・手動
        keyset = IniRead("Setting", "HowPortSearch", READstr)
        If rdbComSelAuto.Checked And Trim(READstr) = "1" Then 'フラグ変化あり
            SETTING_UNCHANGED_FLAG = False
        ElseIf rdbComSelManu.Checked And Trim(READstr) = "0" Then
            SETTING_UNCHANGED_FLAG = False
        End If

        'フラグ変化なしの場合には再接続は行わない
        '通信デバイス名
        keyset = IniRead("Setting", "DeviceName", READstr)
        ' The ini value is trimmed but the text box is not, so a name with trailing spaces counts
        ' as changed even though it is saved trimmed.
        If txtDeviceName.Text = Trim(READstr) Then
        Else
            SETTING_UNCHANGED_FLAG = False
        End If

        'ComPort番号
        keyset = IniRead("Setting", "ComPort", READstr)
        If cmbComNo.Text = Trim(READstr) Then
        Else
            SETTING_UNCHANGED_FLAG = False
        End If

        '自動(0)か手動(1)かをセットする
        Dim SET_COMPORT_SEARCH As String
        If rdbComSelAuto.Checked Then
            SET_COMPORT_SEARCH = "0"
            frmMain.FM_SD.HOW_CONNECT = False
        ElseIf rdbComSelManu.Checked Then
            SET_COMPORT_SEARCH = "1"
            frmMain.FM_SD.HOW_CONNECT = True
        End If

        '設定情報をiniに書き込む
        keyset = IniWrite("Setting", "HowPortSearch", SET_COMPORT_SEARCH)    'iniに書き込む
        keyset = IniWrite("Setting", "DeviceName", Trim(txtDeviceName.Text))
        ' The ini receives the trimmed name but FM_SD.DEVICE_NAME receives the raw text; Cancel
        ' and close trim it again when restoring.
        frmMain.FM_SD.DEVICE_NAME = txtDeviceName.Text
        keyset = IniWrite("Setting", "ComPort", cmbComNo.Text)
        frmMain.FM_SD.COM_PORT = cmbComNo.Text

        '通信設定確認ダイアログ
        If frmMain.CONNECT_FLAG Then

            ' Any change while connected forces a full disconnect. The serial port is closed,
            ' every status label is reset to "-", the connection flag is cleared and the baud rate
            ' is set back to 1200, so the new port settings take effect only after reconnecting.
            If Not SETTING_UNCHANGED_FLAG Then
                'フラグ変化ありの場合
                'USB機器のコネクタを抜いた場合に検出できるようにする
                READstr = frmMain.FM_SD.fncDisConnect()
                If frmMain.FM_SD.srlSenser.IsOpen() Then
                    frmMain.FM_SD.srlSenser.Close()
                End If
                SET_COMPORT_SEARCH = frmMain.FM_SD.fncDisConnect() '切断


                frmMain.lblState.Text = "未接続"
                frmMain.timSaveTimeState.Enabled = False
                frmMain.lblState.ForeColor = Color.Black
                frmMain.lblNowPress.Text = "-"
                frmMain.lblNowTemp.Text = "-"
                frmMain.lblTime.Text = "-"
                frmMain.lblSerial.Text = "-"
                frmMain.lblTiten1.Text = "-"
                frmMain.lblTiten2.Text = "-"
                frmMain.lblMemory.Text = "-"
                frmMain.lblBattery.Text = "-"
                frmMain.lblInterval.Text = "-"
                frmMain.lblStart.Text = "-"
                frmMain.lblStop.Text = "-"
                frmMain.lblWaterLevel.Text = "-"
                frmMain.lblSenserState.Text = "-"
                frmMain.lblType.Text = "-"
                frmMain.lblVer.Text = "-"

                frmMain.CONNECT_FLAG = False
                frmMain.mnuConnect.Text = "接続"
                frmMain.timDataRead.Enabled = False
                frmMain.Enabled = True
                frmMain.mnuMesureStart.Enabled = False
                frmMain.mnuDataSave.Enabled = False
                ' The settings menu is disabled here, and nothing in this form enables it again.
                frmMain.mnuSetting.Enabled = False
                frmMain.FM_SD.srlSenser.BaudRate = 1200


                MessageBox.Show("通信設定を変更しました。" & vbCr & "再度、接続ボタンを押して下さい。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' Polling restarts only when the link was kept, not after the disconnect above.
                frmMain.STATE_TEXT = "データ受信中"
                frmMain.FM_MS_SC_SHOW_FLAG = False
                frmMain.TIM_CONNECT_FLAG = True
                frmMain.timDataRead.Enabled = True


                frmMain.TIM_DATA_READ_FLAG = True
                frmMain.tim5minutes.Enabled = True


                frmMain.mnuMesureStart.Enabled = True

                frmMain.SW_MAIN.Start()
            End If
        Else
            ' Without a connection the settings are only saved, and no timer or stopwatch is
            ' started.
            frmMain.lblState.Text = "未接続"

        End If

        Me.Hide()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        If Not frmMain.FM_SD.HOW_CONNECT Then
            rdbComSelAuto.Checked = True
        ElseIf frmMain.FM_SD.HOW_CONNECT Then
            rdbComSelManu.Checked = True
        End If

        txtDeviceName.Text = Trim(frmMain.FM_SD.DEVICE_NAME)
        cmbComNo.Text = Trim(frmMain.FM_SD.COM_PORT)

        If frmMain.CONNECT_FLAG Then
            frmMain.FM_MS_SC_SHOW_FLAG = False
            frmMain.mnuDataSave.Enabled = True
            frmMain.mnuMesureStart.Enabled = True
            frmMain.TIM_CONNECT_FLAG = True
            frmMain.timDataRead.Enabled = True
            frmMain.TIM_DATA_READ_FLAG = True
            frmMain.tim5minutes.Enabled = True
            frmMain.SW_MAIN.Start()
            ' Unlike closing the window, Cancel also restores the status text to data receiving.
            frmMain.STATE_TEXT = "データ受信中"
        Else
            frmMain.lblState.Text = "未接続"
        End If

        Me.Hide()

    End Sub

    Private Sub cmbComNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbComNo.KeyPress
        ' Every key is marked handled, which blocks typing into the combo box, so its text comes
        ' only from the list or from code.
        e.Handled = True
    End Sub

End Class
