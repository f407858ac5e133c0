' Runs production checks on a sensor through frmMain.FM_SD. Each button calls a chain of FM_SD
' read or write functions that return "OK" or another string, stops at the first result that is
' not "OK", and copies FM_SD's R_ fields into labels, text boxes or frmMain's DISP_ fields. Live
' voltage sampling runs on timNowSampling, and while it is active SAMPLE_FLAG is True and most
' other actions are disabled; zero and span writes pause sampling and do their work in one-shot
' timers. DS-on mode resends fncDsOn from timDsOn, counted in DS_ON_CT, until a limit switches it
' off. Closing the form ends both modes, hides FM_SD and the form, and cancels the close so the
' same instance can be shown again.
Option Explicit On                                          '厳密なデータ宣言

Public Class frmProductCheck

    ''' <summary>
    ''' True only between a successful btnNowSampleStart_Click and a stop or close;
    ''' timNowSampling_Tick updates lblNowPressV only while it is True.
    ''' </summary>
    Private SAMPLE_FLAG As Boolean                              'サンプリング実行フラグ
    ''' <summary>
    ''' Number of decimal places for the live voltage, kept in 0..6 by btnKetaUp and btnKetaDown;
    ''' timNowSampling_Tick maps it to a Format pattern.
    ''' </summary>
    Private NOW_PRESS_V_KETA As Long
    ''' <summary>
    ''' Count of fncDsOn sends made by timDsOn in the current DS-on run; rdbDsOff_CheckedChanged
    ''' sets it back to 0.
    ''' </summary>
    Private DS_ON_CT As Integer

    Public Sub New()
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        btnNowSampleStop.Enabled = False

        ' Adds "0" through "9" to both version combos. Str puts a leading space before
        ' non-negative numbers, so Trim is needed for items such as "1" to match the texts set
        ' below.
        Dim ct1 As Integer
        ct1 = 0
        Do
            cmbVer1W.Items.Add(Trim(Str(ct1)))
            cmbVer2W.Items.Add(Trim(Str(ct1)))
            ct1 = ct1 + 1
        Loop Until ct1 > 9

        ' Defaults for the write fields; cmbWaterLevelW_SelectedIndexChanged replaces the scale
        ' values when the user picks a water level.
        cmbVer1W.Text = "1"
        cmbVer2W.Text = "4"
        txtSerW.Text = "0000"
        txtScaleLW.Text = "69"
        txtScaleHW.Text = "150"

        cmbWaterLevelW.Items.Add("0")
        cmbWaterLevelW.Items.Add("2")
        cmbWaterLevelW.Items.Add("5")
        cmbWaterLevelW.Items.Add("10")
        cmbWaterLevelW.Items.Add("20")
        cmbWaterLevelW.Items.Add("30")
        cmbWaterLevelW.Items.Add("50")
        cmbWaterLevelW.Text = "0"

        txtVrefW.Text = "2.596"

        ' Starts at three decimals, the "0.000" pattern in timNowSampling_Tick.
        NOW_PRESS_V_KETA = 3
        DS_ON_CT = 0

    End Sub

    ''' <summary>
    ''' One fncNowPress call per tick. On "OK" the label shows R_NOW_PRESS_V with the current number
    ''' of decimals; on any other result it shows the returned string itself, so the failure is
    ''' visible in place of a number.
    ''' </summary>
    Private Sub timNowSampling_Tick(sender As Object, e As EventArgs) Handles timNowSampling.Tick

        Dim voltFormat As String                                            '電圧設定用の桁数情報

        ' NOW_PRESS_V_KETA only changes through the two Keta buttons, which keep it in 0..6, so
        ' one case always sets voltFormat. For example, 3 gives "0.000", so 2.59614 shows as
        ' "2.596".
        Select Case NOW_PRESS_V_KETA
            Case 0
                voltFormat = "0"
            Case 1
                voltFormat = "0.0"
            Case 2
                voltFormat = "0.00"
            Case 3
                voltFormat = "0.000"
            Case 4
                voltFormat = "0.0000"
            Case 5
                voltFormat = "0.00000"
            Case 6
                voltFormat = "0.000000"
        End Select

        Dim s1 As String

        ' fncNowPress fills R_NOW_PRESS_V, the value that timZeroW_Click_Tick and
        ' timSpanW_Click_Tick later check and write.
        s1 = frmMain.FM_SD.fncNowPress

        If s1 = "OK" Then
            If SAMPLE_FLAG = True Then
                lblNowPressV.Text = Format(CDbl(frmMain.FM_SD.R_NOW_PRESS_V), voltFormat)
            End If
        Else
            If SAMPLE_FLAG = True Then
                lblNowPressV.Text = s1
            End If
        End If

    End Sub

    Private Sub frmProductCheck_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Performs the same reset as btnNowSampleStop_Click; if the list of controls changes, keep
        ' both in step.
        If timNowSampling.Enabled = True Then                            'サンプリング中なら停止

            timNowSampling.Enabled = False
            btnNowSampleStop.Enabled = False
            btnNowSampleStart.Enabled = True
            frmMain.FM_SD.Enabled = True
            btnZeroW.Enabled = False
            btnSpanW.Enabled = False
            btnSleep.Enabled = True
            btnReconnect.Enabled = True
            grpAdj.Enabled = True
            btnMicroCalAuto.Enabled = True
            btnAllW.Enabled = True
            btnSenserInfoR.Enabled = True
            btnTotalReset.Enabled = True
            SAMPLE_FLAG = False

            lblNowPressV.Text = "STOP"
        End If

        ' Checking Off raises rdbDsOff_CheckedChanged, which also stops timDsOn, re-enables the
        ' controls and clears DS_ON_CT.
        If rdbDsOn.Checked = True Then                                      'DS_ONなら停止
            rdbDsOff.Checked = True
            lblDsOnOkNg.Text = ""
            timDsOn.Enabled = False
            tabProductCheck.Enabled = True
            btnSleep.Enabled = True
            btnReconnect.Enabled = True
        End If

        ' Setting e.Cancel to True keeps the form object alive. It is hidden instead, so its
        ' fields and control states are still there the next time it is shown.
        frmMain.FM_SD.Hide()
        e.Cancel = True
        Me.Hide()

    End Sub

    Private Sub frmProductCheck_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''センサ情報書込み

    Private Sub btnAllW_Click(sender As Object, e As EventArgs) Handles btnAllW.Click
        ' Writes version, serial number, scale low, scale high, water level and Vref in that
        ' order, and reads most of them back after writing. The first result that is not "OK"
        ' shows "NG" and returns, and the values already written stay on the sensor.
        Dim s1 As String

        ' A write is attempted only after this pre-write check succeeds.
        s1 = frmMain.FM_SD.fncWriteBeforeChk

        If s1 = "OK" Then
        Else
            MessageBox.Show("NG")
            Exit Sub
        End If

        ' The two combo digits are sent separately. btnSenserInfoR_Click later shows R_FIRM_VER's
        ' first and second characters as "first.second".
        s1 = frmMain.FM_SD.fncVerW(cmbVer1W.Text, cmbVer2W.Text)

        If s1 = "OK" Then
        Else
            MessageBox.Show("NG")
            Exit Sub
        End If

        s1 = frmMain.FM_SD.fncVerR

        If s1 = "OK" Then
        Else
            MessageBox.Show("NG")
            Exit Sub
        End If

        ' DISP_VER is updated only after the read-back succeeds, so frmMain shows what the sensor
        ' returned rather than what was typed.
        frmMain.DISP_VER = frmMain.FM_SD.R_FIRM_VER

        ' Hex converts the text to a number first, so "0100" is sent as "64". Non-numeric text
        ' throws instead of returning "NG".
        s1 = frmMain.FM_SD.fncSerW(Trim(Hex(txtSerW.Text)))

        If s1 = "OK" Then
        Else
            MessageBox.Show("NG")
            Exit Sub
        End If

        s1 = frmMain.FM_SD.fncSerR

        If s1 = "OK" Then
        Else
            MessageBox.Show("NG")
            Exit Sub
        End If

        frmMain.DISP_SERIAL_NO = frmMain.FM_SD.R_SERIAL_NO

        s1 = frmMain.FM_SD.fncScaleLW(Trim(txtScaleLW.Text))

        If s1 = "OK" Then
        Else
            MessageBox.Show("NG")
            Exit Sub
        End If

        s1 = frmMain.FM_SD.fncScaleLNowR

        If s1 = "OK" Then
        Else
            MessageBox.Show("NG")
            Exit Sub
        End If

        ' Each scale value reaches frmMain only from the read-back field, as with version and
        ' serial.
        frmMain.DISP_SCALE_L = frmMain.FM_SD.R_SCALE_L

        s1 = frmMain.FM_SD.fncScaleHW(Trim(txtScaleHW.Text))

        If s1 = "OK" Then
        Else
            MessageBox.Show("NG")
            Exit Sub
        End If

        s1 = frmMain.FM_SD.fncScaleHNowR

        If s1 = "OK" Then
        Else
            MessageBox.Show("NG")
            Exit Sub
        End If

        frmMain.DISP_SCALE_H = frmMain.FM_SD.R_SCALE_H

        ' Water level has no read-back here. DISP_WATER_LV takes W_WATER_LEVEL, the value FM_SD
        ' kept for the write.
        s1 = frmMain.FM_SD.fncWaterLevelW(Trim(cmbWaterLevelW.Text))

        If s1 = "OK" Then
            frmMain.DISP_WATER_LV = frmMain.FM_SD.W_WATER_LEVEL
        Else
            MessageBox.Show("NG")
            Exit Sub
        End If

        s1 = frmMain.FM_SD.fncVrefW(Trim(txtVrefW.Text))

        If s1 = "OK" Then
        Else
            MessageBox.Show("NG")
            Exit Sub
        End If

        ' Vref is read back only to confirm the write; no DISP_ field is updated from it.
        s1 = frmMain.FM_SD.fncVrefR

        If s1 = "OK" Then
        Else
            MessageBox.Show("NG")
            Exit Sub
        End If

        MessageBox.Show("OK")

    End Sub


    '''''''''''''''''''''''
    '電圧表示OK


    Private Sub btnNowSampleStop_Click(sender As Object, e As EventArgs) Handles btnNowSampleStop.Click

        ' Re-enables everything btnNowSampleStart_Click disabled. Zero and span are turned off
        ' because they write the live sampled value.
        timNowSampling.Enabled = False
        btnNowSampleStop.Enabled = False
        btnNowSampleStart.Enabled = True
        frmMain.FM_SD.Enabled = True
        btnZeroW.Enabled = False
        btnSpanW.Enabled = False
        btnSleep.Enabled = True
        btnReconnect.Enabled = True
        grpAdj.Enabled = True
        btnMicroCalAuto.Enabled = True
        btnAllW.Enabled = True
        btnSenserInfoR.Enabled = True
        btnTotalReset.Enabled = True
        SAMPLE_FLAG = False


        lblNowPressV.Text = "STOP"

    End Sub

    ''' <summary>
    ''' Six reads must all succeed before sampling starts; they refresh FM_SD's Vref, span, zero and
    ''' scale values. Any failure shows "NG" and leaves the controls unchanged.
    ''' </summary>
    Private Sub btnNowSampleStart_Click(sender As Object, e As EventArgs) Handles btnNowSampleStart.Click

        If frmMain.FM_SD.fncReadBeforeChk() = "OK" Then
        Else
            MessageBox.Show("NG")
            Exit Sub
        End If

        If frmMain.FM_SD.fncVrefR = "OK" Then
        Else
            MessageBox.Show("NG")
            Exit Sub
        End If

        If frmMain.FM_SD.fncSpanAdR = "OK" Then
        Else
            MessageBox.Show("NG")
            Exit Sub
        End If

        If frmMain.FM_SD.fncZeroAdR = "OK" Then
        Else
            MessageBox.Show("NG")
            Exit Sub
        End If

        If frmMain.FM_SD.fncScaleLNowR = "OK" Then
        Else
            MessageBox.Show("NG")
            Exit Sub
        End If

        If frmMain.FM_SD.fncScaleHNowR = "OK" Then
        Else
            MessageBox.Show("NG")
            Exit Sub
        End If

        ' Zero and span become usable only once live readings are flowing.
        btnZeroW.Enabled = True
        btnSpanW.Enabled = True

        timNowSampling.Enabled = True
        btnNowSampleStop.Enabled = True
        btnNowSampleStart.Enabled = False
        ' FM_SD stays disabled until stop or close, so it cannot send other commands during
        ' sampling.
        frmMain.FM_SD.Enabled = False
        btnSleep.Enabled = False
        btnReconnect.Enabled = False
        grpAdj.Enabled = False
        btnMicroCalAuto.Enabled = False
        btnAllW.Enabled = False
        btnSenserInfoR.Enabled = False
        btnTotalReset.Enabled = False
        SAMPLE_FLAG = True

    End Sub

    ''' <summary>
    ''' Pauses sampling and moves the work to timZeroW_Click, so this handler returns at once. The
    ''' timer runs the zero write on its next tick.
    ''' </summary>
    Private Sub btnZeroW_Click(sender As Object, e As EventArgs) Handles btnZeroW.Click

        timNowSampling.Enabled = False

        btnZeroW.Enabled = False

        timZeroW_Click.Enabled = True

    End Sub
    ''' <summary>
    ''' Reads Vref, checks the last sampled R_NOW_PRESS_V, writes it as the zero value and reads
    ''' back R_ZERO_AD. Every exit path re-enables btnZeroW and restarts timNowSampling.
    ''' </summary>
    Private Sub timZeroW_Click_Tick(sender As Object, e As EventArgs) Handles timZeroW_Click.Tick

        Dim s1 As String

        ' Disabled first so the timer acts once and cannot fire again while the message boxes
        ' below are open.
        timZeroW_Click.Enabled = False

        s1 = frmMain.FM_SD.fncVrefR

        If s1 = "OK" Then

            ' Values from 0.39 to 0.41 inclusive pass without a prompt. For example, 0.395 writes
            ' at once, while 0.42 asks first, and the default button is No.
            If frmMain.FM_SD.R_NOW_PRESS_V > 0.41 Or frmMain.FM_SD.R_NOW_PRESS_V < 0.39 Then
                If MessageBox.Show("0.4±0.01Vに入っていませんが書き込みますか？", "質問",
                MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation,
                MessageBoxDefaultButton.Button2) = DialogResult.No Then
                    btnZeroW.Enabled = True
                    timNowSampling.Enabled = True
                    Exit Sub
                End If
            End If

            ' Writes whatever R_NOW_PRESS_V holds, the value fncNowPress stored during sampling,
            ' not a fresh measurement.
            s1 = frmMain.FM_SD.fncZeroNW(frmMain.FM_SD.R_NOW_PRESS_V)
            If s1 = "OK" Then
            Else
                MessageBox.Show("Zero値書込み　NG")
                btnZeroW.Enabled = True
                timNowSampling.Enabled = True
                Exit Sub
            End If

            s1 = frmMain.FM_SD.fncZeroAdR()
            If s1 = "OK" Then
                ' The label and the message both show the value read back from the sensor, with
                ' six decimals.
                lblZeroW.Text = Format(CDbl(frmMain.FM_SD.R_ZERO_AD), "0.000000")
                MessageBox.Show("オフセットを" & Format(CDbl(frmMain.FM_SD.R_ZERO_AD), "0.000000") & "Vに設定しました")
            Else
                MessageBox.Show("Zero値読込 NG")
                btnZeroW.Enabled = True
                timNowSampling.Enabled = True
                Exit Sub
            End If

        Else
            MessageBox.Show("NG")
            btnZeroW.Enabled = True
            timNowSampling.Enabled = True
            Exit Sub
        End If

        btnZeroW.Enabled = True
        timNowSampling.Enabled = True


    End Sub
    Private Sub btnSenserInfoR_Click(sender As Object, e As EventArgs) Handles btnSenserInfoR.Click

        'センサ状態
        '00:PAUSE
        '01:KEEP SAMPLING
        '02:START_WAIT
        '03:START_SAMPLING

        btnSenserInfoR.Enabled = False

        Dim s1 As String
        Dim serialText As String
        Dim lng1 As Long
        Dim ds1 As IO.DirectoryInfo

        txtSenserInfo.Text = ""

        ' This failure, and the one at the numbered point-1 read, return without a message box.
        s1 = frmMain.FM_SD.fncReadBeforeChk

        If s1 = "OK" Then
        Else
            btnSenserInfoR.Enabled = True
            Exit Sub
        End If

        s1 = frmMain.FM_SD.fncVerR

        If s1 = "OK" Then
            ' Takes the first two characters of R_FIRM_VER, so "14" shows as "1.4". A shorter
            ' string makes Substring throw.
            txtSenserInfo.Text = txtSenserInfo.Text & "◆Ver：" & frmMain.FM_SD.R_FIRM_VER.Substring(0, 1) & "." & frmMain.FM_SD.R_FIRM_VER.Substring(1, 1) & vbCrLf
        Else
            btnSenserInfoR.Enabled = True
            MessageBox.Show("再度、読込ボタンを押してください")
            Exit Sub
        End If

        s1 = frmMain.FM_SD.fncSerR

        If s1 = "OK" Then
            txtSenserInfo.Text = txtSenserInfo.Text & "◆ｼﾘｱﾙ：" & frmMain.FM_SD.R_SERIAL_NO & vbCrLf
        Else
            btnSenserInfoR.Enabled = True
            MessageBox.Show("再度、読込ボタンを押してください")
            Exit Sub
        End If

        ' R_FIRM_VER is two digits, shown as "1.4" for "14". "10" and "11" read point 1 in one
        ' call. Newer versions read it in R_TITEN1_CT_20 numbered characters. Versions below "10" skip
        ' point 1. CInt throws if the text is not numeric.
        If frmMain.FM_SD.R_FIRM_VER = "10" Or frmMain.FM_SD.R_FIRM_VER = "11" Then

            s1 = frmMain.FM_SD.fncTiten1NowR

            If s1 = "OK" Then
                txtSenserInfo.Text = txtSenserInfo.Text & "◆地点1：" & frmMain.FM_SD.R_TITEN1 & vbCrLf
            Else
                btnSenserInfoR.Enabled = True
                MessageBox.Show("再度、読込ボタンを押してください")
                Exit Sub
            End If


        ElseIf CInt(frmMain.FM_SD.R_FIRM_VER) > 11 Then

            s1 = frmMain.FM_SD.fncTiten1_Now_CT_20R()

            If s1 = "OK" Then
            Else
                btnSenserInfoR.Enabled = True
                Exit Sub
            End If

            Dim stiten1 As String
            Dim s As String

            stiten1 = ""
            s = ""
            ' A count of 0 reads no characters and shows an empty point 1.
            For lng1 = 1 To CLng(frmMain.FM_SD.R_TITEN1_CT_20)

                ' The position is always two digits, so 7 becomes "07".
                If lng1 < 10 Then
                    s = "0" & CStr(lng1)
                Else
                    s = CStr(lng1)
                End If

                s1 = frmMain.FM_SD.fncTiten1_Now_20R(s)
                If s1 = "OK" Then
                    stiten1 = stiten1 & frmMain.FM_SD.R_TITEN1_20_1
                Else
                    btnSenserInfoR.Enabled = True
                    MessageBox.Show("再度、読込ボタンを押してください")
                    Exit Sub
                End If
            Next

            txtSenserInfo.Text = txtSenserInfo.Text & "◆地点1：" & stiten1 & vbCrLf
        End If

        s1 = frmMain.FM_SD.fncTiten2NowR

        If s1 = "OK" Then
            ' Codes other than "00" and "01" add no point-2 line.
            If frmMain.FM_SD.R_TITEN2 = "00" Then
                txtSenserInfo.Text = txtSenserInfo.Text & "◆地点2：水中" & vbCrLf
            ElseIf frmMain.FM_SD.R_TITEN2 = "01" Then
                txtSenserInfo.Text = txtSenserInfo.Text & "◆地点2：大気" & vbCrLf
            End If
        Else
            btnSenserInfoR.Enabled = True
            MessageBox.Show("再度、読込ボタンを押してください")
            Exit Sub
        End If

        s1 = frmMain.FM_SD.fncNowTimeR

        If s1 = "OK" Then
            txtSenserInfo.Text = txtSenserInfo.Text & "◆RTC時間：" & frmMain.FM_SD.R_NOW_TIME & vbCrLf
        Else
            btnSenserInfoR.Enabled = True
            MessageBox.Show("再度、読込ボタンを押してください")
            Exit Sub
        End If

        s1 = frmMain.FM_SD.fncStartStopStateR

        If s1 = "OK" Then
            txtSenserInfo.Text = txtSenserInfo.Text & "◆予約時間：" & frmMain.FM_SD.R_RESERVE_TIME & vbCrLf
        Else
            btnSenserInfoR.Enabled = True
            MessageBox.Show("再度、読込ボタンを押してください")
            Exit Sub
        End If

        ' R_STATE from this call also decides, further down, whether the stop date and time are
        ' read.
        s1 = frmMain.FM_SD.fncStateAndReservTimeR

        If s1 = "OK" Then
            ' States outside "00" to "03" add no reservation line.
            Select Case frmMain.FM_SD.R_STATE
                Case "00"
                    txtSenserInfo.Text = txtSenserInfo.Text & "◆予約：予約なし停止中" & vbCrLf
                Case "01"
                    txtSenserInfo.Text = txtSenserInfo.Text & "◆予約：予約なし測定中" & vbCrLf
                Case "02"
                    txtSenserInfo.Text = txtSenserInfo.Text & "◆予約：予約あり時間まで待機中" & vbCrLf
                Case "03"
                    txtSenserInfo.Text = txtSenserInfo.Text & "◆予約：予約あり測定中" & vbCrLf
            End Select
        Else
            btnSenserInfoR.Enabled = True
            MessageBox.Show("再度、読込ボタンを押してください")
            Exit Sub
        End If

        s1 = frmMain.FM_SD.fncMesCtRamR

        If s1 = "OK" Then
            txtSenserInfo.Text = txtSenserInfo.Text & "◆現在の測定回数：" & frmMain.FM_SD.R_MES_CT & vbCrLf
        Else
            btnSenserInfoR.Enabled = True
            MessageBox.Show("再度、読込ボタンを押してください")
            Exit Sub
        End If

        s1 = frmMain.FM_SD.fncTotalCtR

        If s1 = "OK" Then
            txtSenserInfo.Text = txtSenserInfo.Text & "◆トータルカウント：" & frmMain.FM_SD.R_TOTAL_CT & vbCrLf
        Else
            btnSenserInfoR.Enabled = True
            MessageBox.Show("再度、読込ボタンを押してください")
            Exit Sub
        End If

        s1 = frmMain.FM_SD.fncNowMemoryR

        If s1 = "OK" Then
            txtSenserInfo.Text = txtSenserInfo.Text & "◆使用ﾒﾓﾘ：" & frmMain.FM_SD.R_NOW_MEMORY & vbCrLf
        Else
            btnSenserInfoR.Enabled = True
            MessageBox.Show("再度、読込ボタンを押してください")
            Exit Sub
        End If

        s1 = frmMain.FM_SD.fncBatR

        If s1 = "OK" Then

            If frmMain.FM_SD.R_NOW_BAT = "OK" Then
                txtSenserInfo.Text = txtSenserInfo.Text & "◆ﾊﾞｯﾃﾘｰ：NORMAL" & vbCrLf

            Else
                txtSenserInfo.Text = txtSenserInfo.Text & "◆ﾊﾞｯﾃﾘｰ：LOW_BAT" & vbCrLf

            End If
        Else
            btnSenserInfoR.Enabled = True
            MessageBox.Show("再度、読込ボタンを押してください")
            Exit Sub
        End If


        s1 = frmMain.FM_SD.fncIntervalNowR

        If s1 = "OK" Then

            ' R_INTERVAL is shown as seconds, minutes or hours. For example, 30 gives "30sec", 300
            ' gives "5min" and 5400 gives "1.5hour", because / is floating division. Non-numeric
            ' text makes CLng throw.
            If CLng(frmMain.FM_SD.R_INTERVAL) < 60 Then
                txtSenserInfo.Text = txtSenserInfo.Text & "◆ｲﾝﾀｰﾊﾞﾙ：" & frmMain.FM_SD.R_INTERVAL & "sec" & vbCrLf
            ElseIf CLng(frmMain.FM_SD.R_INTERVAL) < 3600 Then
                txtSenserInfo.Text = txtSenserInfo.Text & "◆ｲﾝﾀｰﾊﾞﾙ：" & CLng(frmMain.FM_SD.R_INTERVAL) / 60 & "min" & vbCrLf
            ElseIf CLng(frmMain.FM_SD.R_INTERVAL) >= 3600 Then
                txtSenserInfo.Text = txtSenserInfo.Text & "◆ｲﾝﾀｰﾊﾞﾙ：" & CLng(frmMain.FM_SD.R_INTERVAL) / 3600 & "hour" & vbCrLf
            End If
        Else
            btnSenserInfoR.Enabled = True
            MessageBox.Show("再度、読込ボタンを押してください")
            Exit Sub
        End If

        s1 = frmMain.FM_SD.fncScaleLNowR

        If s1 = "OK" Then
            txtSenserInfo.Text = txtSenserInfo.Text & "◆ｽｹｰﾙ下限：" & frmMain.FM_SD.R_SCALE_L & vbCrLf
        Else
            btnSenserInfoR.Enabled = True
            MessageBox.Show("再度、読込ボタンを押してください")
            Exit Sub
        End If

        s1 = frmMain.FM_SD.fncScaleHNowR

        If s1 = "OK" Then
            txtSenserInfo.Text = txtSenserInfo.Text & "◆ｽｹｰﾙ上限：" & frmMain.FM_SD.R_SCALE_H & vbCrLf
        Else
            btnSenserInfoR.Enabled = True
            MessageBox.Show("再度、読込ボタンを押してください")
            Exit Sub
        End If

        s1 = frmMain.FM_SD.fncVrefR

        If s1 = "OK" Then
            txtSenserInfo.Text = txtSenserInfo.Text & "◆VREF：" & frmMain.FM_SD.VREF & vbCrLf
        Else
            btnSenserInfoR.Enabled = True
            MessageBox.Show("再度、読込ボタンを押してください")
            Exit Sub
        End If

        s1 = frmMain.FM_SD.fncZeroAdR

        If s1 = "OK" Then
            txtSenserInfo.Text = txtSenserInfo.Text & "◆ｵﾌｾｯﾄ電圧：" & Format(CDbl(frmMain.FM_SD.R_ZERO_AD), "0.000000") & vbCrLf
        Else
            btnSenserInfoR.Enabled = True
            MessageBox.Show("再度、読込ボタンを押してください")
            Exit Sub
        End If

        s1 = frmMain.FM_SD.fncSpanAdR

        If s1 = "OK" Then
            txtSenserInfo.Text = txtSenserInfo.Text & "◆ｽﾊﾟﾝ電圧：" & Format(CDbl(frmMain.FM_SD.R_SPAN_AD), "0.000000") & vbCrLf
        Else
            btnSenserInfoR.Enabled = True
            MessageBox.Show("再度、読込ボタンを押してください")
            Exit Sub
        End If

        s1 = frmMain.FM_SD.fncMesStartDateNowR

        If s1 = "OK" Then
            ' No line break here; the start time is appended after a space on the same line.
            txtSenserInfo.Text = txtSenserInfo.Text & "◆測定開始日時：" & frmMain.FM_SD.R_MES_START_DATE
        Else
            btnSenserInfoR.Enabled = True
            MessageBox.Show("再度、読込ボタンを押してください")
            Exit Sub
        End If

        s1 = frmMain.FM_SD.fncMesStartTimeNowR

        If s1 = "OK" Then
            txtSenserInfo.Text = txtSenserInfo.Text & " " & frmMain.FM_SD.R_MES_START_TIME & vbCrLf
        Else
            btnSenserInfoR.Enabled = True
            MessageBox.Show("再度、読込ボタンを押してください")
            Exit Sub
        End If

        ' Only the states "00" and "02" read the stop date and time; the other states print that
        ' measurement is running.
        If frmMain.FM_SD.R_STATE = "00" Or frmMain.FM_SD.R_STATE = "02" Then

            s1 = frmMain.FM_SD.fncMesStopDateNowR

            If s1 = "OK" Then
                txtSenserInfo.Text = txtSenserInfo.Text & "◆測定停止日時：" & frmMain.FM_SD.R_MES_STOP_DATE
            Else
                btnSenserInfoR.Enabled = True
                MessageBox.Show("再度、読込ボタンを押してください")
                Exit Sub
            End If

            s1 = frmMain.FM_SD.fncMesStopTimeNowR

            If s1 = "OK" Then
                txtSenserInfo.Text = txtSenserInfo.Text & " " & frmMain.FM_SD.R_MES_STOP_TIME & vbCrLf
            Else
                btnSenserInfoR.Enabled = True
                MessageBox.Show("再度、読込ボタンを押してください")
                Exit Sub
            End If
        Else
            btnSenserInfoR.Enabled = True
            txtSenserInfo.Text = txtSenserInfo.Text & "◆測定停止日時：測定中" & vbCrLf
        End If

        s1 = frmMain.FM_SD.fncRtcSetDate

        If s1 = "OK" Then
            txtSenserInfo.Text = txtSenserInfo.Text & "◆RTC設定日：" & frmMain.FM_SD.R_RTC_SET_DATE & vbCrLf
        Else
            btnSenserInfoR.Enabled = True
            MessageBox.Show("再度、読込ボタンを押してください")
            Exit Sub
        End If

        s1 = frmMain.FM_SD.fncWaterLevelNowR

        If s1 = "OK" Then
            txtSenserInfo.Text = txtSenserInfo.Text & "◆水位：" & frmMain.FM_SD.R_WATER_LEVEL & vbCrLf
        Else
            btnSenserInfoR.Enabled = True
            MessageBox.Show("再度、読込ボタンを押してください")
            Exit Sub
        End If

        s1 = frmMain.FM_SD.fncBattLevelR

        If s1 = "OK" Then
            txtSenserInfo.Text = txtSenserInfo.Text & "◆電池電圧：" & frmMain.FM_SD.R_BAT_LEVEL & vbCrLf
        Else
            btnSenserInfoR.Enabled = True
            MessageBox.Show("再度、読込ボタンを押してください")
            Exit Sub
        End If

        ' Version "10" does not read the digital offset and gain. Instead FM_SD's fields are set
        ' to sign "+1", offset "0" and gain "1", and those values are printed.
        If frmMain.FM_SD.R_FIRM_VER = "10" Then
            frmMain.FM_SD.R_D_OFFSET_P = "+1"
            frmMain.FM_SD.R_D_OFFSET = "0"
            frmMain.FM_SD.R_D_GAIN = "1"
            txtSenserInfo.Text = txtSenserInfo.Text & "◆Dオフセット：" & "0" & vbCrLf
            txtSenserInfo.Text = txtSenserInfo.Text & "◆Dゲイン：" & "1" & vbCrLf
        Else
            s1 = frmMain.FM_SD.fncDoffsetpR

            If s1 = "OK" Then

            Else
                btnSenserInfoR.Enabled = True
                MessageBox.Show("再度、読込ボタンを押してください")
                Exit Sub
            End If

            s1 = frmMain.FM_SD.fncDoffsetR

            If s1 = "OK" Then
                ' The displayed offset is the magnitude times the sign from R_D_OFFSET_P; for
                ' example, "0.5" with "-1" shows -0.5.
                txtSenserInfo.Text = txtSenserInfo.Text & "◆Dオフセット：" & CDbl(frmMain.FM_SD.R_D_OFFSET) * CDbl(frmMain.FM_SD.R_D_OFFSET_P) & vbCrLf
            Else
                btnSenserInfoR.Enabled = True
                MessageBox.Show("再度、読込ボタンを押してください")
                Exit Sub
            End If

            s1 = frmMain.FM_SD.fncDgainR

            If s1 = "OK" Then
                txtSenserInfo.Text = txtSenserInfo.Text & "◆Dゲイン：" & frmMain.FM_SD.R_D_GAIN & vbCrLf
            Else
                btnSenserInfoR.Enabled = True
                MessageBox.Show("再度、読込ボタンを押してください")
                Exit Sub
            End If
        End If

        ' Creates the output folder under the shared application data path the first time it is
        ' needed.
        If System.IO.Directory.Exists(Application.CommonAppDataPath & "\SenserInfoData") = False Then
            ds1 = System.IO.Directory.CreateDirectory(Application.CommonAppDataPath & "\SenserInfoData")
        End If

        ' Pads the serial number to four characters, so "7" becomes "0007" and "123" becomes
        ' "0123". Longer values are kept as they are.
        If Len(frmMain.FM_SD.R_SERIAL_NO) = 1 Then
            serialText = "000" & frmMain.FM_SD.R_SERIAL_NO
        ElseIf Len(frmMain.FM_SD.R_SERIAL_NO) = 2 Then
            serialText = "00" & frmMain.FM_SD.R_SERIAL_NO
        ElseIf Len(frmMain.FM_SD.R_SERIAL_NO) = 3 Then
            serialText = "0" & frmMain.FM_SD.R_SERIAL_NO
        Else
            serialText = frmMain.FM_SD.R_SERIAL_NO
        End If

        ' WriteAllText replaces any earlier file for the same serial. Shift-JIS is used for the
        ' Japanese labels in the text.
        System.IO.File.WriteAllText(Application.CommonAppDataPath & "\SenserInfoData\" & serialText & ".txt",
                 txtSenserInfo.Text, System.Text.Encoding.GetEncoding("Shift-JIS"))

        MessageBox.Show("OK")

        btnSenserInfoR.Enabled = True

    End Sub

    ''' <summary>
    ''' Same pattern as btnZeroW_Click: pause sampling and let timSpanW_Click do the write on its
    ''' next tick.
    ''' </summary>
    Private Sub btnSpanW_Click(sender As Object, e As EventArgs) Handles btnSpanW.Click

        timNowSampling.Enabled = False
        timSpanW_Click.Enabled = True
        btnSpanW.Enabled = False

    End Sub
    ''' <summary>
    ''' Span counterpart of timZeroW_Click_Tick, with a 2.39 to 2.41 window and R_SPAN_AD as the
    ''' read-back; every exit path restarts sampling.
    ''' </summary>
    Private Sub timSpanW_Click_Tick(sender As Object, e As EventArgs) Handles timSpanW_Click.Tick


        Dim s1 As String

        ' Disabled first so the handler runs once and no tick fires while the prompts are open.
        timSpanW_Click.Enabled = False

        s1 = frmMain.FM_SD.fncVrefR

        If s1 = "OK" Then

            ' For example, 2.40 writes at once, while 2.45 asks first, and the default button is
            ' No.
            If frmMain.FM_SD.R_NOW_PRESS_V > 2.41 Or frmMain.FM_SD.R_NOW_PRESS_V < 2.39 Then
                If MessageBox.Show("2.4±0.01Vに入っていませんが書き込みますか？", "質問",
                MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation,
                MessageBoxDefaultButton.Button2) = DialogResult.No Then
                    btnSpanW.Enabled = True
                    timNowSampling.Enabled = True
                    Exit Sub
                End If
            End If

            s1 = frmMain.FM_SD.fncSpanNW(frmMain.FM_SD.R_NOW_PRESS_V)
            If s1 = "OK" Then
            Else
                MessageBox.Show("SPAN値書込 NG")
                btnSpanW.Enabled = True
                timNowSampling.Enabled = True
                Exit Sub
            End If

            s1 = frmMain.FM_SD.fncSpanAdR()
            If s1 = "OK" Then
                lblSpanW.Text = Format(CDbl(frmMain.FM_SD.R_SPAN_AD), "0.000000")
                MessageBox.Show("スパンを" & Format(CDbl(frmMain.FM_SD.R_SPAN_AD), "0.000000") & "Vに設定しました")
            Else
                MessageBox.Show("SPAN値読込 NG")
                btnSpanW.Enabled = True
                timNowSampling.Enabled = True
                Exit Sub
            End If

        Else
            MessageBox.Show("NG")
            btnSpanW.Enabled = True
            timNowSampling.Enabled = True
            Exit Sub
        End If

        btnSpanW.Enabled = True
        timNowSampling.Enabled = True

    End Sub

    ''' <summary>
    ''' Sends fncSoftSleep only after the pre-write check passes. The label shows either the sleep
    ''' result or the check's own result.
    ''' </summary>
    Private Sub btnSleep_Click(sender As Object, e As EventArgs) Handles btnSleep.Click

        btnSleep.Enabled = False

        lblSoftSleepOkNg.Text = ""

        Dim s1 As String

        s1 = frmMain.FM_SD.fncWriteBeforeChk

        If s1 = "OK" Then
            lblSoftSleepOkNg.Text = frmMain.FM_SD.fncSoftSleep
        Else
            lblSoftSleepOkNg.Text = s1
        End If

        btnSleep.Enabled = True

    End Sub

    Private Sub rdbDsOn_CheckedChanged(sender As Object, e As EventArgs) Handles rdbDsOn.CheckedChanged
        ' Unchecking On (by Off, the timer or closing) raises this too; only checking it sends.
        If rdbDsOn.Checked = False Then Exit Sub

        lblDsOnOkNg.Text = ""

        ' This shows the check result, and the next call runs the check again; the label is
        ' cleared and overwritten below.
        lblDsOnOkNg.Text = frmMain.FM_SD.fncWriteBeforeChk

        Dim S1 As String

        S1 = frmMain.FM_SD.fncWriteBeforeChk

        ' While DS-on is active, the tab, sleep, reconnect and total reset are blocked; timDsOn
        ' then repeats the send.
        If S1 = "OK" Then
            tabProductCheck.Enabled = False
            btnSleep.Enabled = False
            btnReconnect.Enabled = False
            timDsOn.Enabled = True

            lblDsOnOkNg.Text = ""
            If S1 = "OK" Then
                ' First send; timDsOn adds up to ten more before switching to Off.
                lblDsOnOkNg.Text = frmMain.FM_SD.fncDsOn
            Else
                lblDsOnOkNg.Text = S1
            End If

            btnTotalReset.Enabled = False
        Else
            lblDsOnOkNg.Text = S1
        End If

    End Sub
    ''' <summary>
    ''' Runs when Off is checked and also when it is unchecked. Both cases stop timDsOn, re-enable
    ''' the controls and reset DS_ON_CT.
    ''' </summary>
    Private Sub rdbDsOff_CheckedChanged(sender As Object, e As EventArgs) Handles rdbDsOff.CheckedChanged

        lblDsOnOkNg.Text = ""

        timDsOn.Enabled = False
        tabProductCheck.Enabled = True
        btnSleep.Enabled = True
        btnReconnect.Enabled = True
        btnTotalReset.Enabled = True
        DS_ON_CT = 0

    End Sub
    ''' <summary>
    ''' While DS_ON_CT is below 10, each tick runs the pre-write check and fncDsOn once and counts
    ''' the tick. The tick after the tenth checks Off, which stops this timer through
    ''' rdbDsOff_CheckedChanged.
    ''' </summary>
    Private Sub timDsOn_Tick(sender As Object, e As EventArgs) Handles timDsOn.Tick

        Dim S1 As String

        lblDsOnOkNg.Text = ""

        If DS_ON_CT < 10 Then

            S1 = frmMain.FM_SD.fncWriteBeforeChk

            If S1 = "OK" Then
                lblDsOnOkNg.Text = frmMain.FM_SD.fncDsOn
            Else
                lblDsOnOkNg.Text = S1
            End If
            DS_ON_CT = DS_ON_CT + 1
        Else
            rdbDsOff.Checked = True
        End If

    End Sub

    '微調整周り

    Private Sub btnMicroCalAuto_Click(sender As Object, e As EventArgs) Handles btnMicroCalAuto.Click

        Dim s1 As String
        Dim dblPrH As Double
        Dim dblPrL As Double
        Dim dblGain As Double
        Dim dblOffset As Double
        Dim rtn As Integer
        Dim lngCt1 As Long

        Me.txtMicroCalOffset.Text = ""
        Me.txtMicroCalGain.Text = ""


        ' The same six reads as starting sampling; they refresh R_SCALE_L and R_SCALE_H, which are
        ' used in the prompts and the fit.
        s1 = frmMain.FM_SD.fncReadBeforeChk

        If s1 = "OK" Then
        Else
            MessageBox.Show("NG もう一度自動調整を押してください")
            Exit Sub
        End If

        If frmMain.FM_SD.fncVrefR = "OK" Then
        Else
            MessageBox.Show("NG もう一度自動調整を押してください")
            Exit Sub
        End If

        If frmMain.FM_SD.fncSpanAdR = "OK" Then
        Else
            MessageBox.Show("NG もう一度自動調整を押してください")
            Exit Sub
        End If

        If frmMain.FM_SD.fncZeroAdR = "OK" Then
        Else
            MessageBox.Show("NG もう一度自動調整を押してください")
            Exit Sub
        End If

        If frmMain.FM_SD.fncScaleLNowR = "OK" Then
        Else
            MessageBox.Show("NG もう一度自動調整を押してください")
            Exit Sub
        End If

        If frmMain.FM_SD.fncScaleHNowR = "OK" Then
        Else
            MessageBox.Show("NG もう一度自動調整を押してください")
            Exit Sub
        End If

        ' The operator sets the pressure controller to the low scale value and presses OK; the
        ' pressure then read becomes dblPrL. Cancel ends with NG.
        rtn = MessageBox.Show("低圧の微調整をします。圧力コントローラの設定を「低圧　" & frmMain.FM_SD.R_SCALE_L & "(kPa）」にして、" & vbCrLf &
        "「圧力コントローラ出力が安定したら」　「OK」　を押してください。", "確認",
        MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)


        If rtn = vbOK Then
            s1 = frmMain.FM_SD.fncReadBeforeChk

            If s1 = "OK" Then
                s1 = frmMain.FM_SD.fncNowPress

                If s1 = "OK" Then
                    dblPrL = frmMain.FM_SD.R_NOW_PRESS_KPA
                Else
                    MessageBox.Show("NG もう一度自動調整を押してください")
                    Exit Sub
                End If

            Else
                MessageBox.Show("NG もう一度自動調整を押してください")
                Exit Sub
            End If

            ' Same step for the high scale value; the pressure read becomes dblPrH.
            rtn = MessageBox.Show("高圧の微調整をします。圧力コントローラの設定を低圧「" & frmMain.FM_SD.R_SCALE_H & "(kPa）」にして、" & vbCrLf &
"「圧力コントローラ出力が安定したら」　「OK」　を押してください。", "確認",
MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)

            If rtn = vbOK Then
                s1 = frmMain.FM_SD.fncReadBeforeChk

                If s1 = "OK" Then
                    s1 = frmMain.FM_SD.fncNowPress

                    If s1 = "OK" Then
                        dblPrH = frmMain.FM_SD.R_NOW_PRESS_KPA
                    Else
                        MessageBox.Show("NG もう一度自動調整を押してください")
                        Exit Sub
                    End If

                Else
                    MessageBox.Show("NG もう一度自動調整を押してください")
                    Exit Sub
                End If

            Else

                MessageBox.Show("NG もう一度自動調整を押してください")
                Exit Sub
            End If

        Else
            MessageBox.Show("NG もう一度自動調整を押してください")
            Exit Sub
        End If

        Dim dblScaleL As Double
        Dim dblScaleH As Double

        ' CDbl throws if either scale value is not numeric.
        dblScaleL = CDbl(frmMain.FM_SD.R_SCALE_L)
        dblScaleH = CDbl(frmMain.FM_SD.R_SCALE_H)

        ' The iteration starts from the identity line, offset 0 and gain 1.
        dblOffset = 0
        dblGain = 1

        ' Fixed-point iteration for the straight line through (dblPrL, dblScaleL) and (dblPrH,
        ' dblScaleH). It converges to gain = (ScaleH - ScaleL) / (PrH - PrL) and offset = ScaleL -
        ' PrL * gain, and it shrinks the error by PrL / PrH on each pass, so it settles only when
        ' |dblPrL| < |dblPrH|. Example: L=69, H=103, PrL=70, PrH=105 gives gain 34/35 = 0.971429
        ' and offset 1.0, because 70*0.971429+1 = 69 and 105*0.971429+1 = 103. With a factor of
        ' 0.667, 1000 passes is far more than enough.
        For lngCt1 = 1 To 1000

            dblOffset = dblScaleL - dblPrL * dblGain
            ' This is Double division, so dblPrH = 0 gives Infinity or NaN instead of an
            ' exception, and that value is then written to the sensor.
            dblGain = (dblScaleH - dblOffset) / dblPrH

        Next


        ' Writes the gain, then the offset sign, then the offset, each followed by a read-back.
        ' The sign and offset writes both receive the text of dblOffset.
        s1 = frmMain.FM_SD.fncDgainW(Trim(CStr(dblGain)))

        If s1 = "OK" Then
        Else
            MessageBox.Show("NG もう一度自動調整を押してください")
            Exit Sub
        End If

        s1 = frmMain.FM_SD.fncDgainR

        If s1 = "OK" Then
        Else
            MessageBox.Show("NG もう一度自動調整を押してください")
            Exit Sub
        End If

        s1 = frmMain.FM_SD.fncDoffsetpW(Trim(CStr(dblOffset)))

        If s1 = "OK" Then
        Else
            MessageBox.Show("NG もう一度自動調整を押してください")
            Exit Sub
        End If

        s1 = frmMain.FM_SD.fncDoffsetpR

        If s1 = "OK" Then
        Else
            MessageBox.Show("NG もう一度自動調整を押してください")
            Exit Sub
        End If

        s1 = frmMain.FM_SD.fncDoffsetW(Trim(CStr(dblOffset)))

        If s1 = "OK" Then
        Else
            MessageBox.Show("NG もう一度自動調整を押してください")
            Exit Sub
        End If

        s1 = frmMain.FM_SD.fncDoffsetR

        If s1 = "OK" Then
        Else
            MessageBox.Show("NG もう一度自動調整を押してください")
            Exit Sub
        End If

        MessageBox.Show("OK")

        ' The boxes are filled only after every write and read-back has succeeded.
        Me.txtMicroCalOffset.Text = CStr(dblOffset)
        Me.txtMicroCalGain.Text = CStr(dblGain)


    End Sub
    Private Sub timAutoCal_Tick(sender As Object, e As EventArgs) Handles timAutoCal.Tick

    End Sub


    ''' <summary>
    ''' Up to three fncBaudrateCheck attempts. "LO", "MD" and "HI" count as success; only the third
    ''' failure shows the warning, because int &gt; 2 holds only on the last pass.
    ''' </summary>
    Private Sub btnReconnect_Click(sender As Object, e As EventArgs) Handles btnReconnect.Click
        Dim int As Integer
        Dim okCount As Integer
        Dim ngCount As Integer
        Dim s1 As String

        s1 = ""

        Me.txtReconnect.Text = ""

        For int = 1 To 3

            s1 = frmMain.FM_SD.fncBaudrateCheck

            If s1 = "LO" Or s1 = "MD" Or s1 = "HI" Then
                Exit For
            Else
                If int > 2 Then
                    Me.txtReconnect.Text = "NG"
                    MessageBox.Show(
                        "センサの　「抜き差し」　をして、再度接続ボタンを押して下さい", "警告",
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            End If
        Next

        okCount = 0
        ngCount = 0

        ' For "HI" the connection loop is skipped. Otherwise it runs until six "OK" results or 101
        ' other results; the counts need not be consecutive.
        If s1 <> "HI" Then
            Do
                s1 = frmMain.FM_SD.fncCSConnectCheck()

                If s1 = "OK" Then
                    okCount = okCount + 1
                    If okCount > 5 Then
                        Exit Do
                    End If
                Else
                    ngCount = ngCount + 1
                    If ngCount > 100 Then
                        Me.txtReconnect.Text = "NG"
                        MessageBox.Show(
                "センサの　「抜き差し」　をして、再度接続ボタンを押して下さい", "警告",
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                        Exit Sub
                    End If
                End If

                ' About one second between checks (100 × 10 ms). DoEvents keeps the form painting
                ' and lets other handlers run meanwhile; in the worst case the loop takes about
                ' 105 seconds before giving up.
                For int = 1 To 100
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(10)
                Next
            Loop
        End If

        Me.txtReconnect.Text = "OK"
    End Sub

    Private Sub cmbWaterLevelW_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbWaterLevelW.SelectedIndexChanged

        ' Scale low is always reset to 69, and scale high follows the chosen level; for example,
        ' "10" gives 200. Text outside the list leaves scale high unchanged.
        txtScaleLW.Text = "69"

        If cmbWaterLevelW.Text = "0" Then
            txtScaleHW.Text = "103"
        ElseIf cmbWaterLevelW.Text = "2" Then
            txtScaleHW.Text = "120"
        ElseIf cmbWaterLevelW.Text = "5" Then
            txtScaleHW.Text = "150"
        ElseIf cmbWaterLevelW.Text = "10" Then
            txtScaleHW.Text = "200"
        ElseIf cmbWaterLevelW.Text = "20" Then
            txtScaleHW.Text = "300"
        ElseIf cmbWaterLevelW.Text = "30" Then
            txtScaleHW.Text = "400"
        ElseIf cmbWaterLevelW.Text = "50" Then
            txtScaleHW.Text = "600"
        End If


    End Sub


    ''' <summary>
    ''' "Up" lowers the number of decimals, stopping at 0.
    ''' </summary>
    Private Sub btnKetaUp_Click(sender As Object, e As EventArgs) Handles btnKetaUp.Click
        If NOW_PRESS_V_KETA = 0 Then

        Else
            NOW_PRESS_V_KETA = NOW_PRESS_V_KETA - 1
        End If
    End Sub
    Private Sub btnKetaDown_Click(sender As Object, e As EventArgs) Handles btnKetaDown.Click
        ' "Down" raises the number of decimals, stopping at 6, the last pattern in
        ' timNowSampling_Tick.
        If NOW_PRESS_V_KETA >= 6 Then

        Else
            NOW_PRESS_V_KETA = NOW_PRESS_V_KETA + 1
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation, with No as the default. On Yes it sends fncCtRstW after the pre-write
    ''' check, and the label shows that result or the check's result. The button is re-enabled on
    ''' every path.
    ''' </summary>
    Private Sub btnTotalReset_Click(sender As Object, e As EventArgs) Handles btnTotalReset.Click

        Dim n As DialogResult
        Dim s1 As String

        lblTotalReset.Text = ""

        n = MessageBox.Show("TOTAL CT リセットしますか？",
                        "確認",
                        MessageBoxButtons.YesNo,
                        MessageBoxIcon.Exclamation,
                        MessageBoxDefaultButton.Button2)

        If n = System.Windows.Forms.DialogResult.Yes Then

            lblTotalReset.Text = ""

            btnTotalReset.Enabled = False

            s1 = frmMain.FM_SD.fncWriteBeforeChk

            If s1 = "OK" Then
                lblTotalReset.Text = frmMain.FM_SD.fncCtRstW
            Else
                lblTotalReset.Text = s1
            End If

        End If

        btnTotalReset.Enabled = True

    End Sub

End Class
