Partial Class frmSettingDetail
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム　デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.lblNowPressV = New System.Windows.Forms.Label()
        Me.lblNowPressKpa = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.btnNowSampleStop = New System.Windows.Forms.Button()
        Me.lblNowTemp = New System.Windows.Forms.Label()
        Me.btnNowSampleStart = New System.Windows.Forms.Button()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.grpMesure = New System.Windows.Forms.GroupBox()
        Me.lblMesStartOkNg = New System.Windows.Forms.Label()
        Me.lblMesStopOkNg = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.btnMesStop = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.btnMesStart = New System.Windows.Forms.Button()
        Me.pnlWrite = New System.Windows.Forms.Panel()
        Me.lblTiten1_20_CtOkNg = New System.Windows.Forms.Label()
        Me.btnTiten1_20_CtW = New System.Windows.Forms.Button()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txtTiten1_20_CtW = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.dtpStartymd = New System.Windows.Forms.DateTimePicker()
        Me.txtTiten1_20W = New System.Windows.Forms.TextBox()
        Me.lblDoffsetOkNg = New System.Windows.Forms.Label()
        Me.lblDgainOkNg = New System.Windows.Forms.Label()
        Me.btnDoffsetW = New System.Windows.Forms.Button()
        Me.btnDgainW = New System.Windows.Forms.Button()
        Me.txtDoffsetW = New System.Windows.Forms.TextBox()
        Me.txtDgainW = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.adfefe = New System.Windows.Forms.Label()
        Me.txtSpanNW = New System.Windows.Forms.TextBox()
        Me.txtZeroNW = New System.Windows.Forms.TextBox()
        Me.lblSpanNOkNg = New System.Windows.Forms.Label()
        Me.lblZeroNOkNg = New System.Windows.Forms.Label()
        Me.btnSpanNW = New System.Windows.Forms.Button()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.btnZeroNW = New System.Windows.Forms.Button()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.rdbDsOff = New System.Windows.Forms.RadioButton()
        Me.rdbDsOn = New System.Windows.Forms.RadioButton()
        Me.lblSoftSleepOkNg = New System.Windows.Forms.Label()
        Me.btnSleep = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cmbWaterLevelW = New System.Windows.Forms.ComboBox()
        Me.lblWaterLevelOkNg = New System.Windows.Forms.Label()
        Me.btnWaterLevelW = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblSoftResetOkNg = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btnSoftReset = New System.Windows.Forms.Button()
        Me.txtVrefW = New System.Windows.Forms.TextBox()
        Me.lblVrefOkNg = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.btnVrefW = New System.Windows.Forms.Button()
        Me.txtScaleHW = New System.Windows.Forms.TextBox()
        Me.txtScaleLW = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btnScaleHW = New System.Windows.Forms.Button()
        Me.lblScaleHOkNg = New System.Windows.Forms.Label()
        Me.lblTiten2OkNg = New System.Windows.Forms.Label()
        Me.btnTiten2W = New System.Windows.Forms.Button()
        Me.cmbTiten2W = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblSpanOkNg = New System.Windows.Forms.Label()
        Me.lblZeroOkNg = New System.Windows.Forms.Label()
        Me.btnScaleLW = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblScaleLOkNg = New System.Windows.Forms.Label()
        Me.lblIntervalOkNg = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cmbIntervalW = New System.Windows.Forms.ComboBox()
        Me.btnIntervalW = New System.Windows.Forms.Button()
        Me.btnPreheatW = New System.Windows.Forms.Button()
        Me.lblPreheatOkNg = New System.Windows.Forms.Label()
        Me.cmbPreheatW = New System.Windows.Forms.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.lblReserveOkNg = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.btnReserveW = New System.Windows.Forms.Button()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.cmbReseveMiniteW = New System.Windows.Forms.ComboBox()
        Me.cmbReseveFlagW = New System.Windows.Forms.ComboBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.cmbReseveHourW = New System.Windows.Forms.ComboBox()
        Me.btnNowTimeW = New System.Windows.Forms.Button()
        Me.lblNowTimeOkNg = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txtNowMonthW = New System.Windows.Forms.TextBox()
        Me.txtNowYearW = New System.Windows.Forms.TextBox()
        Me.txtNowdayW = New System.Windows.Forms.TextBox()
        Me.txtNowHourW = New System.Windows.Forms.TextBox()
        Me.txtNowMiniteW = New System.Windows.Forms.TextBox()
        Me.txtNowSecW = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.btnTiten1W = New System.Windows.Forms.Button()
        Me.lblTiten1OkNg = New System.Windows.Forms.Label()
        Me.cmbTiten1W = New System.Windows.Forms.ComboBox()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.lblCtRstOkNg = New System.Windows.Forms.Label()
        Me.btnCtRstW = New System.Windows.Forms.Button()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.lblDsOnOkNg = New System.Windows.Forms.Label()
        Me.lblKyouseiCtOkNg = New System.Windows.Forms.Label()
        Me.cmbKyouseiCtW = New System.Windows.Forms.ComboBox()
        Me.txtKyouseiCtW = New System.Windows.Forms.TextBox()
        Me.lblSpanW = New System.Windows.Forms.Label()
        Me.lblZeroW = New System.Windows.Forms.Label()
        Me.btnKyouseiCtW = New System.Windows.Forms.Button()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.btnDsOn = New System.Windows.Forms.Button()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.lblSerOkNg = New System.Windows.Forms.Label()
        Me.btnSerW = New System.Windows.Forms.Button()
        Me.txtSerW = New System.Windows.Forms.TextBox()
        Me.lblVerOkNg = New System.Windows.Forms.Label()
        Me.cmbVer2W = New System.Windows.Forms.ComboBox()
        Me.cmbVer1W = New System.Windows.Forms.ComboBox()
        Me.btnVerW = New System.Windows.Forms.Button()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.btnSpanW = New System.Windows.Forms.Button()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.btnZeroW = New System.Windows.Forms.Button()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.pnlRead = New System.Windows.Forms.Panel()
        Me.lblTiten_20R = New System.Windows.Forms.Label()
        Me.lblDgain = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.lblDoffset = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.lblBatLevel = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lblWaterLevelR = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label130 = New System.Windows.Forms.Label()
        Me.lblRtcSetDate = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lblMesureStop = New System.Windows.Forms.Label()
        Me.lblMesureStart = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblVrefR = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblScaleHR = New System.Windows.Forms.Label()
        Me.btnCSConnect = New System.Windows.Forms.Button()
        Me.lblCSConnect = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblTiten2R = New System.Windows.Forms.Label()
        Me.lblSpanR = New System.Windows.Forms.Label()
        Me.lblZeroR = New System.Windows.Forms.Label()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.lblTotalCtR = New System.Windows.Forms.Label()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.lblScaleLR = New System.Windows.Forms.Label()
        Me.lblPreheatR = New System.Windows.Forms.Label()
        Me.lblIntervalR = New System.Windows.Forms.Label()
        Me.lblBatR = New System.Windows.Forms.Label()
        Me.Label110 = New System.Windows.Forms.Label()
        Me.Label111 = New System.Windows.Forms.Label()
        Me.lblNowMemoryR = New System.Windows.Forms.Label()
        Me.lblMesCtR = New System.Windows.Forms.Label()
        Me.lblStatesR = New System.Windows.Forms.Label()
        Me.lblReserveR = New System.Windows.Forms.Label()
        Me.Label116 = New System.Windows.Forms.Label()
        Me.lblNowTimeR = New System.Windows.Forms.Label()
        Me.Label118 = New System.Windows.Forms.Label()
        Me.lblTitenR = New System.Windows.Forms.Label()
        Me.Label120 = New System.Windows.Forms.Label()
        Me.Label121 = New System.Windows.Forms.Label()
        Me.lblSerR = New System.Windows.Forms.Label()
        Me.Label123 = New System.Windows.Forms.Label()
        Me.Label124 = New System.Windows.Forms.Label()
        Me.lblVerR = New System.Windows.Forms.Label()
        Me.Label126 = New System.Windows.Forms.Label()
        Me.btnSenserSettingRead = New System.Windows.Forms.Button()
        Me.Label127 = New System.Windows.Forms.Label()
        Me.Label128 = New System.Windows.Forms.Label()
        Me.Label129 = New System.Windows.Forms.Label()
        Me.srlSenser = New System.IO.Ports.SerialPort(Me.components)
        Me.timNowSampling = New System.Windows.Forms.Timer(Me.components)
        Me.pnlSave = New System.Windows.Forms.Panel()
        Me.lblSaveStopKind = New System.Windows.Forms.Label()
        Me.lblSaveMesCount = New System.Windows.Forms.Label()
        Me.lblSaveScale = New System.Windows.Forms.Label()
        Me.lblSavePreheat = New System.Windows.Forms.Label()
        Me.lblSaveInterval = New System.Windows.Forms.Label()
        Me.lblSaveStopDateTime = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.lblSaveStartDateTime = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.cmbSaveEprSelect = New System.Windows.Forms.ComboBox()
        Me.btnSaveData = New System.Windows.Forms.Button()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.timNowTimer = New System.Windows.Forms.Timer(Me.components)
        Me.lstLog = New System.Windows.Forms.ListBox()
        Me.btnListDataSave = New System.Windows.Forms.Button()
        Me.timDsOn = New System.Windows.Forms.Timer(Me.components)
        Me.Label19 = New System.Windows.Forms.Label()
        Me.btnHensuR = New System.Windows.Forms.Button()
        Me.GroupBox7.SuspendLayout()
        Me.grpMesure.SuspendLayout()
        Me.pnlWrite.SuspendLayout()
        Me.pnlRead.SuspendLayout()
        Me.pnlSave.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.lblNowPressV)
        Me.GroupBox7.Controls.Add(Me.lblNowPressKpa)
        Me.GroupBox7.Controls.Add(Me.Label3)
        Me.GroupBox7.Controls.Add(Me.Label87)
        Me.GroupBox7.Controls.Add(Me.btnNowSampleStop)
        Me.GroupBox7.Controls.Add(Me.lblNowTemp)
        Me.GroupBox7.Controls.Add(Me.btnNowSampleStart)
        Me.GroupBox7.Controls.Add(Me.Label37)
        Me.GroupBox7.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox7.Location = New System.Drawing.Point(12, 0)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(279, 148)
        Me.GroupBox7.TabIndex = 143
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "現在の温度,圧力読込(5sｻﾝﾌﾟﾘﾝｸﾞ)"
        '
        'lblNowPressV
        '
        Me.lblNowPressV.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblNowPressV.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNowPressV.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblNowPressV.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNowPressV.Location = New System.Drawing.Point(163, 84)
        Me.lblNowPressV.Name = "lblNowPressV"
        Me.lblNowPressV.Size = New System.Drawing.Size(92, 20)
        Me.lblNowPressV.TabIndex = 6
        Me.lblNowPressV.Text = "2.400"
        '
        'lblNowPressKpa
        '
        Me.lblNowPressKpa.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblNowPressKpa.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNowPressKpa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblNowPressKpa.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNowPressKpa.Location = New System.Drawing.Point(163, 53)
        Me.lblNowPressKpa.Name = "lblNowPressKpa"
        Me.lblNowPressKpa.Size = New System.Drawing.Size(92, 20)
        Me.lblNowPressKpa.TabIndex = 4
        Me.lblNowPressKpa.Text = "120.000"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(20, 57)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 16)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "現在の圧力[kPa]"
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Location = New System.Drawing.Point(20, 88)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(105, 16)
        Me.Label87.TabIndex = 5
        Me.Label87.Text = "現在の圧力[V]"
        '
        'btnNowSampleStop
        '
        Me.btnNowSampleStop.Location = New System.Drawing.Point(194, 118)
        Me.btnNowSampleStop.Name = "btnNowSampleStop"
        Me.btnNowSampleStop.Size = New System.Drawing.Size(61, 24)
        Me.btnNowSampleStop.TabIndex = 5
        Me.btnNowSampleStop.Text = "停止"
        Me.btnNowSampleStop.UseVisualStyleBackColor = True
        '
        'lblNowTemp
        '
        Me.lblNowTemp.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblNowTemp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNowTemp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblNowTemp.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNowTemp.Location = New System.Drawing.Point(163, 26)
        Me.lblNowTemp.Name = "lblNowTemp"
        Me.lblNowTemp.Size = New System.Drawing.Size(92, 20)
        Me.lblNowTemp.TabIndex = 2
        Me.lblNowTemp.Text = "25"
        '
        'btnNowSampleStart
        '
        Me.btnNowSampleStart.Location = New System.Drawing.Point(127, 118)
        Me.btnNowSampleStart.Name = "btnNowSampleStart"
        Me.btnNowSampleStart.Size = New System.Drawing.Size(61, 24)
        Me.btnNowSampleStart.TabIndex = 4
        Me.btnNowSampleStart.Text = "開始"
        Me.btnNowSampleStart.UseVisualStyleBackColor = True
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(20, 30)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(111, 16)
        Me.Label37.TabIndex = 1
        Me.Label37.Text = "現在の温度[℃]"
        '
        'grpMesure
        '
        Me.grpMesure.Controls.Add(Me.lblMesStartOkNg)
        Me.grpMesure.Controls.Add(Me.lblMesStopOkNg)
        Me.grpMesure.Controls.Add(Me.Label16)
        Me.grpMesure.Controls.Add(Me.btnMesStop)
        Me.grpMesure.Controls.Add(Me.Label17)
        Me.grpMesure.Controls.Add(Me.btnMesStart)
        Me.grpMesure.Location = New System.Drawing.Point(47, 826)
        Me.grpMesure.Name = "grpMesure"
        Me.grpMesure.Size = New System.Drawing.Size(401, 78)
        Me.grpMesure.TabIndex = 144
        Me.grpMesure.TabStop = False
        Me.grpMesure.Text = "測定　開始・停止"
        Me.grpMesure.Visible = False
        '
        'lblMesStartOkNg
        '
        Me.lblMesStartOkNg.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblMesStartOkNg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMesStartOkNg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblMesStartOkNg.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMesStartOkNg.Location = New System.Drawing.Point(111, 46)
        Me.lblMesStartOkNg.Name = "lblMesStartOkNg"
        Me.lblMesStartOkNg.Size = New System.Drawing.Size(272, 20)
        Me.lblMesStartOkNg.TabIndex = 143
        '
        'lblMesStopOkNg
        '
        Me.lblMesStopOkNg.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblMesStopOkNg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMesStopOkNg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblMesStopOkNg.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMesStopOkNg.Location = New System.Drawing.Point(111, 19)
        Me.lblMesStopOkNg.Name = "lblMesStopOkNg"
        Me.lblMesStopOkNg.Size = New System.Drawing.Size(271, 20)
        Me.lblMesStopOkNg.TabIndex = 142
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(9, 22)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(29, 12)
        Me.Label16.TabIndex = 87
        Me.Label16.Text = "停止"
        '
        'btnMesStop
        '
        Me.btnMesStop.Location = New System.Drawing.Point(55, 18)
        Me.btnMesStop.Name = "btnMesStop"
        Me.btnMesStop.Size = New System.Drawing.Size(51, 21)
        Me.btnMesStop.TabIndex = 93
        Me.btnMesStop.Text = "SEND"
        Me.btnMesStop.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(10, 50)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(29, 12)
        Me.Label17.TabIndex = 94
        Me.Label17.Text = "開始"
        '
        'btnMesStart
        '
        Me.btnMesStart.Location = New System.Drawing.Point(55, 45)
        Me.btnMesStart.Name = "btnMesStart"
        Me.btnMesStart.Size = New System.Drawing.Size(51, 21)
        Me.btnMesStart.TabIndex = 100
        Me.btnMesStart.Text = "SEND"
        Me.btnMesStart.UseVisualStyleBackColor = True
        '
        'pnlWrite
        '
        Me.pnlWrite.AutoScroll = True
        Me.pnlWrite.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlWrite.Controls.Add(Me.lblTiten1_20_CtOkNg)
        Me.pnlWrite.Controls.Add(Me.btnTiten1_20_CtW)
        Me.pnlWrite.Controls.Add(Me.Label47)
        Me.pnlWrite.Controls.Add(Me.txtTiten1_20_CtW)
        Me.pnlWrite.Controls.Add(Me.Label46)
        Me.pnlWrite.Controls.Add(Me.Label35)
        Me.pnlWrite.Controls.Add(Me.Label23)
        Me.pnlWrite.Controls.Add(Me.dtpStartymd)
        Me.pnlWrite.Controls.Add(Me.txtTiten1_20W)
        Me.pnlWrite.Controls.Add(Me.lblDoffsetOkNg)
        Me.pnlWrite.Controls.Add(Me.lblDgainOkNg)
        Me.pnlWrite.Controls.Add(Me.btnDoffsetW)
        Me.pnlWrite.Controls.Add(Me.btnDgainW)
        Me.pnlWrite.Controls.Add(Me.txtDoffsetW)
        Me.pnlWrite.Controls.Add(Me.txtDgainW)
        Me.pnlWrite.Controls.Add(Me.Label20)
        Me.pnlWrite.Controls.Add(Me.adfefe)
        Me.pnlWrite.Controls.Add(Me.txtSpanNW)
        Me.pnlWrite.Controls.Add(Me.txtZeroNW)
        Me.pnlWrite.Controls.Add(Me.lblSpanNOkNg)
        Me.pnlWrite.Controls.Add(Me.lblZeroNOkNg)
        Me.pnlWrite.Controls.Add(Me.btnSpanNW)
        Me.pnlWrite.Controls.Add(Me.Label27)
        Me.pnlWrite.Controls.Add(Me.btnZeroNW)
        Me.pnlWrite.Controls.Add(Me.Label34)
        Me.pnlWrite.Controls.Add(Me.rdbDsOff)
        Me.pnlWrite.Controls.Add(Me.rdbDsOn)
        Me.pnlWrite.Controls.Add(Me.lblSoftSleepOkNg)
        Me.pnlWrite.Controls.Add(Me.btnSleep)
        Me.pnlWrite.Controls.Add(Me.Label18)
        Me.pnlWrite.Controls.Add(Me.cmbWaterLevelW)
        Me.pnlWrite.Controls.Add(Me.lblWaterLevelOkNg)
        Me.pnlWrite.Controls.Add(Me.btnWaterLevelW)
        Me.pnlWrite.Controls.Add(Me.Label11)
        Me.pnlWrite.Controls.Add(Me.lblSoftResetOkNg)
        Me.pnlWrite.Controls.Add(Me.Label12)
        Me.pnlWrite.Controls.Add(Me.btnSoftReset)
        Me.pnlWrite.Controls.Add(Me.txtVrefW)
        Me.pnlWrite.Controls.Add(Me.lblVrefOkNg)
        Me.pnlWrite.Controls.Add(Me.Label39)
        Me.pnlWrite.Controls.Add(Me.btnVrefW)
        Me.pnlWrite.Controls.Add(Me.txtScaleHW)
        Me.pnlWrite.Controls.Add(Me.txtScaleLW)
        Me.pnlWrite.Controls.Add(Me.Label10)
        Me.pnlWrite.Controls.Add(Me.btnScaleHW)
        Me.pnlWrite.Controls.Add(Me.lblScaleHOkNg)
        Me.pnlWrite.Controls.Add(Me.lblTiten2OkNg)
        Me.pnlWrite.Controls.Add(Me.btnTiten2W)
        Me.pnlWrite.Controls.Add(Me.cmbTiten2W)
        Me.pnlWrite.Controls.Add(Me.Label4)
        Me.pnlWrite.Controls.Add(Me.lblSpanOkNg)
        Me.pnlWrite.Controls.Add(Me.lblZeroOkNg)
        Me.pnlWrite.Controls.Add(Me.btnScaleLW)
        Me.pnlWrite.Controls.Add(Me.Label1)
        Me.pnlWrite.Controls.Add(Me.lblScaleLOkNg)
        Me.pnlWrite.Controls.Add(Me.lblIntervalOkNg)
        Me.pnlWrite.Controls.Add(Me.Label21)
        Me.pnlWrite.Controls.Add(Me.cmbIntervalW)
        Me.pnlWrite.Controls.Add(Me.btnIntervalW)
        Me.pnlWrite.Controls.Add(Me.btnPreheatW)
        Me.pnlWrite.Controls.Add(Me.lblPreheatOkNg)
        Me.pnlWrite.Controls.Add(Me.cmbPreheatW)
        Me.pnlWrite.Controls.Add(Me.Label26)
        Me.pnlWrite.Controls.Add(Me.lblReserveOkNg)
        Me.pnlWrite.Controls.Add(Me.Label28)
        Me.pnlWrite.Controls.Add(Me.btnReserveW)
        Me.pnlWrite.Controls.Add(Me.Label32)
        Me.pnlWrite.Controls.Add(Me.cmbReseveMiniteW)
        Me.pnlWrite.Controls.Add(Me.cmbReseveFlagW)
        Me.pnlWrite.Controls.Add(Me.Label33)
        Me.pnlWrite.Controls.Add(Me.cmbReseveHourW)
        Me.pnlWrite.Controls.Add(Me.btnNowTimeW)
        Me.pnlWrite.Controls.Add(Me.lblNowTimeOkNg)
        Me.pnlWrite.Controls.Add(Me.Label36)
        Me.pnlWrite.Controls.Add(Me.txtNowMonthW)
        Me.pnlWrite.Controls.Add(Me.txtNowYearW)
        Me.pnlWrite.Controls.Add(Me.txtNowdayW)
        Me.pnlWrite.Controls.Add(Me.txtNowHourW)
        Me.pnlWrite.Controls.Add(Me.txtNowMiniteW)
        Me.pnlWrite.Controls.Add(Me.txtNowSecW)
        Me.pnlWrite.Controls.Add(Me.Label38)
        Me.pnlWrite.Controls.Add(Me.Label40)
        Me.pnlWrite.Controls.Add(Me.btnTiten1W)
        Me.pnlWrite.Controls.Add(Me.lblTiten1OkNg)
        Me.pnlWrite.Controls.Add(Me.cmbTiten1W)
        Me.pnlWrite.Controls.Add(Me.Label82)
        Me.pnlWrite.Controls.Add(Me.lblCtRstOkNg)
        Me.pnlWrite.Controls.Add(Me.btnCtRstW)
        Me.pnlWrite.Controls.Add(Me.Label84)
        Me.pnlWrite.Controls.Add(Me.lblDsOnOkNg)
        Me.pnlWrite.Controls.Add(Me.lblKyouseiCtOkNg)
        Me.pnlWrite.Controls.Add(Me.cmbKyouseiCtW)
        Me.pnlWrite.Controls.Add(Me.txtKyouseiCtW)
        Me.pnlWrite.Controls.Add(Me.lblSpanW)
        Me.pnlWrite.Controls.Add(Me.lblZeroW)
        Me.pnlWrite.Controls.Add(Me.btnKyouseiCtW)
        Me.pnlWrite.Controls.Add(Me.Label91)
        Me.pnlWrite.Controls.Add(Me.btnDsOn)
        Me.pnlWrite.Controls.Add(Me.Label92)
        Me.pnlWrite.Controls.Add(Me.lblSerOkNg)
        Me.pnlWrite.Controls.Add(Me.btnSerW)
        Me.pnlWrite.Controls.Add(Me.txtSerW)
        Me.pnlWrite.Controls.Add(Me.lblVerOkNg)
        Me.pnlWrite.Controls.Add(Me.cmbVer2W)
        Me.pnlWrite.Controls.Add(Me.cmbVer1W)
        Me.pnlWrite.Controls.Add(Me.btnVerW)
        Me.pnlWrite.Controls.Add(Me.Label95)
        Me.pnlWrite.Controls.Add(Me.Label96)
        Me.pnlWrite.Controls.Add(Me.btnSpanW)
        Me.pnlWrite.Controls.Add(Me.Label97)
        Me.pnlWrite.Controls.Add(Me.btnZeroW)
        Me.pnlWrite.Controls.Add(Me.Label98)
        Me.pnlWrite.Location = New System.Drawing.Point(425, 181)
        Me.pnlWrite.Name = "pnlWrite"
        Me.pnlWrite.Size = New System.Drawing.Size(419, 326)
        Me.pnlWrite.TabIndex = 147
        '
        'lblTiten1_20_CtOkNg
        '
        Me.lblTiten1_20_CtOkNg.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblTiten1_20_CtOkNg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTiten1_20_CtOkNg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblTiten1_20_CtOkNg.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTiten1_20_CtOkNg.Location = New System.Drawing.Point(295, 158)
        Me.lblTiten1_20_CtOkNg.Name = "lblTiten1_20_CtOkNg"
        Me.lblTiten1_20_CtOkNg.Size = New System.Drawing.Size(87, 20)
        Me.lblTiten1_20_CtOkNg.TabIndex = 569
        '
        'btnTiten1_20_CtW
        '
        Me.btnTiten1_20_CtW.Location = New System.Drawing.Point(236, 158)
        Me.btnTiten1_20_CtW.Name = "btnTiten1_20_CtW"
        Me.btnTiten1_20_CtW.Size = New System.Drawing.Size(51, 22)
        Me.btnTiten1_20_CtW.TabIndex = 568
        Me.btnTiten1_20_CtW.Text = "SEND"
        Me.btnTiten1_20_CtW.UseVisualStyleBackColor = True
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(16, 169)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(73, 12)
        Me.Label47.TabIndex = 567
        Me.Label47.Text = "※Ver1.2以降"
        '
        'txtTiten1_20_CtW
        '
        Me.txtTiten1_20_CtW.Location = New System.Drawing.Point(150, 158)
        Me.txtTiten1_20_CtW.MaxLength = 5
        Me.txtTiten1_20_CtW.Name = "txtTiten1_20_CtW"
        Me.txtTiten1_20_CtW.Size = New System.Drawing.Size(68, 19)
        Me.txtTiten1_20_CtW.TabIndex = 566
        Me.txtTiten1_20_CtW.Text = "1"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(16, 151)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(141, 12)
        Me.Label46.TabIndex = 565
        Me.Label46.Text = "地点1 文字数（1～20文字）"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label35.Location = New System.Drawing.Point(13, 103)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(167, 12)
        Me.Label35.TabIndex = 564
        Me.Label35.Text = "地点1(20文字迄)　※Ver1.2以降"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(232, 314)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(131, 12)
        Me.Label23.TabIndex = 563
        Me.Label23.Text = "※Ver04～年月日指定有"
        '
        'dtpStartymd
        '
        Me.dtpStartymd.Location = New System.Drawing.Point(99, 312)
        Me.dtpStartymd.Name = "dtpStartymd"
        Me.dtpStartymd.Size = New System.Drawing.Size(127, 19)
        Me.dtpStartymd.TabIndex = 562
        '
        'txtTiten1_20W
        '
        Me.txtTiten1_20W.Location = New System.Drawing.Point(15, 118)
        Me.txtTiten1_20W.MaxLength = 0
        Me.txtTiten1_20W.Name = "txtTiten1_20W"
        Me.txtTiten1_20W.Size = New System.Drawing.Size(212, 19)
        Me.txtTiten1_20W.TabIndex = 561
        Me.txtTiten1_20W.Text = "12345"
        '
        'lblDoffsetOkNg
        '
        Me.lblDoffsetOkNg.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblDoffsetOkNg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDoffsetOkNg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblDoffsetOkNg.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDoffsetOkNg.Location = New System.Drawing.Point(293, 917)
        Me.lblDoffsetOkNg.Name = "lblDoffsetOkNg"
        Me.lblDoffsetOkNg.Size = New System.Drawing.Size(88, 20)
        Me.lblDoffsetOkNg.TabIndex = 560
        '
        'lblDgainOkNg
        '
        Me.lblDgainOkNg.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblDgainOkNg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDgainOkNg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblDgainOkNg.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDgainOkNg.Location = New System.Drawing.Point(293, 889)
        Me.lblDgainOkNg.Name = "lblDgainOkNg"
        Me.lblDgainOkNg.Size = New System.Drawing.Size(88, 20)
        Me.lblDgainOkNg.TabIndex = 559
        '
        'btnDoffsetW
        '
        Me.btnDoffsetW.Location = New System.Drawing.Point(231, 915)
        Me.btnDoffsetW.Name = "btnDoffsetW"
        Me.btnDoffsetW.Size = New System.Drawing.Size(50, 21)
        Me.btnDoffsetW.TabIndex = 558
        Me.btnDoffsetW.Text = "SEND"
        Me.btnDoffsetW.UseVisualStyleBackColor = True
        '
        'btnDgainW
        '
        Me.btnDgainW.Location = New System.Drawing.Point(231, 888)
        Me.btnDgainW.Name = "btnDgainW"
        Me.btnDgainW.Size = New System.Drawing.Size(50, 21)
        Me.btnDgainW.TabIndex = 557
        Me.btnDgainW.Text = "SEND"
        Me.btnDgainW.UseVisualStyleBackColor = True
        '
        'txtDoffsetW
        '
        Me.txtDoffsetW.Location = New System.Drawing.Point(161, 917)
        Me.txtDoffsetW.MaxLength = 100
        Me.txtDoffsetW.Name = "txtDoffsetW"
        Me.txtDoffsetW.Size = New System.Drawing.Size(62, 19)
        Me.txtDoffsetW.TabIndex = 556
        Me.txtDoffsetW.Text = "0"
        '
        'txtDgainW
        '
        Me.txtDgainW.Location = New System.Drawing.Point(161, 888)
        Me.txtDgainW.MaxLength = 100
        Me.txtDgainW.Name = "txtDgainW"
        Me.txtDgainW.Size = New System.Drawing.Size(63, 19)
        Me.txtDgainW.TabIndex = 555
        Me.txtDgainW.Text = "1"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(11, 924)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(154, 12)
        Me.Label20.TabIndex = 554
        Me.Label20.Text = "D offset(±0.00001～100kPa)"
        '
        'adfefe
        '
        Me.adfefe.AutoSize = True
        Me.adfefe.Location = New System.Drawing.Point(11, 891)
        Me.adfefe.Name = "adfefe"
        Me.adfefe.Size = New System.Drawing.Size(126, 12)
        Me.adfefe.TabIndex = 553
        Me.adfefe.Text = "D gain(0.00001～100倍)"
        '
        'txtSpanNW
        '
        Me.txtSpanNW.Location = New System.Drawing.Point(146, 491)
        Me.txtSpanNW.MaxLength = 5
        Me.txtSpanNW.Name = "txtSpanNW"
        Me.txtSpanNW.Size = New System.Drawing.Size(79, 19)
        Me.txtSpanNW.TabIndex = 552
        Me.txtSpanNW.Text = "2.4"
        '
        'txtZeroNW
        '
        Me.txtZeroNW.Location = New System.Drawing.Point(146, 464)
        Me.txtZeroNW.MaxLength = 5
        Me.txtZeroNW.Name = "txtZeroNW"
        Me.txtZeroNW.Size = New System.Drawing.Size(79, 19)
        Me.txtZeroNW.TabIndex = 551
        Me.txtZeroNW.Text = "0.4"
        '
        'lblSpanNOkNg
        '
        Me.lblSpanNOkNg.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblSpanNOkNg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSpanNOkNg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblSpanNOkNg.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSpanNOkNg.Location = New System.Drawing.Point(294, 489)
        Me.lblSpanNOkNg.Name = "lblSpanNOkNg"
        Me.lblSpanNOkNg.Size = New System.Drawing.Size(87, 20)
        Me.lblSpanNOkNg.TabIndex = 550
        '
        'lblZeroNOkNg
        '
        Me.lblZeroNOkNg.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblZeroNOkNg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblZeroNOkNg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblZeroNOkNg.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblZeroNOkNg.Location = New System.Drawing.Point(294, 463)
        Me.lblZeroNOkNg.Name = "lblZeroNOkNg"
        Me.lblZeroNOkNg.Size = New System.Drawing.Size(87, 20)
        Me.lblZeroNOkNg.TabIndex = 548
        '
        'btnSpanNW
        '
        Me.btnSpanNW.BackColor = System.Drawing.Color.Yellow
        Me.btnSpanNW.Location = New System.Drawing.Point(233, 488)
        Me.btnSpanNW.Name = "btnSpanNW"
        Me.btnSpanNW.Size = New System.Drawing.Size(51, 21)
        Me.btnSpanNW.TabIndex = 549
        Me.btnSpanNW.Text = "SEND"
        Me.btnSpanNW.UseVisualStyleBackColor = False
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(13, 498)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(103, 12)
        Me.Label27.TabIndex = 544
        Me.Label27.Text = "SPAN調整(任意値)"
        '
        'btnZeroNW
        '
        Me.btnZeroNW.BackColor = System.Drawing.Color.Yellow
        Me.btnZeroNW.Location = New System.Drawing.Point(233, 462)
        Me.btnZeroNW.Name = "btnZeroNW"
        Me.btnZeroNW.Size = New System.Drawing.Size(51, 21)
        Me.btnZeroNW.TabIndex = 547
        Me.btnZeroNW.Text = "SEND"
        Me.btnZeroNW.UseVisualStyleBackColor = False
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(13, 469)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(107, 12)
        Me.Label34.TabIndex = 543
        Me.Label34.Text = "ZERO調整（任意値）"
        '
        'rdbDsOff
        '
        Me.rdbDsOff.AutoSize = True
        Me.rdbDsOff.Checked = True
        Me.rdbDsOff.Location = New System.Drawing.Point(177, 707)
        Me.rdbDsOff.Name = "rdbDsOff"
        Me.rdbDsOff.Size = New System.Drawing.Size(45, 16)
        Me.rdbDsOff.TabIndex = 542
        Me.rdbDsOff.TabStop = True
        Me.rdbDsOff.Text = "OFF"
        Me.rdbDsOff.UseVisualStyleBackColor = True
        '
        'rdbDsOn
        '
        Me.rdbDsOn.AutoSize = True
        Me.rdbDsOn.Location = New System.Drawing.Point(132, 708)
        Me.rdbDsOn.Name = "rdbDsOn"
        Me.rdbDsOn.Size = New System.Drawing.Size(39, 16)
        Me.rdbDsOn.TabIndex = 541
        Me.rdbDsOn.Text = "ON"
        Me.rdbDsOn.UseVisualStyleBackColor = True
        '
        'lblSoftSleepOkNg
        '
        Me.lblSoftSleepOkNg.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblSoftSleepOkNg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSoftSleepOkNg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblSoftSleepOkNg.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSoftSleepOkNg.Location = New System.Drawing.Point(293, 807)
        Me.lblSoftSleepOkNg.Name = "lblSoftSleepOkNg"
        Me.lblSoftSleepOkNg.Size = New System.Drawing.Size(88, 20)
        Me.lblSoftSleepOkNg.TabIndex = 540
        '
        'btnSleep
        '
        Me.btnSleep.Location = New System.Drawing.Point(231, 806)
        Me.btnSleep.Name = "btnSleep"
        Me.btnSleep.Size = New System.Drawing.Size(50, 21)
        Me.btnSleep.TabIndex = 539
        Me.btnSleep.Text = "SEND"
        Me.btnSleep.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(11, 815)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(64, 12)
        Me.Label18.TabIndex = 538
        Me.Label18.Text = "強制スリープ"
        '
        'cmbWaterLevelW
        '
        Me.cmbWaterLevelW.FormattingEnabled = True
        Me.cmbWaterLevelW.Location = New System.Drawing.Point(144, 845)
        Me.cmbWaterLevelW.Name = "cmbWaterLevelW"
        Me.cmbWaterLevelW.Size = New System.Drawing.Size(80, 20)
        Me.cmbWaterLevelW.TabIndex = 537
        '
        'lblWaterLevelOkNg
        '
        Me.lblWaterLevelOkNg.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblWaterLevelOkNg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblWaterLevelOkNg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblWaterLevelOkNg.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblWaterLevelOkNg.Location = New System.Drawing.Point(293, 844)
        Me.lblWaterLevelOkNg.Name = "lblWaterLevelOkNg"
        Me.lblWaterLevelOkNg.Size = New System.Drawing.Size(88, 20)
        Me.lblWaterLevelOkNg.TabIndex = 536
        '
        'btnWaterLevelW
        '
        Me.btnWaterLevelW.Location = New System.Drawing.Point(231, 844)
        Me.btnWaterLevelW.Name = "btnWaterLevelW"
        Me.btnWaterLevelW.Size = New System.Drawing.Size(50, 21)
        Me.btnWaterLevelW.TabIndex = 535
        Me.btnWaterLevelW.Text = "SEND"
        Me.btnWaterLevelW.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(12, 848)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(46, 12)
        Me.Label11.TabIndex = 534
        Me.Label11.Text = "水位(m)"
        '
        'lblSoftResetOkNg
        '
        Me.lblSoftResetOkNg.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblSoftResetOkNg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSoftResetOkNg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblSoftResetOkNg.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSoftResetOkNg.Location = New System.Drawing.Point(293, 774)
        Me.lblSoftResetOkNg.Name = "lblSoftResetOkNg"
        Me.lblSoftResetOkNg.Size = New System.Drawing.Size(88, 20)
        Me.lblSoftResetOkNg.TabIndex = 533
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(12, 782)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(87, 12)
        Me.Label12.TabIndex = 532
        Me.Label12.Text = "ソフトウェアリセット"
        '
        'btnSoftReset
        '
        Me.btnSoftReset.Location = New System.Drawing.Point(230, 773)
        Me.btnSoftReset.Name = "btnSoftReset"
        Me.btnSoftReset.Size = New System.Drawing.Size(50, 21)
        Me.btnSoftReset.TabIndex = 532
        Me.btnSoftReset.Text = "SEND"
        Me.btnSoftReset.UseVisualStyleBackColor = True
        '
        'txtVrefW
        '
        Me.txtVrefW.Location = New System.Drawing.Point(145, 741)
        Me.txtVrefW.MaxLength = 5
        Me.txtVrefW.Name = "txtVrefW"
        Me.txtVrefW.Size = New System.Drawing.Size(79, 19)
        Me.txtVrefW.TabIndex = 404
        Me.txtVrefW.Text = "2.553"
        '
        'lblVrefOkNg
        '
        Me.lblVrefOkNg.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblVrefOkNg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVrefOkNg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblVrefOkNg.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblVrefOkNg.Location = New System.Drawing.Point(294, 740)
        Me.lblVrefOkNg.Name = "lblVrefOkNg"
        Me.lblVrefOkNg.Size = New System.Drawing.Size(87, 20)
        Me.lblVrefOkNg.TabIndex = 531
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(12, 748)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(51, 12)
        Me.Label39.TabIndex = 402
        Me.Label39.Text = "VREF(V)"
        '
        'btnVrefW
        '
        Me.btnVrefW.Location = New System.Drawing.Point(230, 739)
        Me.btnVrefW.Name = "btnVrefW"
        Me.btnVrefW.Size = New System.Drawing.Size(50, 21)
        Me.btnVrefW.TabIndex = 530
        Me.btnVrefW.Text = "SEND"
        Me.btnVrefW.UseVisualStyleBackColor = True
        '
        'txtScaleHW
        '
        Me.txtScaleHW.Location = New System.Drawing.Point(145, 561)
        Me.txtScaleHW.Name = "txtScaleHW"
        Me.txtScaleHW.Size = New System.Drawing.Size(80, 19)
        Me.txtScaleHW.TabIndex = 310
        Me.txtScaleHW.Text = "300"
        '
        'txtScaleLW
        '
        Me.txtScaleLW.Location = New System.Drawing.Point(145, 521)
        Me.txtScaleLW.Name = "txtScaleLW"
        Me.txtScaleLW.Size = New System.Drawing.Size(80, 19)
        Me.txtScaleLW.TabIndex = 309
        Me.txtScaleLW.Text = "69"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(15, 568)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(106, 12)
        Me.Label10.TabIndex = 308
        Me.Label10.Text = "スケール設定_H(kPa)"
        '
        'btnScaleHW
        '
        Me.btnScaleHW.Location = New System.Drawing.Point(232, 561)
        Me.btnScaleHW.Name = "btnScaleHW"
        Me.btnScaleHW.Size = New System.Drawing.Size(51, 21)
        Me.btnScaleHW.TabIndex = 520
        Me.btnScaleHW.Text = "SEND"
        Me.btnScaleHW.UseVisualStyleBackColor = True
        '
        'lblScaleHOkNg
        '
        Me.lblScaleHOkNg.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblScaleHOkNg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblScaleHOkNg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblScaleHOkNg.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblScaleHOkNg.Location = New System.Drawing.Point(294, 561)
        Me.lblScaleHOkNg.Name = "lblScaleHOkNg"
        Me.lblScaleHOkNg.Size = New System.Drawing.Size(87, 20)
        Me.lblScaleHOkNg.TabIndex = 521
        '
        'lblTiten2OkNg
        '
        Me.lblTiten2OkNg.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblTiten2OkNg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTiten2OkNg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblTiten2OkNg.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTiten2OkNg.Location = New System.Drawing.Point(295, 211)
        Me.lblTiten2OkNg.Name = "lblTiten2OkNg"
        Me.lblTiten2OkNg.Size = New System.Drawing.Size(87, 20)
        Me.lblTiten2OkNg.TabIndex = 507
        '
        'btnTiten2W
        '
        Me.btnTiten2W.Location = New System.Drawing.Point(237, 210)
        Me.btnTiten2W.Name = "btnTiten2W"
        Me.btnTiten2W.Size = New System.Drawing.Size(51, 22)
        Me.btnTiten2W.TabIndex = 506
        Me.btnTiten2W.Text = "SEND"
        Me.btnTiten2W.UseVisualStyleBackColor = True
        '
        'cmbTiten2W
        '
        Me.cmbTiten2W.FormattingEnabled = True
        Me.cmbTiten2W.Location = New System.Drawing.Point(150, 210)
        Me.cmbTiten2W.Name = "cmbTiten2W"
        Me.cmbTiten2W.Size = New System.Drawing.Size(79, 20)
        Me.cmbTiten2W.TabIndex = 300
        Me.cmbTiten2W.Text = "水中"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 218)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(95, 12)
        Me.Label4.TabIndex = 299
        Me.Label4.Text = "地点2 水中、空気"
        '
        'lblSpanOkNg
        '
        Me.lblSpanOkNg.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblSpanOkNg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSpanOkNg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblSpanOkNg.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSpanOkNg.Location = New System.Drawing.Point(295, 431)
        Me.lblSpanOkNg.Name = "lblSpanOkNg"
        Me.lblSpanOkNg.Size = New System.Drawing.Size(87, 20)
        Me.lblSpanOkNg.TabIndex = 517
        '
        'lblZeroOkNg
        '
        Me.lblZeroOkNg.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblZeroOkNg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblZeroOkNg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblZeroOkNg.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblZeroOkNg.Location = New System.Drawing.Point(295, 405)
        Me.lblZeroOkNg.Name = "lblZeroOkNg"
        Me.lblZeroOkNg.Size = New System.Drawing.Size(87, 20)
        Me.lblZeroOkNg.TabIndex = 515
        '
        'btnScaleLW
        '
        Me.btnScaleLW.Location = New System.Drawing.Point(232, 521)
        Me.btnScaleLW.Name = "btnScaleLW"
        Me.btnScaleLW.Size = New System.Drawing.Size(51, 21)
        Me.btnScaleLW.TabIndex = 518
        Me.btnScaleLW.Text = "SEND"
        Me.btnScaleLW.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 528)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 12)
        Me.Label1.TabIndex = 293
        Me.Label1.Text = "スケール設定_L(kPa)"
        '
        'lblScaleLOkNg
        '
        Me.lblScaleLOkNg.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblScaleLOkNg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblScaleLOkNg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblScaleLOkNg.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblScaleLOkNg.Location = New System.Drawing.Point(294, 522)
        Me.lblScaleLOkNg.Name = "lblScaleLOkNg"
        Me.lblScaleLOkNg.Size = New System.Drawing.Size(87, 20)
        Me.lblScaleLOkNg.TabIndex = 519
        '
        'lblIntervalOkNg
        '
        Me.lblIntervalOkNg.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblIntervalOkNg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblIntervalOkNg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblIntervalOkNg.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblIntervalOkNg.Location = New System.Drawing.Point(295, 377)
        Me.lblIntervalOkNg.Name = "lblIntervalOkNg"
        Me.lblIntervalOkNg.Size = New System.Drawing.Size(87, 20)
        Me.lblIntervalOkNg.TabIndex = 513
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(15, 382)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(53, 12)
        Me.Label21.TabIndex = 290
        Me.Label21.Text = "測定間隔"
        '
        'cmbIntervalW
        '
        Me.cmbIntervalW.FormattingEnabled = True
        Me.cmbIntervalW.Location = New System.Drawing.Point(146, 376)
        Me.cmbIntervalW.Name = "cmbIntervalW"
        Me.cmbIntervalW.Size = New System.Drawing.Size(80, 20)
        Me.cmbIntervalW.TabIndex = 289
        '
        'btnIntervalW
        '
        Me.btnIntervalW.Location = New System.Drawing.Point(232, 377)
        Me.btnIntervalW.Name = "btnIntervalW"
        Me.btnIntervalW.Size = New System.Drawing.Size(51, 21)
        Me.btnIntervalW.TabIndex = 512
        Me.btnIntervalW.Text = "SEND"
        Me.btnIntervalW.UseVisualStyleBackColor = True
        '
        'btnPreheatW
        '
        Me.btnPreheatW.Location = New System.Drawing.Point(231, 634)
        Me.btnPreheatW.Name = "btnPreheatW"
        Me.btnPreheatW.Size = New System.Drawing.Size(51, 21)
        Me.btnPreheatW.TabIndex = 524
        Me.btnPreheatW.Text = "SEND"
        Me.btnPreheatW.UseVisualStyleBackColor = True
        '
        'lblPreheatOkNg
        '
        Me.lblPreheatOkNg.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblPreheatOkNg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPreheatOkNg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblPreheatOkNg.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPreheatOkNg.Location = New System.Drawing.Point(293, 635)
        Me.lblPreheatOkNg.Name = "lblPreheatOkNg"
        Me.lblPreheatOkNg.Size = New System.Drawing.Size(88, 20)
        Me.lblPreheatOkNg.TabIndex = 525
        '
        'cmbPreheatW
        '
        Me.cmbPreheatW.FormattingEnabled = True
        Me.cmbPreheatW.Location = New System.Drawing.Point(146, 635)
        Me.cmbPreheatW.Name = "cmbPreheatW"
        Me.cmbPreheatW.Size = New System.Drawing.Size(80, 20)
        Me.cmbPreheatW.TabIndex = 287
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(15, 640)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(73, 12)
        Me.Label26.TabIndex = 285
        Me.Label26.Text = "プレヒート時間"
        '
        'lblReserveOkNg
        '
        Me.lblReserveOkNg.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblReserveOkNg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblReserveOkNg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblReserveOkNg.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblReserveOkNg.Location = New System.Drawing.Point(295, 340)
        Me.lblReserveOkNg.Name = "lblReserveOkNg"
        Me.lblReserveOkNg.Size = New System.Drawing.Size(87, 20)
        Me.lblReserveOkNg.TabIndex = 511
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(131, 360)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(17, 12)
        Me.Label28.TabIndex = 283
        Me.Label28.Text = "分"
        '
        'btnReserveW
        '
        Me.btnReserveW.Enabled = False
        Me.btnReserveW.Location = New System.Drawing.Point(232, 339)
        Me.btnReserveW.Name = "btnReserveW"
        Me.btnReserveW.Size = New System.Drawing.Size(51, 21)
        Me.btnReserveW.TabIndex = 510
        Me.btnReserveW.Text = "SEND"
        Me.btnReserveW.UseVisualStyleBackColor = True
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(101, 360)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(17, 12)
        Me.Label32.TabIndex = 282
        Me.Label32.Text = "時"
        '
        'cmbReseveMiniteW
        '
        Me.cmbReseveMiniteW.FormattingEnabled = True
        Me.cmbReseveMiniteW.Location = New System.Drawing.Point(133, 340)
        Me.cmbReseveMiniteW.Name = "cmbReseveMiniteW"
        Me.cmbReseveMiniteW.Size = New System.Drawing.Size(34, 20)
        Me.cmbReseveMiniteW.TabIndex = 281
        Me.cmbReseveMiniteW.Text = "00"
        '
        'cmbReseveFlagW
        '
        Me.cmbReseveFlagW.FormattingEnabled = True
        Me.cmbReseveFlagW.Location = New System.Drawing.Point(177, 341)
        Me.cmbReseveFlagW.Name = "cmbReseveFlagW"
        Me.cmbReseveFlagW.Size = New System.Drawing.Size(49, 20)
        Me.cmbReseveFlagW.TabIndex = 279
        Me.cmbReseveFlagW.Text = "OFF"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(13, 336)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(64, 12)
        Me.Label33.TabIndex = 277
        Me.Label33.Text = "予約スタート"
        '
        'cmbReseveHourW
        '
        Me.cmbReseveHourW.FormattingEnabled = True
        Me.cmbReseveHourW.Location = New System.Drawing.Point(97, 340)
        Me.cmbReseveHourW.Name = "cmbReseveHourW"
        Me.cmbReseveHourW.Size = New System.Drawing.Size(34, 20)
        Me.cmbReseveHourW.TabIndex = 280
        Me.cmbReseveHourW.Text = "00"
        '
        'btnNowTimeW
        '
        Me.btnNowTimeW.Location = New System.Drawing.Point(232, 273)
        Me.btnNowTimeW.Name = "btnNowTimeW"
        Me.btnNowTimeW.Size = New System.Drawing.Size(51, 22)
        Me.btnNowTimeW.TabIndex = 508
        Me.btnNowTimeW.Text = "SEND"
        Me.btnNowTimeW.UseVisualStyleBackColor = True
        '
        'lblNowTimeOkNg
        '
        Me.lblNowTimeOkNg.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblNowTimeOkNg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNowTimeOkNg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblNowTimeOkNg.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNowTimeOkNg.Location = New System.Drawing.Point(295, 274)
        Me.lblNowTimeOkNg.Name = "lblNowTimeOkNg"
        Me.lblNowTimeOkNg.Size = New System.Drawing.Size(87, 20)
        Me.lblNowTimeOkNg.TabIndex = 509
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(216, 238)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(41, 12)
        Me.Label36.TabIndex = 274
        Me.Label36.Text = "時分秒"
        '
        'txtNowMonthW
        '
        Me.txtNowMonthW.BackColor = System.Drawing.Color.FloralWhite
        Me.txtNowMonthW.Location = New System.Drawing.Point(168, 253)
        Me.txtNowMonthW.MaxLength = 2
        Me.txtNowMonthW.Name = "txtNowMonthW"
        Me.txtNowMonthW.Size = New System.Drawing.Size(22, 19)
        Me.txtNowMonthW.TabIndex = 268
        Me.txtNowMonthW.Text = "01"
        '
        'txtNowYearW
        '
        Me.txtNowYearW.BackColor = System.Drawing.Color.FloralWhite
        Me.txtNowYearW.Location = New System.Drawing.Point(147, 253)
        Me.txtNowYearW.MaxLength = 2
        Me.txtNowYearW.Name = "txtNowYearW"
        Me.txtNowYearW.Size = New System.Drawing.Size(22, 19)
        Me.txtNowYearW.TabIndex = 267
        Me.txtNowYearW.Text = "14"
        '
        'txtNowdayW
        '
        Me.txtNowdayW.BackColor = System.Drawing.Color.FloralWhite
        Me.txtNowdayW.Location = New System.Drawing.Point(189, 253)
        Me.txtNowdayW.MaxLength = 2
        Me.txtNowdayW.Name = "txtNowdayW"
        Me.txtNowdayW.Size = New System.Drawing.Size(22, 19)
        Me.txtNowdayW.TabIndex = 269
        Me.txtNowdayW.Text = "01"
        '
        'txtNowHourW
        '
        Me.txtNowHourW.BackColor = System.Drawing.Color.FloralWhite
        Me.txtNowHourW.Location = New System.Drawing.Point(218, 253)
        Me.txtNowHourW.MaxLength = 2
        Me.txtNowHourW.Name = "txtNowHourW"
        Me.txtNowHourW.Size = New System.Drawing.Size(22, 19)
        Me.txtNowHourW.TabIndex = 270
        Me.txtNowHourW.Text = "00"
        '
        'txtNowMiniteW
        '
        Me.txtNowMiniteW.BackColor = System.Drawing.Color.FloralWhite
        Me.txtNowMiniteW.Location = New System.Drawing.Point(239, 253)
        Me.txtNowMiniteW.MaxLength = 2
        Me.txtNowMiniteW.Name = "txtNowMiniteW"
        Me.txtNowMiniteW.Size = New System.Drawing.Size(22, 19)
        Me.txtNowMiniteW.TabIndex = 271
        Me.txtNowMiniteW.Text = "00"
        '
        'txtNowSecW
        '
        Me.txtNowSecW.BackColor = System.Drawing.Color.FloralWhite
        Me.txtNowSecW.Location = New System.Drawing.Point(261, 253)
        Me.txtNowSecW.MaxLength = 2
        Me.txtNowSecW.Name = "txtNowSecW"
        Me.txtNowSecW.Size = New System.Drawing.Size(22, 19)
        Me.txtNowSecW.TabIndex = 272
        Me.txtNowSecW.Text = "00"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(15, 257)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(53, 12)
        Me.Label38.TabIndex = 266
        Me.Label38.Text = "時間設定"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(145, 238)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(41, 12)
        Me.Label40.TabIndex = 273
        Me.Label40.Text = "年月日"
        '
        'btnTiten1W
        '
        Me.btnTiten1W.Location = New System.Drawing.Point(235, 58)
        Me.btnTiten1W.Name = "btnTiten1W"
        Me.btnTiten1W.Size = New System.Drawing.Size(51, 79)
        Me.btnTiten1W.TabIndex = 504
        Me.btnTiten1W.Text = "SEND"
        Me.btnTiten1W.UseVisualStyleBackColor = True
        '
        'lblTiten1OkNg
        '
        Me.lblTiten1OkNg.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblTiten1OkNg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTiten1OkNg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblTiten1OkNg.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTiten1OkNg.Location = New System.Drawing.Point(294, 91)
        Me.lblTiten1OkNg.Name = "lblTiten1OkNg"
        Me.lblTiten1OkNg.Size = New System.Drawing.Size(87, 20)
        Me.lblTiten1OkNg.TabIndex = 505
        '
        'cmbTiten1W
        '
        Me.cmbTiten1W.FormattingEnabled = True
        Me.cmbTiten1W.Location = New System.Drawing.Point(18, 75)
        Me.cmbTiten1W.Name = "cmbTiten1W"
        Me.cmbTiten1W.Size = New System.Drawing.Size(79, 20)
        Me.cmbTiten1W.TabIndex = 263
        Me.cmbTiten1W.Text = "A"
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Location = New System.Drawing.Point(13, 60)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(140, 12)
        Me.Label82.TabIndex = 262
        Me.Label82.Text = "地点1 A～Z　※Ver1.0、1.1"
        '
        'lblCtRstOkNg
        '
        Me.lblCtRstOkNg.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblCtRstOkNg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCtRstOkNg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblCtRstOkNg.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCtRstOkNg.Location = New System.Drawing.Point(294, 595)
        Me.lblCtRstOkNg.Name = "lblCtRstOkNg"
        Me.lblCtRstOkNg.Size = New System.Drawing.Size(87, 20)
        Me.lblCtRstOkNg.TabIndex = 523
        '
        'btnCtRstW
        '
        Me.btnCtRstW.Location = New System.Drawing.Point(230, 595)
        Me.btnCtRstW.Name = "btnCtRstW"
        Me.btnCtRstW.Size = New System.Drawing.Size(51, 21)
        Me.btnCtRstW.TabIndex = 522
        Me.btnCtRstW.Text = "SEND"
        Me.btnCtRstW.UseVisualStyleBackColor = True
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Location = New System.Drawing.Point(13, 601)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(124, 12)
        Me.Label84.TabIndex = 259
        Me.Label84.Text = "TOTAL COUNT RESET"
        '
        'lblDsOnOkNg
        '
        Me.lblDsOnOkNg.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblDsOnOkNg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDsOnOkNg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblDsOnOkNg.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDsOnOkNg.Location = New System.Drawing.Point(294, 706)
        Me.lblDsOnOkNg.Name = "lblDsOnOkNg"
        Me.lblDsOnOkNg.Size = New System.Drawing.Size(87, 20)
        Me.lblDsOnOkNg.TabIndex = 529
        '
        'lblKyouseiCtOkNg
        '
        Me.lblKyouseiCtOkNg.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblKyouseiCtOkNg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKyouseiCtOkNg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblKyouseiCtOkNg.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKyouseiCtOkNg.Location = New System.Drawing.Point(294, 680)
        Me.lblKyouseiCtOkNg.Name = "lblKyouseiCtOkNg"
        Me.lblKyouseiCtOkNg.Size = New System.Drawing.Size(87, 20)
        Me.lblKyouseiCtOkNg.TabIndex = 527
        '
        'cmbKyouseiCtW
        '
        Me.cmbKyouseiCtW.FormattingEnabled = True
        Me.cmbKyouseiCtW.Location = New System.Drawing.Point(186, 679)
        Me.cmbKyouseiCtW.Name = "cmbKyouseiCtW"
        Me.cmbKyouseiCtW.Size = New System.Drawing.Size(40, 20)
        Me.cmbKyouseiCtW.TabIndex = 256
        Me.cmbKyouseiCtW.Text = "M0"
        '
        'txtKyouseiCtW
        '
        Me.txtKyouseiCtW.Location = New System.Drawing.Point(142, 679)
        Me.txtKyouseiCtW.MaxLength = 5
        Me.txtKyouseiCtW.Name = "txtKyouseiCtW"
        Me.txtKyouseiCtW.Size = New System.Drawing.Size(40, 19)
        Me.txtKyouseiCtW.TabIndex = 255
        Me.txtKyouseiCtW.Text = "32000"
        '
        'lblSpanW
        '
        Me.lblSpanW.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblSpanW.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSpanW.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblSpanW.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSpanW.Location = New System.Drawing.Point(146, 430)
        Me.lblSpanW.Name = "lblSpanW"
        Me.lblSpanW.Size = New System.Drawing.Size(80, 20)
        Me.lblSpanW.TabIndex = 254
        '
        'lblZeroW
        '
        Me.lblZeroW.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblZeroW.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblZeroW.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblZeroW.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblZeroW.Location = New System.Drawing.Point(146, 404)
        Me.lblZeroW.Name = "lblZeroW"
        Me.lblZeroW.Size = New System.Drawing.Size(80, 20)
        Me.lblZeroW.TabIndex = 253
        '
        'btnKyouseiCtW
        '
        Me.btnKyouseiCtW.BackColor = System.Drawing.Color.Yellow
        Me.btnKyouseiCtW.Location = New System.Drawing.Point(230, 679)
        Me.btnKyouseiCtW.Name = "btnKyouseiCtW"
        Me.btnKyouseiCtW.Size = New System.Drawing.Size(51, 21)
        Me.btnKyouseiCtW.TabIndex = 526
        Me.btnKyouseiCtW.Text = "SEND"
        Me.btnKyouseiCtW.UseVisualStyleBackColor = False
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Location = New System.Drawing.Point(11, 683)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(101, 12)
        Me.Label91.TabIndex = 248
        Me.Label91.Text = "測定回数強制書込"
        '
        'btnDsOn
        '
        Me.btnDsOn.BackColor = System.Drawing.Color.Yellow
        Me.btnDsOn.Location = New System.Drawing.Point(230, 705)
        Me.btnDsOn.Name = "btnDsOn"
        Me.btnDsOn.Size = New System.Drawing.Size(51, 21)
        Me.btnDsOn.TabIndex = 528
        Me.btnDsOn.Text = "SEND"
        Me.btnDsOn.UseVisualStyleBackColor = False
        Me.btnDsOn.Visible = False
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Location = New System.Drawing.Point(11, 710)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(96, 12)
        Me.Label92.TabIndex = 246
        Me.Label92.Text = "調整モード DS ON"
        '
        'lblSerOkNg
        '
        Me.lblSerOkNg.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblSerOkNg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSerOkNg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblSerOkNg.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSerOkNg.Location = New System.Drawing.Point(293, 31)
        Me.lblSerOkNg.Name = "lblSerOkNg"
        Me.lblSerOkNg.Size = New System.Drawing.Size(87, 20)
        Me.lblSerOkNg.TabIndex = 503
        '
        'btnSerW
        '
        Me.btnSerW.BackColor = System.Drawing.Color.Yellow
        Me.btnSerW.Location = New System.Drawing.Point(235, 30)
        Me.btnSerW.Name = "btnSerW"
        Me.btnSerW.Size = New System.Drawing.Size(51, 22)
        Me.btnSerW.TabIndex = 502
        Me.btnSerW.Text = "SEND"
        Me.btnSerW.UseVisualStyleBackColor = False
        '
        'txtSerW
        '
        Me.txtSerW.Location = New System.Drawing.Point(148, 30)
        Me.txtSerW.MaxLength = 5
        Me.txtSerW.Name = "txtSerW"
        Me.txtSerW.Size = New System.Drawing.Size(79, 19)
        Me.txtSerW.TabIndex = 250
        Me.txtSerW.Text = "1"
        '
        'lblVerOkNg
        '
        Me.lblVerOkNg.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblVerOkNg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVerOkNg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblVerOkNg.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblVerOkNg.Location = New System.Drawing.Point(293, 5)
        Me.lblVerOkNg.Name = "lblVerOkNg"
        Me.lblVerOkNg.Size = New System.Drawing.Size(87, 20)
        Me.lblVerOkNg.TabIndex = 501
        '
        'cmbVer2W
        '
        Me.cmbVer2W.FormattingEnabled = True
        Me.cmbVer2W.Location = New System.Drawing.Point(193, 5)
        Me.cmbVer2W.Name = "cmbVer2W"
        Me.cmbVer2W.Size = New System.Drawing.Size(34, 20)
        Me.cmbVer2W.TabIndex = 240
        Me.cmbVer2W.Text = "0"
        '
        'cmbVer1W
        '
        Me.cmbVer1W.FormattingEnabled = True
        Me.cmbVer1W.Location = New System.Drawing.Point(148, 5)
        Me.cmbVer1W.Name = "cmbVer1W"
        Me.cmbVer1W.Size = New System.Drawing.Size(34, 20)
        Me.cmbVer1W.TabIndex = 239
        Me.cmbVer1W.Text = "1"
        '
        'btnVerW
        '
        Me.btnVerW.BackColor = System.Drawing.Color.Yellow
        Me.btnVerW.Location = New System.Drawing.Point(235, 4)
        Me.btnVerW.Name = "btnVerW"
        Me.btnVerW.Size = New System.Drawing.Size(51, 22)
        Me.btnVerW.TabIndex = 500
        Me.btnVerW.Text = "SEND"
        Me.btnVerW.UseVisualStyleBackColor = False
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.Location = New System.Drawing.Point(16, 9)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(44, 12)
        Me.Label95.TabIndex = 236
        Me.Label95.Text = "Version"
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Location = New System.Drawing.Point(16, 34)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(52, 12)
        Me.Label96.TabIndex = 238
        Me.Label96.Text = "Serial No"
        '
        'btnSpanW
        '
        Me.btnSpanW.BackColor = System.Drawing.Color.Yellow
        Me.btnSpanW.Location = New System.Drawing.Point(234, 430)
        Me.btnSpanW.Name = "btnSpanW"
        Me.btnSpanW.Size = New System.Drawing.Size(51, 21)
        Me.btnSpanW.TabIndex = 516
        Me.btnSpanW.Text = "SEND"
        Me.btnSpanW.UseVisualStyleBackColor = False
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.Location = New System.Drawing.Point(15, 433)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(103, 12)
        Me.Label97.TabIndex = 244
        Me.Label97.Text = "SPAN調整(現在値)"
        '
        'btnZeroW
        '
        Me.btnZeroW.BackColor = System.Drawing.Color.Yellow
        Me.btnZeroW.Location = New System.Drawing.Point(234, 404)
        Me.btnZeroW.Name = "btnZeroW"
        Me.btnZeroW.Size = New System.Drawing.Size(51, 21)
        Me.btnZeroW.TabIndex = 514
        Me.btnZeroW.Text = "SEND"
        Me.btnZeroW.UseVisualStyleBackColor = False
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Location = New System.Drawing.Point(15, 406)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(103, 12)
        Me.Label98.TabIndex = 242
        Me.Label98.Text = "ZERO調整(現在値)"
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label99.Location = New System.Drawing.Point(421, 152)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(144, 19)
        Me.Label99.TabIndex = 347
        Me.Label99.Text = "センサ情報　書込"
        '
        'pnlRead
        '
        Me.pnlRead.AutoScroll = True
        Me.pnlRead.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlRead.Controls.Add(Me.lblTiten_20R)
        Me.pnlRead.Controls.Add(Me.lblDgain)
        Me.pnlRead.Controls.Add(Me.Label45)
        Me.pnlRead.Controls.Add(Me.lblDoffset)
        Me.pnlRead.Controls.Add(Me.Label25)
        Me.pnlRead.Controls.Add(Me.lblBatLevel)
        Me.pnlRead.Controls.Add(Me.Label22)
        Me.pnlRead.Controls.Add(Me.lblWaterLevelR)
        Me.pnlRead.Controls.Add(Me.Label15)
        Me.pnlRead.Controls.Add(Me.Label130)
        Me.pnlRead.Controls.Add(Me.lblRtcSetDate)
        Me.pnlRead.Controls.Add(Me.Label14)
        Me.pnlRead.Controls.Add(Me.lblMesureStop)
        Me.pnlRead.Controls.Add(Me.lblMesureStart)
        Me.pnlRead.Controls.Add(Me.Label9)
        Me.pnlRead.Controls.Add(Me.Label2)
        Me.pnlRead.Controls.Add(Me.lblVrefR)
        Me.pnlRead.Controls.Add(Me.Label5)
        Me.pnlRead.Controls.Add(Me.Label8)
        Me.pnlRead.Controls.Add(Me.lblScaleHR)
        Me.pnlRead.Controls.Add(Me.btnCSConnect)
        Me.pnlRead.Controls.Add(Me.lblCSConnect)
        Me.pnlRead.Controls.Add(Me.Label7)
        Me.pnlRead.Controls.Add(Me.Label6)
        Me.pnlRead.Controls.Add(Me.lblTiten2R)
        Me.pnlRead.Controls.Add(Me.lblSpanR)
        Me.pnlRead.Controls.Add(Me.lblZeroR)
        Me.pnlRead.Controls.Add(Me.Label102)
        Me.pnlRead.Controls.Add(Me.Label103)
        Me.pnlRead.Controls.Add(Me.lblTotalCtR)
        Me.pnlRead.Controls.Add(Me.Label105)
        Me.pnlRead.Controls.Add(Me.lblScaleLR)
        Me.pnlRead.Controls.Add(Me.lblPreheatR)
        Me.pnlRead.Controls.Add(Me.lblIntervalR)
        Me.pnlRead.Controls.Add(Me.lblBatR)
        Me.pnlRead.Controls.Add(Me.Label110)
        Me.pnlRead.Controls.Add(Me.Label111)
        Me.pnlRead.Controls.Add(Me.lblNowMemoryR)
        Me.pnlRead.Controls.Add(Me.lblMesCtR)
        Me.pnlRead.Controls.Add(Me.lblStatesR)
        Me.pnlRead.Controls.Add(Me.lblReserveR)
        Me.pnlRead.Controls.Add(Me.Label116)
        Me.pnlRead.Controls.Add(Me.lblNowTimeR)
        Me.pnlRead.Controls.Add(Me.Label118)
        Me.pnlRead.Controls.Add(Me.lblTitenR)
        Me.pnlRead.Controls.Add(Me.Label120)
        Me.pnlRead.Controls.Add(Me.Label121)
        Me.pnlRead.Controls.Add(Me.lblSerR)
        Me.pnlRead.Controls.Add(Me.Label123)
        Me.pnlRead.Controls.Add(Me.Label124)
        Me.pnlRead.Controls.Add(Me.lblVerR)
        Me.pnlRead.Controls.Add(Me.Label126)
        Me.pnlRead.Controls.Add(Me.btnSenserSettingRead)
        Me.pnlRead.Controls.Add(Me.Label127)
        Me.pnlRead.Controls.Add(Me.Label128)
        Me.pnlRead.Controls.Add(Me.Label129)
        Me.pnlRead.Location = New System.Drawing.Point(9, 181)
        Me.pnlRead.Name = "pnlRead"
        Me.pnlRead.Size = New System.Drawing.Size(398, 326)
        Me.pnlRead.TabIndex = 348
        '
        'lblTiten_20R
        '
        Me.lblTiten_20R.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblTiten_20R.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTiten_20R.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblTiten_20R.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTiten_20R.Location = New System.Drawing.Point(109, 57)
        Me.lblTiten_20R.Name = "lblTiten_20R"
        Me.lblTiten_20R.Size = New System.Drawing.Size(191, 20)
        Me.lblTiten_20R.TabIndex = 612
        '
        'lblDgain
        '
        Me.lblDgain.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblDgain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDgain.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblDgain.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDgain.Location = New System.Drawing.Point(149, 673)
        Me.lblDgain.Name = "lblDgain"
        Me.lblDgain.Size = New System.Drawing.Size(151, 20)
        Me.lblDgain.TabIndex = 611
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(8, 680)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(122, 12)
        Me.Label45.TabIndex = 610
        Me.Label45.Text = "Dgain(0.00001～100倍)"
        '
        'lblDoffset
        '
        Me.lblDoffset.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblDoffset.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDoffset.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblDoffset.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDoffset.Location = New System.Drawing.Point(149, 702)
        Me.lblDoffset.Name = "lblDoffset"
        Me.lblDoffset.Size = New System.Drawing.Size(152, 20)
        Me.lblDoffset.TabIndex = 609
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(9, 709)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(138, 12)
        Me.Label25.TabIndex = 608
        Me.Label25.Text = "Doffset(0.00001～100kPa)"
        '
        'lblBatLevel
        '
        Me.lblBatLevel.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblBatLevel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBatLevel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblBatLevel.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBatLevel.Location = New System.Drawing.Point(105, 639)
        Me.lblBatLevel.Name = "lblBatLevel"
        Me.lblBatLevel.Size = New System.Drawing.Size(195, 20)
        Me.lblBatLevel.TabIndex = 607
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(8, 646)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(69, 12)
        Me.Label22.TabIndex = 606
        Me.Label22.Text = "電池電圧(V)"
        '
        'lblWaterLevelR
        '
        Me.lblWaterLevelR.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblWaterLevelR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblWaterLevelR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblWaterLevelR.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblWaterLevelR.Location = New System.Drawing.Point(105, 605)
        Me.lblWaterLevelR.Name = "lblWaterLevelR"
        Me.lblWaterLevelR.Size = New System.Drawing.Size(195, 20)
        Me.lblWaterLevelR.TabIndex = 605
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(8, 612)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(50, 12)
        Me.Label15.TabIndex = 604
        Me.Label15.Text = "水位（m）"
        '
        'Label130
        '
        Me.Label130.AutoSize = True
        Me.Label130.Location = New System.Drawing.Point(13, 162)
        Me.Label130.Name = "Label130"
        Me.Label130.Size = New System.Drawing.Size(90, 12)
        Me.Label130.TabIndex = 349
        Me.Label130.Text = "センサ情報　読込"
        '
        'lblRtcSetDate
        '
        Me.lblRtcSetDate.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblRtcSetDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRtcSetDate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblRtcSetDate.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRtcSetDate.Location = New System.Drawing.Point(105, 568)
        Me.lblRtcSetDate.Name = "lblRtcSetDate"
        Me.lblRtcSetDate.Size = New System.Drawing.Size(195, 20)
        Me.lblRtcSetDate.TabIndex = 603
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(8, 576)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(64, 12)
        Me.Label14.TabIndex = 602
        Me.Label14.Text = "RTC設定日"
        '
        'lblMesureStop
        '
        Me.lblMesureStop.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblMesureStop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMesureStop.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblMesureStop.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMesureStop.Location = New System.Drawing.Point(105, 535)
        Me.lblMesureStop.Name = "lblMesureStop"
        Me.lblMesureStop.Size = New System.Drawing.Size(195, 20)
        Me.lblMesureStop.TabIndex = 437
        '
        'lblMesureStart
        '
        Me.lblMesureStart.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblMesureStart.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMesureStart.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblMesureStart.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMesureStart.Location = New System.Drawing.Point(105, 508)
        Me.lblMesureStart.Name = "lblMesureStart"
        Me.lblMesureStart.Size = New System.Drawing.Size(195, 20)
        Me.lblMesureStart.TabIndex = 436
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(8, 543)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 12)
        Me.Label9.TabIndex = 435
        Me.Label9.Text = "測定停止時間"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 515)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 12)
        Me.Label2.TabIndex = 434
        Me.Label2.Text = "測定開始時間"
        '
        'lblVrefR
        '
        Me.lblVrefR.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblVrefR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVrefR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblVrefR.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblVrefR.Location = New System.Drawing.Point(105, 426)
        Me.lblVrefR.Name = "lblVrefR"
        Me.lblVrefR.Size = New System.Drawing.Size(68, 20)
        Me.lblVrefR.TabIndex = 432
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 430)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 12)
        Me.Label5.TabIndex = 433
        Me.Label5.Text = "VREF(V)"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 348)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(79, 12)
        Me.Label8.TabIndex = 430
        Me.Label8.Text = "スケール設定_H"
        '
        'lblScaleHR
        '
        Me.lblScaleHR.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblScaleHR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblScaleHR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblScaleHR.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblScaleHR.Location = New System.Drawing.Point(109, 344)
        Me.lblScaleHR.Name = "lblScaleHR"
        Me.lblScaleHR.Size = New System.Drawing.Size(80, 20)
        Me.lblScaleHR.TabIndex = 429
        '
        'btnCSConnect
        '
        Me.btnCSConnect.Location = New System.Drawing.Point(209, 739)
        Me.btnCSConnect.Name = "btnCSConnect"
        Me.btnCSConnect.Size = New System.Drawing.Size(51, 21)
        Me.btnCSConnect.TabIndex = 428
        Me.btnCSConnect.Text = "SEND"
        Me.btnCSConnect.UseVisualStyleBackColor = True
        '
        'lblCSConnect
        '
        Me.lblCSConnect.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblCSConnect.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCSConnect.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblCSConnect.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCSConnect.Location = New System.Drawing.Point(109, 739)
        Me.lblCSConnect.Name = "lblCSConnect"
        Me.lblCSConnect.Size = New System.Drawing.Size(80, 20)
        Me.lblCSConnect.TabIndex = 427
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(11, 743)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(95, 12)
        Me.Label7.TabIndex = 426
        Me.Label7.Text = "ｸﾚｲﾄﾞﾙ-ｾﾝｻ接続"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(15, 89)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 12)
        Me.Label6.TabIndex = 425
        Me.Label6.Text = "地点2"
        '
        'lblTiten2R
        '
        Me.lblTiten2R.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblTiten2R.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTiten2R.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblTiten2R.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTiten2R.Location = New System.Drawing.Point(109, 85)
        Me.lblTiten2R.Name = "lblTiten2R"
        Me.lblTiten2R.Size = New System.Drawing.Size(68, 20)
        Me.lblTiten2R.TabIndex = 424
        '
        'lblSpanR
        '
        Me.lblSpanR.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblSpanR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSpanR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblSpanR.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSpanR.Location = New System.Drawing.Point(105, 483)
        Me.lblSpanR.Name = "lblSpanR"
        Me.lblSpanR.Size = New System.Drawing.Size(80, 20)
        Me.lblSpanR.TabIndex = 423
        '
        'lblZeroR
        '
        Me.lblZeroR.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblZeroR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblZeroR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblZeroR.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblZeroR.Location = New System.Drawing.Point(105, 456)
        Me.lblZeroR.Name = "lblZeroR"
        Me.lblZeroR.Size = New System.Drawing.Size(80, 20)
        Me.lblZeroR.TabIndex = 420
        '
        'Label102
        '
        Me.Label102.AutoSize = True
        Me.Label102.Location = New System.Drawing.Point(11, 458)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(95, 12)
        Me.Label102.TabIndex = 418
        Me.Label102.Text = "ZERO記憶値読込"
        '
        'Label103
        '
        Me.Label103.AutoSize = True
        Me.Label103.Location = New System.Drawing.Point(11, 483)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(95, 12)
        Me.Label103.TabIndex = 421
        Me.Label103.Text = "SPAN調整値読込"
        '
        'lblTotalCtR
        '
        Me.lblTotalCtR.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblTotalCtR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTotalCtR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblTotalCtR.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTotalCtR.Location = New System.Drawing.Point(106, 394)
        Me.lblTotalCtR.Name = "lblTotalCtR"
        Me.lblTotalCtR.Size = New System.Drawing.Size(68, 20)
        Me.lblTotalCtR.TabIndex = 417
        '
        'Label105
        '
        Me.Label105.AutoSize = True
        Me.Label105.Location = New System.Drawing.Point(8, 394)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(84, 12)
        Me.Label105.TabIndex = 416
        Me.Label105.Text = "TOTAL COUNT"
        '
        'lblScaleLR
        '
        Me.lblScaleLR.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblScaleLR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblScaleLR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblScaleLR.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblScaleLR.Location = New System.Drawing.Point(109, 315)
        Me.lblScaleLR.Name = "lblScaleLR"
        Me.lblScaleLR.Size = New System.Drawing.Size(80, 20)
        Me.lblScaleLR.TabIndex = 415
        '
        'lblPreheatR
        '
        Me.lblPreheatR.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblPreheatR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPreheatR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblPreheatR.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPreheatR.Location = New System.Drawing.Point(109, 289)
        Me.lblPreheatR.Name = "lblPreheatR"
        Me.lblPreheatR.Size = New System.Drawing.Size(68, 20)
        Me.lblPreheatR.TabIndex = 414
        '
        'lblIntervalR
        '
        Me.lblIntervalR.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblIntervalR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblIntervalR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblIntervalR.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblIntervalR.Location = New System.Drawing.Point(109, 263)
        Me.lblIntervalR.Name = "lblIntervalR"
        Me.lblIntervalR.Size = New System.Drawing.Size(68, 20)
        Me.lblIntervalR.TabIndex = 413
        '
        'lblBatR
        '
        Me.lblBatR.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblBatR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBatR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblBatR.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBatR.Location = New System.Drawing.Point(109, 233)
        Me.lblBatR.Name = "lblBatR"
        Me.lblBatR.Size = New System.Drawing.Size(132, 20)
        Me.lblBatR.TabIndex = 412
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.Location = New System.Drawing.Point(15, 237)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(53, 12)
        Me.Label110.TabIndex = 411
        Me.Label110.Text = "電池電圧"
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.Location = New System.Drawing.Point(14, 319)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(77, 12)
        Me.Label111.TabIndex = 398
        Me.Label111.Text = "スケール設定_L"
        '
        'lblNowMemoryR
        '
        Me.lblNowMemoryR.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblNowMemoryR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNowMemoryR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblNowMemoryR.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNowMemoryR.Location = New System.Drawing.Point(109, 207)
        Me.lblNowMemoryR.Name = "lblNowMemoryR"
        Me.lblNowMemoryR.Size = New System.Drawing.Size(132, 20)
        Me.lblNowMemoryR.TabIndex = 410
        '
        'lblMesCtR
        '
        Me.lblMesCtR.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblMesCtR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMesCtR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblMesCtR.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMesCtR.Location = New System.Drawing.Point(109, 183)
        Me.lblMesCtR.Name = "lblMesCtR"
        Me.lblMesCtR.Size = New System.Drawing.Size(68, 20)
        Me.lblMesCtR.TabIndex = 409
        '
        'lblStatesR
        '
        Me.lblStatesR.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblStatesR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStatesR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblStatesR.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblStatesR.Location = New System.Drawing.Point(109, 158)
        Me.lblStatesR.Name = "lblStatesR"
        Me.lblStatesR.Size = New System.Drawing.Size(248, 20)
        Me.lblStatesR.TabIndex = 408
        '
        'lblReserveR
        '
        Me.lblReserveR.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblReserveR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblReserveR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblReserveR.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblReserveR.Location = New System.Drawing.Point(109, 134)
        Me.lblReserveR.Name = "lblReserveR"
        Me.lblReserveR.Size = New System.Drawing.Size(192, 20)
        Me.lblReserveR.TabIndex = 407
        '
        'Label116
        '
        Me.Label116.AutoSize = True
        Me.Label116.Location = New System.Drawing.Point(14, 138)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(53, 12)
        Me.Label116.TabIndex = 406
        Me.Label116.Text = "予約状況"
        '
        'lblNowTimeR
        '
        Me.lblNowTimeR.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblNowTimeR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNowTimeR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblNowTimeR.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNowTimeR.Location = New System.Drawing.Point(109, 109)
        Me.lblNowTimeR.Name = "lblNowTimeR"
        Me.lblNowTimeR.Size = New System.Drawing.Size(132, 20)
        Me.lblNowTimeR.TabIndex = 405
        '
        'Label118
        '
        Me.Label118.AutoSize = True
        Me.Label118.Location = New System.Drawing.Point(15, 113)
        Me.Label118.Name = "Label118"
        Me.Label118.Size = New System.Drawing.Size(29, 12)
        Me.Label118.TabIndex = 404
        Me.Label118.Text = "時計"
        '
        'lblTitenR
        '
        Me.lblTitenR.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblTitenR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitenR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblTitenR.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitenR.Location = New System.Drawing.Point(109, 57)
        Me.lblTitenR.Name = "lblTitenR"
        Me.lblTitenR.Size = New System.Drawing.Size(68, 20)
        Me.lblTitenR.TabIndex = 403
        '
        'Label120
        '
        Me.Label120.AutoSize = True
        Me.Label120.Location = New System.Drawing.Point(14, 62)
        Me.Label120.Name = "Label120"
        Me.Label120.Size = New System.Drawing.Size(35, 12)
        Me.Label120.TabIndex = 402
        Me.Label120.Text = "地点1"
        '
        'Label121
        '
        Me.Label121.AutoSize = True
        Me.Label121.Location = New System.Drawing.Point(11, 293)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(73, 12)
        Me.Label121.TabIndex = 397
        Me.Label121.Text = "プレヒート時間"
        '
        'lblSerR
        '
        Me.lblSerR.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblSerR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSerR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblSerR.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSerR.Location = New System.Drawing.Point(109, 32)
        Me.lblSerR.Name = "lblSerR"
        Me.lblSerR.Size = New System.Drawing.Size(68, 20)
        Me.lblSerR.TabIndex = 401
        '
        'Label123
        '
        Me.Label123.AutoSize = True
        Me.Label123.Location = New System.Drawing.Point(14, 37)
        Me.Label123.Name = "Label123"
        Me.Label123.Size = New System.Drawing.Size(54, 12)
        Me.Label123.TabIndex = 400
        Me.Label123.Text = "Serial No."
        '
        'Label124
        '
        Me.Label124.AutoSize = True
        Me.Label124.Location = New System.Drawing.Point(15, 187)
        Me.Label124.Name = "Label124"
        Me.Label124.Size = New System.Drawing.Size(53, 12)
        Me.Label124.TabIndex = 394
        Me.Label124.Text = "測定回数"
        '
        'lblVerR
        '
        Me.lblVerR.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblVerR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblVerR.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblVerR.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblVerR.Location = New System.Drawing.Point(109, 7)
        Me.lblVerR.Name = "lblVerR"
        Me.lblVerR.Size = New System.Drawing.Size(68, 20)
        Me.lblVerR.TabIndex = 601
        '
        'Label126
        '
        Me.Label126.AutoSize = True
        Me.Label126.Location = New System.Drawing.Point(14, 12)
        Me.Label126.Name = "Label126"
        Me.Label126.Size = New System.Drawing.Size(48, 12)
        Me.Label126.TabIndex = 399
        Me.Label126.Text = "Version "
        '
        'btnSenserSettingRead
        '
        Me.btnSenserSettingRead.Location = New System.Drawing.Point(220, 7)
        Me.btnSenserSettingRead.Name = "btnSenserSettingRead"
        Me.btnSenserSettingRead.Size = New System.Drawing.Size(80, 34)
        Me.btnSenserSettingRead.TabIndex = 600
        Me.btnSenserSettingRead.Text = "設定読込"
        Me.btnSenserSettingRead.UseVisualStyleBackColor = True
        '
        'Label127
        '
        Me.Label127.AutoSize = True
        Me.Label127.Location = New System.Drawing.Point(14, 162)
        Me.Label127.Name = "Label127"
        Me.Label127.Size = New System.Drawing.Size(50, 12)
        Me.Label127.TabIndex = 393
        Me.Label127.Text = "ステータス"
        '
        'Label128
        '
        Me.Label128.AutoSize = True
        Me.Label128.Location = New System.Drawing.Point(15, 211)
        Me.Label128.Name = "Label128"
        Me.Label128.Size = New System.Drawing.Size(53, 12)
        Me.Label128.TabIndex = 395
        Me.Label128.Text = "使用メモリ"
        '
        'Label129
        '
        Me.Label129.AutoSize = True
        Me.Label129.Location = New System.Drawing.Point(15, 267)
        Me.Label129.Name = "Label129"
        Me.Label129.Size = New System.Drawing.Size(53, 12)
        Me.Label129.TabIndex = 396
        Me.Label129.Text = "測定間隔"
        '
        'timNowSampling
        '
        Me.timNowSampling.Interval = 5000
        '
        'pnlSave
        '
        Me.pnlSave.AutoScroll = True
        Me.pnlSave.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSave.Controls.Add(Me.lblSaveStopKind)
        Me.pnlSave.Controls.Add(Me.lblSaveMesCount)
        Me.pnlSave.Controls.Add(Me.lblSaveScale)
        Me.pnlSave.Controls.Add(Me.lblSavePreheat)
        Me.pnlSave.Controls.Add(Me.lblSaveInterval)
        Me.pnlSave.Controls.Add(Me.lblSaveStopDateTime)
        Me.pnlSave.Controls.Add(Me.Label24)
        Me.pnlSave.Controls.Add(Me.lblSaveStartDateTime)
        Me.pnlSave.Controls.Add(Me.Label29)
        Me.pnlSave.Controls.Add(Me.cmbSaveEprSelect)
        Me.pnlSave.Controls.Add(Me.btnSaveData)
        Me.pnlSave.Controls.Add(Me.Label30)
        Me.pnlSave.Controls.Add(Me.Label31)
        Me.pnlSave.Controls.Add(Me.Label41)
        Me.pnlSave.Controls.Add(Me.Label42)
        Me.pnlSave.Controls.Add(Me.Label43)
        Me.pnlSave.Controls.Add(Me.Label44)
        Me.pnlSave.Location = New System.Drawing.Point(1261, 464)
        Me.pnlSave.Name = "pnlSave"
        Me.pnlSave.Size = New System.Drawing.Size(248, 259)
        Me.pnlSave.TabIndex = 353
        Me.pnlSave.Visible = False
        '
        'lblSaveStopKind
        '
        Me.lblSaveStopKind.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblSaveStopKind.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSaveStopKind.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblSaveStopKind.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSaveStopKind.Location = New System.Drawing.Point(106, 220)
        Me.lblSaveStopKind.Name = "lblSaveStopKind"
        Me.lblSaveStopKind.Size = New System.Drawing.Size(100, 20)
        Me.lblSaveStopKind.TabIndex = 375
        '
        'lblSaveMesCount
        '
        Me.lblSaveMesCount.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblSaveMesCount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSaveMesCount.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblSaveMesCount.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSaveMesCount.Location = New System.Drawing.Point(106, 192)
        Me.lblSaveMesCount.Name = "lblSaveMesCount"
        Me.lblSaveMesCount.Size = New System.Drawing.Size(100, 20)
        Me.lblSaveMesCount.TabIndex = 374
        '
        'lblSaveScale
        '
        Me.lblSaveScale.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblSaveScale.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSaveScale.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblSaveScale.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSaveScale.Location = New System.Drawing.Point(106, 167)
        Me.lblSaveScale.Name = "lblSaveScale"
        Me.lblSaveScale.Size = New System.Drawing.Size(100, 20)
        Me.lblSaveScale.TabIndex = 373
        '
        'lblSavePreheat
        '
        Me.lblSavePreheat.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblSavePreheat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSavePreheat.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblSavePreheat.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSavePreheat.Location = New System.Drawing.Point(106, 141)
        Me.lblSavePreheat.Name = "lblSavePreheat"
        Me.lblSavePreheat.Size = New System.Drawing.Size(100, 20)
        Me.lblSavePreheat.TabIndex = 372
        '
        'lblSaveInterval
        '
        Me.lblSaveInterval.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblSaveInterval.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSaveInterval.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblSaveInterval.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSaveInterval.Location = New System.Drawing.Point(106, 115)
        Me.lblSaveInterval.Name = "lblSaveInterval"
        Me.lblSaveInterval.Size = New System.Drawing.Size(100, 20)
        Me.lblSaveInterval.TabIndex = 366
        '
        'lblSaveStopDateTime
        '
        Me.lblSaveStopDateTime.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblSaveStopDateTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSaveStopDateTime.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblSaveStopDateTime.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSaveStopDateTime.Location = New System.Drawing.Point(106, 90)
        Me.lblSaveStopDateTime.Name = "lblSaveStopDateTime"
        Me.lblSaveStopDateTime.Size = New System.Drawing.Size(100, 20)
        Me.lblSaveStopDateTime.TabIndex = 371
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(14, 97)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(58, 12)
        Me.Label24.TabIndex = 370
        Me.Label24.Text = "STOP日時"
        '
        'lblSaveStartDateTime
        '
        Me.lblSaveStartDateTime.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblSaveStartDateTime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSaveStartDateTime.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblSaveStartDateTime.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSaveStartDateTime.Location = New System.Drawing.Point(106, 64)
        Me.lblSaveStartDateTime.Name = "lblSaveStartDateTime"
        Me.lblSaveStartDateTime.Size = New System.Drawing.Size(100, 20)
        Me.lblSaveStartDateTime.TabIndex = 367
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(8, 19)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(57, 12)
        Me.Label29.TabIndex = 369
        Me.Label29.Text = "データ選択"
        '
        'cmbSaveEprSelect
        '
        Me.cmbSaveEprSelect.FormattingEnabled = True
        Me.cmbSaveEprSelect.Location = New System.Drawing.Point(10, 37)
        Me.cmbSaveEprSelect.Name = "cmbSaveEprSelect"
        Me.cmbSaveEprSelect.Size = New System.Drawing.Size(93, 20)
        Me.cmbSaveEprSelect.TabIndex = 359
        '
        'btnSaveData
        '
        Me.btnSaveData.Location = New System.Drawing.Point(120, 9)
        Me.btnSaveData.Name = "btnSaveData"
        Me.btnSaveData.Size = New System.Drawing.Size(86, 33)
        Me.btnSaveData.TabIndex = 358
        Me.btnSaveData.Text = "データ保存"
        Me.btnSaveData.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(14, 224)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(63, 12)
        Me.Label30.TabIndex = 365
        Me.Label30.Text = "停止の種類"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(14, 200)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(53, 12)
        Me.Label31.TabIndex = 364
        Me.Label31.Text = "測定回数"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(14, 71)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(66, 12)
        Me.Label41.TabIndex = 363
        Me.Label41.Text = "START日時"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(14, 172)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(43, 12)
        Me.Label42.TabIndex = 362
        Me.Label42.Text = "スケール"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(14, 146)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(73, 12)
        Me.Label43.TabIndex = 361
        Me.Label43.Text = "プレヒート時間"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(14, 122)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(85, 12)
        Me.Label44.TabIndex = 360
        Me.Label44.Text = "インターバル時間"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(1289, 450)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(67, 12)
        Me.Label13.TabIndex = 354
        Me.Label13.Text = "データー保存"
        Me.Label13.Visible = False
        '
        'timNowTimer
        '
        Me.timNowTimer.Interval = 1000
        '
        'lstLog
        '
        Me.lstLog.FormattingEnabled = True
        Me.lstLog.ItemHeight = 12
        Me.lstLog.Location = New System.Drawing.Point(338, 9)
        Me.lstLog.Name = "lstLog"
        Me.lstLog.Size = New System.Drawing.Size(401, 64)
        Me.lstLog.TabIndex = 355
        '
        'btnListDataSave
        '
        Me.btnListDataSave.Location = New System.Drawing.Point(338, 78)
        Me.btnListDataSave.Name = "btnListDataSave"
        Me.btnListDataSave.Size = New System.Drawing.Size(141, 26)
        Me.btnListDataSave.TabIndex = 359
        Me.btnListDataSave.Text = "リストデータ　　保存"
        Me.btnListDataSave.UseVisualStyleBackColor = True
        '
        'timDsOn
        '
        Me.timDsOn.Interval = 30000
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label19.Location = New System.Drawing.Point(9, 154)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(121, 16)
        Me.Label19.TabIndex = 360
        Me.Label19.Text = "センサ情報　読込"
        '
        'btnHensuR
        '
        Me.btnHensuR.Location = New System.Drawing.Point(757, 78)
        Me.btnHensuR.Name = "btnHensuR"
        Me.btnHensuR.Size = New System.Drawing.Size(75, 23)
        Me.btnHensuR.TabIndex = 362
        Me.btnHensuR.Text = "変数読込"
        Me.btnHensuR.UseVisualStyleBackColor = True
        Me.btnHensuR.Visible = False
        '
        'frmSettingDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(857, 510)
        Me.Controls.Add(Me.btnHensuR)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.btnListDataSave)
        Me.Controls.Add(Me.lstLog)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.pnlSave)
        Me.Controls.Add(Me.pnlRead)
        Me.Controls.Add(Me.Label99)
        Me.Controls.Add(Me.pnlWrite)
        Me.Controls.Add(Me.grpMesure)
        Me.Controls.Add(Me.GroupBox7)
        Me.Name = "frmSettingDetail"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "詳細設定画面"
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.grpMesure.ResumeLayout(False)
        Me.grpMesure.PerformLayout()
        Me.pnlWrite.ResumeLayout(False)
        Me.pnlWrite.PerformLayout()
        Me.pnlRead.ResumeLayout(False)
        Me.pnlRead.PerformLayout()
        Me.pnlSave.ResumeLayout(False)
        Me.pnlSave.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
