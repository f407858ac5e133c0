Imports System.Windows.Forms

Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuConnect = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMesureStart = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDataSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSetting = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuComSetting = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBeforeData = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAdjustRtc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRtcTime = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPcTime = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeltaAir = New System.Windows.Forms.ToolStripMenuItem()
        Me.基準大気圧データToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeltaAirType = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeltaAirSerial = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWaterLevel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeltaAirTiten1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeltaAirTiten2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeltaAirInterval = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeltaAirStart = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeltaAirStop = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeltaAirMesCt = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeltaAirStopKind = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyDeltaAirFromFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyDeltaAirToFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEnd = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblState = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblEndType = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lblVer = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblType = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lblWaterLevel = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lblStop = New System.Windows.Forms.Label()
        Me.lblStart = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblTiten2 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblTiten1 = New System.Windows.Forms.Label()
        Me.lblInterval = New System.Windows.Forms.Label()
        Me.lblMemory = New System.Windows.Forms.Label()
        Me.lblSenserState = New System.Windows.Forms.Label()
        Me.lblSerial = New System.Windows.Forms.Label()
        Me.lblBattery = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblNowPress = New System.Windows.Forms.Label()
        Me.lblNowTemp = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblTime = New System.Windows.Forms.Label()
        Me.timDataRead = New System.Windows.Forms.Timer(Me.components)
        Me.tim5minutes = New System.Windows.Forms.Timer(Me.components)
        Me.timNowPcTime = New System.Windows.Forms.Timer(Me.components)
        Me.timSaveTimeState = New System.Windows.Forms.Timer(Me.components)
        Me.lblCaution1 = New System.Windows.Forms.Label()
        Me.lblCaution2 = New System.Windows.Forms.Label()
        Me.lblCaution3 = New System.Windows.Forms.Label()
        Me.timCaution = New System.Windows.Forms.Timer(Me.components)
        Me.timMesureStart = New System.Windows.Forms.Timer(Me.components)
        Me.timDataSave = New System.Windows.Forms.Timer(Me.components)
        Me.timBeforeData = New System.Windows.Forms.Timer(Me.components)
        Me.timAdjustRtc = New System.Windows.Forms.Timer(Me.components)
        Me.timComSetting = New System.Windows.Forms.Timer(Me.components)
        Me.timConnect = New System.Windows.Forms.Timer(Me.components)
        Me.timEnd = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuConnect, Me.mnuMesureStart, Me.mnuDataSave, Me.mnuSetting, Me.mnuEnd})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(763, 32)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuConnect
        '
        Me.mnuConnect.Font = New System.Drawing.Font("Meiryo UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.mnuConnect.Name = "mnuConnect"
        Me.mnuConnect.Size = New System.Drawing.Size(60, 28)
        Me.mnuConnect.Text = "接続"
        '
        'mnuMesureStart
        '
        Me.mnuMesureStart.Font = New System.Drawing.Font("Meiryo UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.mnuMesureStart.Name = "mnuMesureStart"
        Me.mnuMesureStart.Size = New System.Drawing.Size(98, 28)
        Me.mnuMesureStart.Text = "測定開始"
        '
        'mnuDataSave
        '
        Me.mnuDataSave.Font = New System.Drawing.Font("Meiryo UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.mnuDataSave.Name = "mnuDataSave"
        Me.mnuDataSave.Size = New System.Drawing.Size(143, 28)
        Me.mnuDataSave.Text = "測定データ回収"
        '
        'mnuSetting
        '
        Me.mnuSetting.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuComSetting, Me.mnuBeforeData, Me.mnuAdjustRtc, Me.mnuDeltaAir})
        Me.mnuSetting.Font = New System.Drawing.Font("Meiryo UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.mnuSetting.Name = "mnuSetting"
        Me.mnuSetting.Size = New System.Drawing.Size(60, 28)
        Me.mnuSetting.Text = "設定"
        '
        'mnuComSetting
        '
        Me.mnuComSetting.Name = "mnuComSetting"
        Me.mnuComSetting.Size = New System.Drawing.Size(462, 28)
        Me.mnuComSetting.Text = "設定"
        '
        'mnuBeforeData
        '
        Me.mnuBeforeData.Name = "mnuBeforeData"
        Me.mnuBeforeData.Size = New System.Drawing.Size(462, 28)
        Me.mnuBeforeData.Text = "前回のデータ保存"
        '
        'mnuAdjustRtc
        '
        Me.mnuAdjustRtc.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRtcTime, Me.mnuPcTime})
        Me.mnuAdjustRtc.Name = "mnuAdjustRtc"
        Me.mnuAdjustRtc.Size = New System.Drawing.Size(462, 28)
        Me.mnuAdjustRtc.Text = "センサの時計をPCの時計に合わせる(ｸﾘｯｸで設定)"
        '
        'mnuRtcTime
        '
        Me.mnuRtcTime.Name = "mnuRtcTime"
        Me.mnuRtcTime.Size = New System.Drawing.Size(88, 28)
        Me.mnuRtcTime.Text = "-"
        '
        'mnuPcTime
        '
        Me.mnuPcTime.Name = "mnuPcTime"
        Me.mnuPcTime.Size = New System.Drawing.Size(88, 28)
        Me.mnuPcTime.Text = "-"
        '
        'mnuDeltaAir
        '
        Me.mnuDeltaAir.CheckOnClick = True
        Me.mnuDeltaAir.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.基準大気圧データToolStripMenuItem, Me.mnuDeltaAirType, Me.mnuDeltaAirSerial, Me.mnuWaterLevel, Me.mnuDeltaAirTiten1, Me.mnuDeltaAirTiten2, Me.mnuDeltaAirInterval, Me.mnuDeltaAirStart, Me.mnuDeltaAirStop, Me.mnuDeltaAirMesCt, Me.mnuDeltaAirStopKind, Me.mnuCopyDeltaAirFromFile, Me.mnuCopyDeltaAirToFile})
        Me.mnuDeltaAir.Name = "mnuDeltaAir"
        Me.mnuDeltaAir.Size = New System.Drawing.Size(462, 28)
        Me.mnuDeltaAir.Text = "基準大気圧補正をする(ｸﾘｯｸでON/OFF)"
        '
        '基準大気圧データToolStripMenuItem
        '
        Me.基準大気圧データToolStripMenuItem.Enabled = False
        Me.基準大気圧データToolStripMenuItem.Name = "基準大気圧データToolStripMenuItem"
        Me.基準大気圧データToolStripMenuItem.Size = New System.Drawing.Size(306, 28)
        Me.基準大気圧データToolStripMenuItem.Text = "---基準大気圧データ情報---"
        '
        'mnuDeltaAirType
        '
        Me.mnuDeltaAirType.Enabled = False
        Me.mnuDeltaAirType.Name = "mnuDeltaAirType"
        Me.mnuDeltaAirType.Size = New System.Drawing.Size(306, 28)
        Me.mnuDeltaAirType.Text = "型番：-"
        '
        'mnuDeltaAirSerial
        '
        Me.mnuDeltaAirSerial.Enabled = False
        Me.mnuDeltaAirSerial.Name = "mnuDeltaAirSerial"
        Me.mnuDeltaAirSerial.Size = New System.Drawing.Size(306, 28)
        Me.mnuDeltaAirSerial.Text = "製番：-"
        '
        'mnuWaterLevel
        '
        Me.mnuWaterLevel.Enabled = False
        Me.mnuWaterLevel.Name = "mnuWaterLevel"
        Me.mnuWaterLevel.Size = New System.Drawing.Size(306, 28)
        Me.mnuWaterLevel.Text = "水位スケール：-"
        '
        'mnuDeltaAirTiten1
        '
        Me.mnuDeltaAirTiten1.Enabled = False
        Me.mnuDeltaAirTiten1.Name = "mnuDeltaAirTiten1"
        Me.mnuDeltaAirTiten1.Size = New System.Drawing.Size(306, 28)
        Me.mnuDeltaAirTiten1.Text = "地点1：-"
        '
        'mnuDeltaAirTiten2
        '
        Me.mnuDeltaAirTiten2.Enabled = False
        Me.mnuDeltaAirTiten2.Name = "mnuDeltaAirTiten2"
        Me.mnuDeltaAirTiten2.Size = New System.Drawing.Size(306, 28)
        Me.mnuDeltaAirTiten2.Text = "地点2：-"
        '
        'mnuDeltaAirInterval
        '
        Me.mnuDeltaAirInterval.Enabled = False
        Me.mnuDeltaAirInterval.Name = "mnuDeltaAirInterval"
        Me.mnuDeltaAirInterval.Size = New System.Drawing.Size(306, 28)
        Me.mnuDeltaAirInterval.Text = "測定間隔：-"
        '
        'mnuDeltaAirStart
        '
        Me.mnuDeltaAirStart.Enabled = False
        Me.mnuDeltaAirStart.Name = "mnuDeltaAirStart"
        Me.mnuDeltaAirStart.Size = New System.Drawing.Size(306, 28)
        Me.mnuDeltaAirStart.Text = "測定開始：-"
        '
        'mnuDeltaAirStop
        '
        Me.mnuDeltaAirStop.Enabled = False
        Me.mnuDeltaAirStop.Name = "mnuDeltaAirStop"
        Me.mnuDeltaAirStop.Size = New System.Drawing.Size(306, 28)
        Me.mnuDeltaAirStop.Text = "測定停止：-"
        '
        'mnuDeltaAirMesCt
        '
        Me.mnuDeltaAirMesCt.Enabled = False
        Me.mnuDeltaAirMesCt.Name = "mnuDeltaAirMesCt"
        Me.mnuDeltaAirMesCt.Size = New System.Drawing.Size(306, 28)
        Me.mnuDeltaAirMesCt.Text = "測定データ数：-"
        '
        'mnuDeltaAirStopKind
        '
        Me.mnuDeltaAirStopKind.Enabled = False
        Me.mnuDeltaAirStopKind.Name = "mnuDeltaAirStopKind"
        Me.mnuDeltaAirStopKind.Size = New System.Drawing.Size(306, 28)
        Me.mnuDeltaAirStopKind.Text = "停止の種類：-"
        '
        'mnuCopyDeltaAirFromFile
        '
        Me.mnuCopyDeltaAirFromFile.Name = "mnuCopyDeltaAirFromFile"
        Me.mnuCopyDeltaAirFromFile.Size = New System.Drawing.Size(306, 28)
        Me.mnuCopyDeltaAirFromFile.Text = "◆基準大気圧データ読込"
        '
        'mnuCopyDeltaAirToFile
        '
        Me.mnuCopyDeltaAirToFile.Name = "mnuCopyDeltaAirToFile"
        Me.mnuCopyDeltaAirToFile.Size = New System.Drawing.Size(306, 28)
        Me.mnuCopyDeltaAirToFile.Text = "◆基準大気圧データ保存"
        '
        'mnuEnd
        '
        Me.mnuEnd.Font = New System.Drawing.Font("Meiryo UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.mnuEnd.Name = "mnuEnd"
        Me.mnuEnd.Size = New System.Drawing.Size(60, 28)
        Me.mnuEnd.Text = "終了"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(32, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 16)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "状態"
        '
        'lblState
        '
        Me.lblState.AutoSize = True
        Me.lblState.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblState.Location = New System.Drawing.Point(128, 54)
        Me.lblState.Name = "lblState"
        Me.lblState.Size = New System.Drawing.Size(116, 16)
        Me.lblState.TabIndex = 8
        Me.lblState.Text = "クレイドル未接続"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(32, 139)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 16)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "圧力"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(32, 223)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 16)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "温度"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(211, 139)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 16)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "kPa(abs)"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(211, 223)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(24, 16)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "℃"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblEndType)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.lblVer)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.lblType)
        Me.GroupBox1.Controls.Add(Me.Label22)
        Me.GroupBox1.Controls.Add(Me.lblWaterLevel)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.lblStop)
        Me.GroupBox1.Controls.Add(Me.lblStart)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.lblTiten2)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.lblTiten1)
        Me.GroupBox1.Controls.Add(Me.lblInterval)
        Me.GroupBox1.Controls.Add(Me.lblMemory)
        Me.GroupBox1.Controls.Add(Me.lblSenserState)
        Me.GroupBox1.Controls.Add(Me.lblSerial)
        Me.GroupBox1.Controls.Add(Me.lblBattery)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Location = New System.Drawing.Point(393, 45)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(358, 367)
        Me.GroupBox1.TabIndex = 15
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "センサ情報"
        '
        'lblEndType
        '
        Me.lblEndType.AutoSize = True
        Me.lblEndType.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblEndType.Location = New System.Drawing.Point(115, 52)
        Me.lblEndType.Name = "lblEndType"
        Me.lblEndType.Size = New System.Drawing.Size(14, 13)
        Me.lblEndType.TabIndex = 49
        Me.lblEndType.Text = "-"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label19.Location = New System.Drawing.Point(21, 52)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(59, 13)
        Me.Label19.TabIndex = 48
        Me.Label19.Text = "終了条件"
        '
        'lblVer
        '
        Me.lblVer.AutoSize = True
        Me.lblVer.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblVer.Location = New System.Drawing.Point(115, 127)
        Me.lblVer.Name = "lblVer"
        Me.lblVer.Size = New System.Drawing.Size(14, 13)
        Me.lblVer.TabIndex = 47
        Me.lblVer.Text = "-"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label15.Location = New System.Drawing.Point(19, 127)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(57, 13)
        Me.Label15.TabIndex = 46
        Me.Label15.Text = "バージョン"
        '
        'lblType
        '
        Me.lblType.AutoSize = True
        Me.lblType.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblType.Location = New System.Drawing.Point(115, 75)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(14, 13)
        Me.lblType.TabIndex = 45
        Me.lblType.Text = "-"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label22.Location = New System.Drawing.Point(21, 75)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(33, 13)
        Me.Label22.TabIndex = 44
        Me.Label22.Text = "型番"
        '
        'lblWaterLevel
        '
        Me.lblWaterLevel.AutoSize = True
        Me.lblWaterLevel.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblWaterLevel.Location = New System.Drawing.Point(115, 151)
        Me.lblWaterLevel.Name = "lblWaterLevel"
        Me.lblWaterLevel.Size = New System.Drawing.Size(14, 13)
        Me.lblWaterLevel.TabIndex = 43
        Me.lblWaterLevel.Text = "-"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label18.Location = New System.Drawing.Point(17, 151)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(75, 13)
        Me.Label18.TabIndex = 42
        Me.Label18.Text = "水圧スケール"
        '
        'lblStop
        '
        Me.lblStop.AutoSize = True
        Me.lblStop.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblStop.Location = New System.Drawing.Point(115, 334)
        Me.lblStop.Name = "lblStop"
        Me.lblStop.Size = New System.Drawing.Size(14, 13)
        Me.lblStop.TabIndex = 41
        Me.lblStop.Text = "-"
        '
        'lblStart
        '
        Me.lblStart.AutoSize = True
        Me.lblStart.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblStart.Location = New System.Drawing.Point(115, 310)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(14, 13)
        Me.lblStart.TabIndex = 40
        Me.lblStart.Text = "-"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.Location = New System.Drawing.Point(17, 334)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(59, 13)
        Me.Label14.TabIndex = 39
        Me.Label14.Text = "測定停止"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(17, 310)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(59, 13)
        Me.Label7.TabIndex = 38
        Me.Label7.Text = "測定開始"
        '
        'lblTiten2
        '
        Me.lblTiten2.AutoSize = True
        Me.lblTiten2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTiten2.Location = New System.Drawing.Point(116, 204)
        Me.lblTiten2.Name = "lblTiten2"
        Me.lblTiten2.Size = New System.Drawing.Size(14, 13)
        Me.lblTiten2.TabIndex = 35
        Me.lblTiten2.Text = "-"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(19, 204)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(66, 13)
        Me.Label6.TabIndex = 34
        Me.Label6.Text = "地点情報2"
        '
        'lblTiten1
        '
        Me.lblTiten1.AutoSize = True
        Me.lblTiten1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTiten1.Location = New System.Drawing.Point(116, 177)
        Me.lblTiten1.Name = "lblTiten1"
        Me.lblTiten1.Size = New System.Drawing.Size(14, 13)
        Me.lblTiten1.TabIndex = 33
        Me.lblTiten1.Text = "-"
        '
        'lblInterval
        '
        Me.lblInterval.AutoSize = True
        Me.lblInterval.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblInterval.Location = New System.Drawing.Point(116, 284)
        Me.lblInterval.Name = "lblInterval"
        Me.lblInterval.Size = New System.Drawing.Size(14, 13)
        Me.lblInterval.TabIndex = 28
        Me.lblInterval.Text = "-"
        '
        'lblMemory
        '
        Me.lblMemory.AutoSize = True
        Me.lblMemory.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMemory.Location = New System.Drawing.Point(115, 232)
        Me.lblMemory.Name = "lblMemory"
        Me.lblMemory.Size = New System.Drawing.Size(14, 13)
        Me.lblMemory.TabIndex = 27
        Me.lblMemory.Text = "-"
        '
        'lblSenserState
        '
        Me.lblSenserState.AutoSize = True
        Me.lblSenserState.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSenserState.Location = New System.Drawing.Point(115, 27)
        Me.lblSenserState.Name = "lblSenserState"
        Me.lblSenserState.Size = New System.Drawing.Size(14, 13)
        Me.lblSenserState.TabIndex = 23
        Me.lblSenserState.Text = "-"
        '
        'lblSerial
        '
        Me.lblSerial.AutoSize = True
        Me.lblSerial.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSerial.Location = New System.Drawing.Point(114, 102)
        Me.lblSerial.Name = "lblSerial"
        Me.lblSerial.Size = New System.Drawing.Size(14, 13)
        Me.lblSerial.TabIndex = 22
        Me.lblSerial.Text = "-"
        '
        'lblBattery
        '
        Me.lblBattery.AutoSize = True
        Me.lblBattery.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBattery.Location = New System.Drawing.Point(115, 260)
        Me.lblBattery.Name = "lblBattery"
        Me.lblBattery.Size = New System.Drawing.Size(14, 13)
        Me.lblBattery.TabIndex = 21
        Me.lblBattery.Text = "-"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label13.Location = New System.Drawing.Point(17, 284)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(59, 13)
        Me.Label13.TabIndex = 20
        Me.Label13.Text = "測定間隔"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.Location = New System.Drawing.Point(17, 232)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(60, 13)
        Me.Label12.TabIndex = 19
        Me.Label12.Text = "使用メモリ"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.Location = New System.Drawing.Point(20, 27)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(33, 13)
        Me.Label11.TabIndex = 18
        Me.Label11.Text = "測定"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Location = New System.Drawing.Point(18, 177)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(66, 13)
        Me.Label10.TabIndex = 17
        Me.Label10.Text = "地点情報1"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(17, 260)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 13)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "電池寿命"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(20, 102)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(33, 13)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "製番"
        '
        'lblNowPress
        '
        Me.lblNowPress.AutoSize = True
        Me.lblNowPress.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNowPress.Location = New System.Drawing.Point(128, 139)
        Me.lblNowPress.Name = "lblNowPress"
        Me.lblNowPress.Size = New System.Drawing.Size(16, 16)
        Me.lblNowPress.TabIndex = 16
        Me.lblNowPress.Text = "-"
        '
        'lblNowTemp
        '
        Me.lblNowTemp.AutoSize = True
        Me.lblNowTemp.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNowTemp.Location = New System.Drawing.Point(128, 223)
        Me.lblNowTemp.Name = "lblNowTemp"
        Me.lblNowTemp.Size = New System.Drawing.Size(16, 16)
        Me.lblNowTemp.TabIndex = 17
        Me.lblNowTemp.Text = "-"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label16.Location = New System.Drawing.Point(32, 312)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(40, 16)
        Me.Label16.TabIndex = 40
        Me.Label16.Text = "日時"
        '
        'lblTime
        '
        Me.lblTime.AutoSize = True
        Me.lblTime.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTime.Location = New System.Drawing.Point(129, 312)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(16, 16)
        Me.lblTime.TabIndex = 41
        Me.lblTime.Text = "-"
        '
        'lblCaution1
        '
        Me.lblCaution1.AutoSize = True
        Me.lblCaution1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCaution1.ForeColor = System.Drawing.Color.Red
        Me.lblCaution1.Location = New System.Drawing.Point(128, 54)
        Me.lblCaution1.Name = "lblCaution1"
        Me.lblCaution1.Size = New System.Drawing.Size(197, 16)
        Me.lblCaution1.TabIndex = 42
        Me.lblCaution1.Text = "電池電圧が低下しています！"
        Me.lblCaution1.Visible = False
        '
        'lblCaution2
        '
        Me.lblCaution2.AutoSize = True
        Me.lblCaution2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCaution2.ForeColor = System.Drawing.Color.Red
        Me.lblCaution2.Location = New System.Drawing.Point(128, 75)
        Me.lblCaution2.Name = "lblCaution2"
        Me.lblCaution2.Size = New System.Drawing.Size(227, 16)
        Me.lblCaution2.TabIndex = 43
        Me.lblCaution2.Text = "測定中の場合は測定停止をして、"
        Me.lblCaution2.Visible = False
        '
        'lblCaution3
        '
        Me.lblCaution3.AutoSize = True
        Me.lblCaution3.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCaution3.ForeColor = System.Drawing.Color.Red
        Me.lblCaution3.Location = New System.Drawing.Point(128, 97)
        Me.lblCaution3.Name = "lblCaution3"
        Me.lblCaution3.Size = New System.Drawing.Size(207, 16)
        Me.lblCaution3.TabIndex = 44
        Me.lblCaution3.Text = "測定データ回収をしてください！"
        Me.lblCaution3.Visible = False
        '
        'timCaution
        '
        Me.timCaution.Interval = 500
        '
        'timMesureStart
        '
        Me.timMesureStart.Interval = 3000
        '
        'timDataSave
        '
        Me.timDataSave.Interval = 3000
        '
        'timBeforeData
        '
        Me.timBeforeData.Interval = 3000
        '
        'timAdjustRtc
        '
        Me.timAdjustRtc.Interval = 3000
        '
        'timComSetting
        '
        Me.timComSetting.Interval = 3000
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(763, 425)
        Me.Controls.Add(Me.lblCaution3)
        Me.Controls.Add(Me.lblCaution2)
        Me.Controls.Add(Me.lblCaution1)
        Me.Controls.Add(Me.lblTime)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.lblNowTemp)
        Me.Controls.Add(Me.lblNowPress)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblState)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RALVONIA-PG-02（メイン画面）"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
