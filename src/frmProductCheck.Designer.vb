<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProductCheck
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.timNowSampling = New System.Windows.Forms.Timer(Me.components)
        Me.tabProductCheck = New System.Windows.Forms.TabControl()
        Me.t1 = New System.Windows.Forms.TabPage()
        Me.txtVrefW = New System.Windows.Forms.TextBox()
        Me.txtScaleHW = New System.Windows.Forms.TextBox()
        Me.txtScaleLW = New System.Windows.Forms.TextBox()
        Me.txtSerW = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.btnAllW = New System.Windows.Forms.Button()
        Me.cmbWaterLevelW = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmbVer2W = New System.Windows.Forms.ComboBox()
        Me.cmbVer1W = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.t2 = New System.Windows.Forms.TabPage()
        Me.btnKetaDown = New System.Windows.Forms.Button()
        Me.btnKetaUp = New System.Windows.Forms.Button()
        Me.lblNowPressV = New System.Windows.Forms.Label()
        Me.btnSpanW = New System.Windows.Forms.Button()
        Me.lblSpanW = New System.Windows.Forms.Label()
        Me.btnZeroW = New System.Windows.Forms.Button()
        Me.btnNowSampleStop = New System.Windows.Forms.Button()
        Me.btnNowSampleStart = New System.Windows.Forms.Button()
        Me.lblZeroW = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.t4 = New System.Windows.Forms.TabPage()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtMicroCalGain = New System.Windows.Forms.TextBox()
        Me.txtMicroCalOffset = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.btnMicroCalAuto = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.t3 = New System.Windows.Forms.TabPage()
        Me.btnSenserInfoR = New System.Windows.Forms.Button()
        Me.txtSenserInfo = New System.Windows.Forms.TextBox()
        Me.btnSleep = New System.Windows.Forms.Button()
        Me.lblSoftSleepOkNg = New System.Windows.Forms.Label()
        Me.grpAdj = New System.Windows.Forms.GroupBox()
        Me.lblDsOnOkNg = New System.Windows.Forms.Label()
        Me.rdbDsOff = New System.Windows.Forms.RadioButton()
        Me.rdbDsOn = New System.Windows.Forms.RadioButton()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.timZeroW_Click = New System.Windows.Forms.Timer(Me.components)
        Me.timSpanW_Click = New System.Windows.Forms.Timer(Me.components)
        Me.timDsOn = New System.Windows.Forms.Timer(Me.components)
        Me.timAutoCal = New System.Windows.Forms.Timer(Me.components)
        Me.btnReconnect = New System.Windows.Forms.Button()
        Me.txtReconnect = New System.Windows.Forms.Label()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.btnTotalReset = New System.Windows.Forms.Button()
        Me.lblTotalReset = New System.Windows.Forms.Label()
        Me.timDS_ON5min = New System.Windows.Forms.Timer(Me.components)
        Me.Label9 = New System.Windows.Forms.Label()
        Me.tabProductCheck.SuspendLayout()
        Me.t1.SuspendLayout()
        Me.t2.SuspendLayout()
        Me.t4.SuspendLayout()
        Me.t3.SuspendLayout()
        Me.grpAdj.SuspendLayout()
        Me.SuspendLayout()
        '
        'timNowSampling
        '
        Me.timNowSampling.Interval = 500
        '
        'tabProductCheck
        '
        Me.tabProductCheck.Controls.Add(Me.t1)
        Me.tabProductCheck.Controls.Add(Me.t2)
        Me.tabProductCheck.Controls.Add(Me.t4)
        Me.tabProductCheck.Controls.Add(Me.t3)
        Me.tabProductCheck.Location = New System.Drawing.Point(3, 34)
        Me.tabProductCheck.Name = "tabProductCheck"
        Me.tabProductCheck.SelectedIndex = 0
        Me.tabProductCheck.Size = New System.Drawing.Size(618, 430)
        Me.tabProductCheck.TabIndex = 0
        '
        't1
        '
        Me.t1.Controls.Add(Me.txtVrefW)
        Me.t1.Controls.Add(Me.txtScaleHW)
        Me.t1.Controls.Add(Me.txtScaleLW)
        Me.t1.Controls.Add(Me.txtSerW)
        Me.t1.Controls.Add(Me.Label16)
        Me.t1.Controls.Add(Me.btnAllW)
        Me.t1.Controls.Add(Me.cmbWaterLevelW)
        Me.t1.Controls.Add(Me.Label14)
        Me.t1.Controls.Add(Me.Label12)
        Me.t1.Controls.Add(Me.Label10)
        Me.t1.Controls.Add(Me.Label7)
        Me.t1.Controls.Add(Me.cmbVer2W)
        Me.t1.Controls.Add(Me.cmbVer1W)
        Me.t1.Controls.Add(Me.Label8)
        Me.t1.Location = New System.Drawing.Point(4, 22)
        Me.t1.Name = "t1"
        Me.t1.Padding = New System.Windows.Forms.Padding(3)
        Me.t1.Size = New System.Drawing.Size(610, 404)
        Me.t1.TabIndex = 1
        Me.t1.Text = "センサ情報設定"
        Me.t1.UseVisualStyleBackColor = True
        '
        'txtVrefW
        '
        Me.txtVrefW.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtVrefW.Location = New System.Drawing.Point(341, 248)
        Me.txtVrefW.Name = "txtVrefW"
        Me.txtVrefW.Size = New System.Drawing.Size(120, 39)
        Me.txtVrefW.TabIndex = 47
        Me.txtVrefW.Text = "2.596"
        '
        'txtScaleHW
        '
        Me.txtScaleHW.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtScaleHW.Location = New System.Drawing.Point(341, 203)
        Me.txtScaleHW.Name = "txtScaleHW"
        Me.txtScaleHW.Size = New System.Drawing.Size(120, 39)
        Me.txtScaleHW.TabIndex = 46
        Me.txtScaleHW.Text = "103"
        '
        'txtScaleLW
        '
        Me.txtScaleLW.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtScaleLW.Location = New System.Drawing.Point(341, 158)
        Me.txtScaleLW.Name = "txtScaleLW"
        Me.txtScaleLW.Size = New System.Drawing.Size(120, 39)
        Me.txtScaleLW.TabIndex = 45
        Me.txtScaleLW.Text = "69"
        '
        'txtSerW
        '
        Me.txtSerW.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSerW.Location = New System.Drawing.Point(341, 66)
        Me.txtSerW.Name = "txtSerW"
        Me.txtSerW.Size = New System.Drawing.Size(120, 39)
        Me.txtSerW.TabIndex = 44
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label16.Location = New System.Drawing.Point(32, 254)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(131, 33)
        Me.Label16.TabIndex = 42
        Me.Label16.Text = "VREF(V)"
        '
        'btnAllW
        '
        Me.btnAllW.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnAllW.Location = New System.Drawing.Point(224, 308)
        Me.btnAllW.Name = "btnAllW"
        Me.btnAllW.Size = New System.Drawing.Size(237, 64)
        Me.btnAllW.TabIndex = 41
        Me.btnAllW.Text = "センサへ書込み"
        Me.btnAllW.UseVisualStyleBackColor = True
        '
        'cmbWaterLevelW
        '
        Me.cmbWaterLevelW.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbWaterLevelW.FormattingEnabled = True
        Me.cmbWaterLevelW.Location = New System.Drawing.Point(341, 111)
        Me.cmbWaterLevelW.Name = "cmbWaterLevelW"
        Me.cmbWaterLevelW.Size = New System.Drawing.Size(121, 41)
        Me.cmbWaterLevelW.TabIndex = 38
        Me.cmbWaterLevelW.Text = "0"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.Location = New System.Drawing.Point(25, 114)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(123, 33)
        Me.Label14.TabIndex = 37
        Me.Label14.Text = "水位(m)"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.Location = New System.Drawing.Point(25, 209)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(282, 33)
        Me.Label12.TabIndex = 35
        Me.Label12.Text = "スケール設定_H(kPa)"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Location = New System.Drawing.Point(25, 160)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(278, 33)
        Me.Label10.TabIndex = 33
        Me.Label10.Text = "スケール設定_L(kPa)"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(21, 66)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(297, 33)
        Me.Label7.TabIndex = 30
        Me.Label7.Text = "SERIAL(0000～9999)"
        '
        'cmbVer2W
        '
        Me.cmbVer2W.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbVer2W.FormattingEnabled = True
        Me.cmbVer2W.Location = New System.Drawing.Point(478, 19)
        Me.cmbVer2W.Name = "cmbVer2W"
        Me.cmbVer2W.Size = New System.Drawing.Size(121, 41)
        Me.cmbVer2W.TabIndex = 29
        Me.cmbVer2W.Text = "4"
        '
        'cmbVer1W
        '
        Me.cmbVer1W.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbVer1W.FormattingEnabled = True
        Me.cmbVer1W.Location = New System.Drawing.Point(341, 19)
        Me.cmbVer1W.Name = "cmbVer1W"
        Me.cmbVer1W.Size = New System.Drawing.Size(121, 41)
        Me.cmbVer1W.TabIndex = 28
        Me.cmbVer1W.Text = "1"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(22, 27)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(144, 33)
        Me.Label8.TabIndex = 26
        Me.Label8.Text = "VERSION"
        '
        't2
        '
        Me.t2.Controls.Add(Me.btnKetaDown)
        Me.t2.Controls.Add(Me.btnKetaUp)
        Me.t2.Controls.Add(Me.lblNowPressV)
        Me.t2.Controls.Add(Me.btnSpanW)
        Me.t2.Controls.Add(Me.lblSpanW)
        Me.t2.Controls.Add(Me.btnZeroW)
        Me.t2.Controls.Add(Me.btnNowSampleStop)
        Me.t2.Controls.Add(Me.btnNowSampleStart)
        Me.t2.Controls.Add(Me.lblZeroW)
        Me.t2.Controls.Add(Me.Label2)
        Me.t2.Controls.Add(Me.Label1)
        Me.t2.Controls.Add(Me.Label22)
        Me.t2.Location = New System.Drawing.Point(4, 22)
        Me.t2.Name = "t2"
        Me.t2.Padding = New System.Windows.Forms.Padding(3)
        Me.t2.Size = New System.Drawing.Size(610, 404)
        Me.t2.TabIndex = 0
        Me.t2.Text = "感度調整1"
        Me.t2.UseVisualStyleBackColor = True
        '
        'btnKetaDown
        '
        Me.btnKetaDown.Location = New System.Drawing.Point(490, 22)
        Me.btnKetaDown.Name = "btnKetaDown"
        Me.btnKetaDown.Size = New System.Drawing.Size(38, 20)
        Me.btnKetaDown.TabIndex = 38
        Me.btnKetaDown.Text = "↓"
        Me.btnKetaDown.UseVisualStyleBackColor = True
        '
        'btnKetaUp
        '
        Me.btnKetaUp.Location = New System.Drawing.Point(490, 3)
        Me.btnKetaUp.Name = "btnKetaUp"
        Me.btnKetaUp.Size = New System.Drawing.Size(38, 20)
        Me.btnKetaUp.TabIndex = 37
        Me.btnKetaUp.Text = "↑"
        Me.btnKetaUp.UseVisualStyleBackColor = True
        '
        'lblNowPressV
        '
        Me.lblNowPressV.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblNowPressV.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNowPressV.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblNowPressV.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNowPressV.Location = New System.Drawing.Point(312, 6)
        Me.lblNowPressV.Name = "lblNowPressV"
        Me.lblNowPressV.Size = New System.Drawing.Size(177, 38)
        Me.lblNowPressV.TabIndex = 25
        Me.lblNowPressV.Text = "STOP"
        '
        'btnSpanW
        '
        Me.btnSpanW.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSpanW.Location = New System.Drawing.Point(469, 194)
        Me.btnSpanW.Name = "btnSpanW"
        Me.btnSpanW.Size = New System.Drawing.Size(124, 43)
        Me.btnSpanW.TabIndex = 33
        Me.btnSpanW.Text = "設定"
        Me.btnSpanW.UseVisualStyleBackColor = True
        '
        'lblSpanW
        '
        Me.lblSpanW.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblSpanW.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSpanW.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblSpanW.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSpanW.Location = New System.Drawing.Point(312, 198)
        Me.lblSpanW.Name = "lblSpanW"
        Me.lblSpanW.Size = New System.Drawing.Size(141, 38)
        Me.lblSpanW.TabIndex = 32
        Me.lblSpanW.Text = "-"
        '
        'btnZeroW
        '
        Me.btnZeroW.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnZeroW.Location = New System.Drawing.Point(469, 125)
        Me.btnZeroW.Name = "btnZeroW"
        Me.btnZeroW.Size = New System.Drawing.Size(124, 43)
        Me.btnZeroW.TabIndex = 31
        Me.btnZeroW.Text = "設定"
        Me.btnZeroW.UseVisualStyleBackColor = True
        '
        'btnNowSampleStop
        '
        Me.btnNowSampleStop.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnNowSampleStop.Location = New System.Drawing.Point(312, 54)
        Me.btnNowSampleStop.Name = "btnNowSampleStop"
        Me.btnNowSampleStop.Size = New System.Drawing.Size(254, 44)
        Me.btnNowSampleStop.TabIndex = 30
        Me.btnNowSampleStop.Text = "サンプリング停止"
        Me.btnNowSampleStop.UseVisualStyleBackColor = True
        '
        'btnNowSampleStart
        '
        Me.btnNowSampleStart.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnNowSampleStart.Location = New System.Drawing.Point(11, 54)
        Me.btnNowSampleStart.Name = "btnNowSampleStart"
        Me.btnNowSampleStart.Size = New System.Drawing.Size(254, 44)
        Me.btnNowSampleStart.TabIndex = 29
        Me.btnNowSampleStart.Text = "サンプリング開始"
        Me.btnNowSampleStart.UseVisualStyleBackColor = True
        '
        'lblZeroW
        '
        Me.lblZeroW.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblZeroW.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblZeroW.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblZeroW.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblZeroW.Location = New System.Drawing.Point(312, 125)
        Me.lblZeroW.Name = "lblZeroW"
        Me.lblZeroW.Size = New System.Drawing.Size(141, 37)
        Me.lblZeroW.TabIndex = 28
        Me.lblZeroW.Text = "-"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 203)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(261, 33)
        Me.Label2.TabIndex = 27
        Me.Label2.Text = "◆スパン設定値[V]"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 129)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(300, 33)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "◆オフセット設定値[V]"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label22.Location = New System.Drawing.Point(6, 7)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(243, 33)
        Me.Label22.TabIndex = 24
        Me.Label22.Text = "◆現在の圧力[V]"
        '
        't4
        '
        Me.t4.Controls.Add(Me.Label6)
        Me.t4.Controls.Add(Me.Label5)
        Me.t4.Controls.Add(Me.txtMicroCalGain)
        Me.t4.Controls.Add(Me.txtMicroCalOffset)
        Me.t4.Controls.Add(Me.Label11)
        Me.t4.Controls.Add(Me.btnMicroCalAuto)
        Me.t4.Controls.Add(Me.Label4)
        Me.t4.Controls.Add(Me.Label3)
        Me.t4.Location = New System.Drawing.Point(4, 22)
        Me.t4.Name = "t4"
        Me.t4.Padding = New System.Windows.Forms.Padding(3)
        Me.t4.Size = New System.Drawing.Size(610, 404)
        Me.t4.TabIndex = 3
        Me.t4.Text = "感度調整2(微調整)"
        Me.t4.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(518, 266)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(79, 33)
        Me.Label6.TabIndex = 65
        Me.Label6.Text = "（倍）"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(211, 266)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(97, 33)
        Me.Label5.TabIndex = 64
        Me.Label5.Text = "（kPa）"
        '
        'txtMicroCalGain
        '
        Me.txtMicroCalGain.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMicroCalGain.Location = New System.Drawing.Point(336, 260)
        Me.txtMicroCalGain.Name = "txtMicroCalGain"
        Me.txtMicroCalGain.Size = New System.Drawing.Size(176, 39)
        Me.txtMicroCalGain.TabIndex = 63
        Me.txtMicroCalGain.Text = "-"
        '
        'txtMicroCalOffset
        '
        Me.txtMicroCalOffset.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMicroCalOffset.Location = New System.Drawing.Point(29, 260)
        Me.txtMicroCalOffset.Name = "txtMicroCalOffset"
        Me.txtMicroCalOffset.Size = New System.Drawing.Size(176, 39)
        Me.txtMicroCalOffset.TabIndex = 62
        Me.txtMicroCalOffset.Text = "-"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.Location = New System.Drawing.Point(3, 60)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(207, 33)
        Me.Label11.TabIndex = 60
        Me.Label11.Text = "◆感度微調整"
        '
        'btnMicroCalAuto
        '
        Me.btnMicroCalAuto.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMicroCalAuto.Location = New System.Drawing.Point(52, 126)
        Me.btnMicroCalAuto.Name = "btnMicroCalAuto"
        Me.btnMicroCalAuto.Size = New System.Drawing.Size(168, 48)
        Me.btnMicroCalAuto.TabIndex = 51
        Me.btnMicroCalAuto.Text = "自動調整"
        Me.btnMicroCalAuto.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(330, 224)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 33)
        Me.Label4.TabIndex = 48
        Me.Label4.Text = "ゲイン"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(23, 224)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(130, 33)
        Me.Label3.TabIndex = 46
        Me.Label3.Text = "オフセット"
        '
        't3
        '
        Me.t3.Controls.Add(Me.btnSenserInfoR)
        Me.t3.Controls.Add(Me.txtSenserInfo)
        Me.t3.Location = New System.Drawing.Point(4, 22)
        Me.t3.Name = "t3"
        Me.t3.Padding = New System.Windows.Forms.Padding(3)
        Me.t3.Size = New System.Drawing.Size(610, 404)
        Me.t3.TabIndex = 2
        Me.t3.Text = "センサ情報確認"
        Me.t3.UseVisualStyleBackColor = True
        '
        'btnSenserInfoR
        '
        Me.btnSenserInfoR.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSenserInfoR.Location = New System.Drawing.Point(347, 350)
        Me.btnSenserInfoR.Name = "btnSenserInfoR"
        Me.btnSenserInfoR.Size = New System.Drawing.Size(257, 48)
        Me.btnSenserInfoR.TabIndex = 31
        Me.btnSenserInfoR.Text = "センサ情報読込"
        Me.btnSenserInfoR.UseVisualStyleBackColor = True
        '
        'txtSenserInfo
        '
        Me.txtSenserInfo.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSenserInfo.Location = New System.Drawing.Point(6, 3)
        Me.txtSenserInfo.Multiline = True
        Me.txtSenserInfo.Name = "txtSenserInfo"
        Me.txtSenserInfo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSenserInfo.Size = New System.Drawing.Size(598, 341)
        Me.txtSenserInfo.TabIndex = 0
        '
        'btnSleep
        '
        Me.btnSleep.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSleep.Location = New System.Drawing.Point(627, 56)
        Me.btnSleep.Name = "btnSleep"
        Me.btnSleep.Size = New System.Drawing.Size(171, 48)
        Me.btnSleep.TabIndex = 30
        Me.btnSleep.Text = "強制ｽﾘｰﾌﾟ"
        Me.btnSleep.UseVisualStyleBackColor = True
        '
        'lblSoftSleepOkNg
        '
        Me.lblSoftSleepOkNg.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblSoftSleepOkNg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSoftSleepOkNg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblSoftSleepOkNg.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSoftSleepOkNg.Location = New System.Drawing.Point(817, 57)
        Me.lblSoftSleepOkNg.Name = "lblSoftSleepOkNg"
        Me.lblSoftSleepOkNg.Size = New System.Drawing.Size(72, 47)
        Me.lblSoftSleepOkNg.TabIndex = 31
        Me.lblSoftSleepOkNg.Text = "OK"
        '
        'grpAdj
        '
        Me.grpAdj.Controls.Add(Me.Label9)
        Me.grpAdj.Controls.Add(Me.lblDsOnOkNg)
        Me.grpAdj.Controls.Add(Me.rdbDsOff)
        Me.grpAdj.Controls.Add(Me.rdbDsOn)
        Me.grpAdj.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpAdj.Location = New System.Drawing.Point(627, 127)
        Me.grpAdj.Name = "grpAdj"
        Me.grpAdj.Size = New System.Drawing.Size(280, 136)
        Me.grpAdj.TabIndex = 33
        Me.grpAdj.TabStop = False
        Me.grpAdj.Text = "調整ﾓｰﾄﾞ　DS_ON"
        '
        'lblDsOnOkNg
        '
        Me.lblDsOnOkNg.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblDsOnOkNg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDsOnOkNg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblDsOnOkNg.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDsOnOkNg.Location = New System.Drawing.Point(190, 56)
        Me.lblDsOnOkNg.Name = "lblDsOnOkNg"
        Me.lblDsOnOkNg.Size = New System.Drawing.Size(72, 47)
        Me.lblDsOnOkNg.TabIndex = 42
        Me.lblDsOnOkNg.Text = "OK"
        '
        'rdbDsOff
        '
        Me.rdbDsOff.AutoSize = True
        Me.rdbDsOff.Checked = True
        Me.rdbDsOff.Location = New System.Drawing.Point(20, 81)
        Me.rdbDsOff.Name = "rdbDsOff"
        Me.rdbDsOff.Size = New System.Drawing.Size(76, 37)
        Me.rdbDsOff.TabIndex = 41
        Me.rdbDsOff.TabStop = True
        Me.rdbDsOff.Text = "Off"
        Me.rdbDsOff.UseVisualStyleBackColor = True
        '
        'rdbDsOn
        '
        Me.rdbDsOn.AutoSize = True
        Me.rdbDsOn.Location = New System.Drawing.Point(20, 38)
        Me.rdbDsOn.Name = "rdbDsOn"
        Me.rdbDsOn.Size = New System.Drawing.Size(72, 37)
        Me.rdbDsOn.TabIndex = 40
        Me.rdbDsOn.Text = "On"
        Me.rdbDsOn.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(921, 24)
        Me.MenuStrip1.TabIndex = 35
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'timZeroW_Click
        '
        Me.timZeroW_Click.Interval = 1000
        '
        'timSpanW_Click
        '
        Me.timSpanW_Click.Interval = 1000
        '
        'timDsOn
        '
        Me.timDsOn.Interval = 30000
        '
        'timAutoCal
        '
        Me.timAutoCal.Interval = 500
        '
        'btnReconnect
        '
        Me.btnReconnect.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnReconnect.Location = New System.Drawing.Point(647, 294)
        Me.btnReconnect.Name = "btnReconnect"
        Me.btnReconnect.Size = New System.Drawing.Size(155, 59)
        Me.btnReconnect.TabIndex = 36
        Me.btnReconnect.Text = "再接続"
        Me.btnReconnect.UseVisualStyleBackColor = True
        '
        'txtReconnect
        '
        Me.txtReconnect.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.txtReconnect.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtReconnect.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtReconnect.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtReconnect.Location = New System.Drawing.Point(817, 306)
        Me.txtReconnect.Name = "txtReconnect"
        Me.txtReconnect.Size = New System.Drawing.Size(72, 47)
        Me.txtReconnect.TabIndex = 43
        '
        'btnTotalReset
        '
        Me.btnTotalReset.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnTotalReset.Location = New System.Drawing.Point(647, 394)
        Me.btnTotalReset.Name = "btnTotalReset"
        Me.btnTotalReset.Size = New System.Drawing.Size(155, 57)
        Me.btnTotalReset.TabIndex = 44
        Me.btnTotalReset.Text = "TOTAL CT" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "リセット"
        Me.btnTotalReset.UseVisualStyleBackColor = True
        '
        'lblTotalReset
        '
        Me.lblTotalReset.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblTotalReset.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTotalReset.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblTotalReset.Font = New System.Drawing.Font("MS UI Gothic", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTotalReset.Location = New System.Drawing.Point(817, 404)
        Me.lblTotalReset.Name = "lblTotalReset"
        Me.lblTotalReset.Size = New System.Drawing.Size(72, 47)
        Me.lblTotalReset.TabIndex = 45
        '
        'timDS_ON5min
        '
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(134, 112)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(127, 16)
        Me.Label9.TabIndex = 43
        Me.Label9.Text = "5分で自動的にOff"
        '
        'frmProductCheck
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(921, 471)
        Me.Controls.Add(Me.lblTotalReset)
        Me.Controls.Add(Me.btnTotalReset)
        Me.Controls.Add(Me.txtReconnect)
        Me.Controls.Add(Me.btnReconnect)
        Me.Controls.Add(Me.grpAdj)
        Me.Controls.Add(Me.lblSoftSleepOkNg)
        Me.Controls.Add(Me.btnSleep)
        Me.Controls.Add(Me.tabProductCheck)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmProductCheck"
        Me.Text = "出荷時　製造用"
        Me.tabProductCheck.ResumeLayout(False)
        Me.t1.ResumeLayout(False)
        Me.t1.PerformLayout()
        Me.t2.ResumeLayout(False)
        Me.t2.PerformLayout()
        Me.t4.ResumeLayout(False)
        Me.t4.PerformLayout()
        Me.t3.ResumeLayout(False)
        Me.t3.PerformLayout()
        Me.grpAdj.ResumeLayout(False)
        Me.grpAdj.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents timNowSampling As System.Windows.Forms.Timer
    Friend WithEvents tabProductCheck As System.Windows.Forms.TabControl
    Friend WithEvents t2 As System.Windows.Forms.TabPage
    Friend WithEvents btnSpanW As System.Windows.Forms.Button
    Friend WithEvents lblSpanW As System.Windows.Forms.Label
    Friend WithEvents btnZeroW As System.Windows.Forms.Button
    Friend WithEvents btnNowSampleStop As System.Windows.Forms.Button
    Friend WithEvents btnNowSampleStart As System.Windows.Forms.Button
    Friend WithEvents lblZeroW As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblNowPressV As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents t1 As System.Windows.Forms.TabPage
    Friend WithEvents t3 As System.Windows.Forms.TabPage
    Friend WithEvents t4 As System.Windows.Forms.TabPage
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnSleep As System.Windows.Forms.Button
    Friend WithEvents lblSoftSleepOkNg As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents btnAllW As System.Windows.Forms.Button
    Friend WithEvents cmbWaterLevelW As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbVer2W As System.Windows.Forms.ComboBox
    Friend WithEvents cmbVer1W As System.Windows.Forms.ComboBox
    Friend WithEvents grpAdj As System.Windows.Forms.GroupBox
    Friend WithEvents rdbDsOff As System.Windows.Forms.RadioButton
    Friend WithEvents rdbDsOn As System.Windows.Forms.RadioButton
    Friend WithEvents txtVrefW As System.Windows.Forms.TextBox
    Friend WithEvents txtScaleHW As System.Windows.Forms.TextBox
    Friend WithEvents txtScaleLW As System.Windows.Forms.TextBox
    Friend WithEvents txtSerW As System.Windows.Forms.TextBox
    Friend WithEvents lblDsOnOkNg As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents timZeroW_Click As System.Windows.Forms.Timer
    Friend WithEvents btnSenserInfoR As System.Windows.Forms.Button
    Friend WithEvents txtSenserInfo As System.Windows.Forms.TextBox
    Friend WithEvents timSpanW_Click As System.Windows.Forms.Timer
    Friend WithEvents timDsOn As System.Windows.Forms.Timer
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents btnMicroCalAuto As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents timAutoCal As System.Windows.Forms.Timer
    Friend WithEvents txtMicroCalGain As System.Windows.Forms.TextBox
    Friend WithEvents txtMicroCalOffset As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnReconnect As System.Windows.Forms.Button
    Friend WithEvents txtReconnect As System.Windows.Forms.Label
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents btnKetaDown As System.Windows.Forms.Button
    Friend WithEvents btnKetaUp As System.Windows.Forms.Button
    Friend WithEvents btnTotalReset As System.Windows.Forms.Button
    Friend WithEvents lblTotalReset As System.Windows.Forms.Label
    Friend WithEvents timDS_ON5min As System.Windows.Forms.Timer
    Friend WithEvents Label9 As System.Windows.Forms.Label
End Class
