<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMesureStart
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dtpStart = New System.Windows.Forms.DateTimePicker()
        Me.lblNowTime = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rdbTime1Start = New System.Windows.Forms.RadioButton()
        Me.rdbQuickStart = New System.Windows.Forms.RadioButton()
        Me.gpbTiten = New System.Windows.Forms.GroupBox()
        Me.txtTiten1_20 = New System.Windows.Forms.TextBox()
        Me.cmbTiten1 = New System.Windows.Forms.ComboBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cmbInterval = New System.Windows.Forms.ComboBox()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.cmbTiten2 = New System.Windows.Forms.ComboBox()
        Me.timNowTime = New System.Windows.Forms.Timer(Me.components)
        Me.timBtnCancel = New System.Windows.Forms.Timer(Me.components)
        Me.timBtnOk = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtEndData = New System.Windows.Forms.TextBox()
        Me.dtpEnd = New System.Windows.Forms.DateTimePicker()
        Me.rdbEndDateTime = New System.Windows.Forms.RadioButton()
        Me.rdbEndData = New System.Windows.Forms.RadioButton()
        Me.rdbEndMaxData = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        Me.gpbTiten.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.dtpStart)
        Me.GroupBox1.Controls.Add(Me.lblNowTime)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.rdbTime1Start)
        Me.GroupBox1.Controls.Add(Me.rdbQuickStart)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(319, 236)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "測定開始条件"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 160)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(307, 73)
        Me.Label4.TabIndex = 32
        Me.Label4.Text = "※測定タイミングを00秒に合わせている為、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　「すぐに開始」設定でも実際の測定開始時間は" & Global.Microsoft.VisualBasic.ChrW(13) &
    Global.Microsoft.VisualBasic.ChrW(10) & "　数十秒後になります。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　「予約」設定の場合は予約時間の2分前までには" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　測" &
    "定開始をするようお願いします。"
        '
        'dtpStart
        '
        Me.dtpStart.Location = New System.Drawing.Point(98, 105)
        Me.dtpStart.Name = "dtpStart"
        Me.dtpStart.Size = New System.Drawing.Size(161, 19)
        Me.dtpStart.TabIndex = 31
        '
        'lblNowTime
        '
        Me.lblNowTime.AutoSize = True
        Me.lblNowTime.Location = New System.Drawing.Point(70, 29)
        Me.lblNowTime.Name = "lblNowTime"
        Me.lblNowTime.Size = New System.Drawing.Size(11, 12)
        Me.lblNowTime.TabIndex = 28
        Me.lblNowTime.Text = "-"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 12)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "現在時刻"
        '
        'rdbTime1Start
        '
        Me.rdbTime1Start.AutoSize = True
        Me.rdbTime1Start.Location = New System.Drawing.Point(6, 108)
        Me.rdbTime1Start.Name = "rdbTime1Start"
        Me.rdbTime1Start.Size = New System.Drawing.Size(47, 16)
        Me.rdbTime1Start.TabIndex = 1
        Me.rdbTime1Start.Text = "予約"
        Me.rdbTime1Start.UseVisualStyleBackColor = True
        '
        'rdbQuickStart
        '
        Me.rdbQuickStart.AutoSize = True
        Me.rdbQuickStart.Checked = True
        Me.rdbQuickStart.Location = New System.Drawing.Point(6, 68)
        Me.rdbQuickStart.Name = "rdbQuickStart"
        Me.rdbQuickStart.Size = New System.Drawing.Size(74, 16)
        Me.rdbQuickStart.TabIndex = 0
        Me.rdbQuickStart.TabStop = True
        Me.rdbQuickStart.Text = "すぐに開始"
        Me.rdbQuickStart.UseVisualStyleBackColor = True
        '
        'gpbTiten
        '
        Me.gpbTiten.Controls.Add(Me.txtTiten1_20)
        Me.gpbTiten.Controls.Add(Me.cmbTiten1)
        Me.gpbTiten.Location = New System.Drawing.Point(12, 254)
        Me.gpbTiten.Name = "gpbTiten"
        Me.gpbTiten.Size = New System.Drawing.Size(239, 72)
        Me.gpbTiten.TabIndex = 2
        Me.gpbTiten.TabStop = False
        Me.gpbTiten.Text = "地点情報1（半角英数字" & Global.Microsoft.VisualBasic.ChrW(12288) & "カンマは禁止）"
        '
        'txtTiten1_20
        '
        Me.txtTiten1_20.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.txtTiten1_20.Location = New System.Drawing.Point(27, 30)
        Me.txtTiten1_20.Name = "txtTiten1_20"
        Me.txtTiten1_20.Size = New System.Drawing.Size(187, 19)
        Me.txtTiten1_20.TabIndex = 21
        '
        'cmbTiten1
        '
        Me.cmbTiten1.FormattingEnabled = True
        Me.cmbTiten1.Location = New System.Drawing.Point(98, 29)
        Me.cmbTiten1.Name = "cmbTiten1"
        Me.cmbTiten1.Size = New System.Drawing.Size(54, 20)
        Me.cmbTiten1.TabIndex = 20
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cmbInterval)
        Me.GroupBox3.Location = New System.Drawing.Point(448, 254)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(208, 72)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "測定間隔（1分～10時間）"
        '
        'cmbInterval
        '
        Me.cmbInterval.FormattingEnabled = True
        Me.cmbInterval.Location = New System.Drawing.Point(65, 29)
        Me.cmbInterval.Name = "cmbInterval"
        Me.cmbInterval.Size = New System.Drawing.Size(75, 20)
        Me.cmbInterval.TabIndex = 20
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(500, 332)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 4
        Me.btnOk.Text = "測定開始"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'BtnCancel
        '
        Me.BtnCancel.Location = New System.Drawing.Point(581, 332)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(75, 23)
        Me.BtnCancel.TabIndex = 5
        Me.BtnCancel.Text = "CANCEL"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.cmbTiten2)
        Me.GroupBox4.Location = New System.Drawing.Point(257, 254)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(185, 72)
        Me.GroupBox4.TabIndex = 6
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "地点情報2（水中、大気）"
        '
        'cmbTiten2
        '
        Me.cmbTiten2.FormattingEnabled = True
        Me.cmbTiten2.Location = New System.Drawing.Point(59, 30)
        Me.cmbTiten2.Name = "cmbTiten2"
        Me.cmbTiten2.Size = New System.Drawing.Size(74, 20)
        Me.cmbTiten2.TabIndex = 20
        '
        'timNowTime
        '
        Me.timNowTime.Interval = 2000
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.txtEndData)
        Me.GroupBox2.Controls.Add(Me.dtpEnd)
        Me.GroupBox2.Controls.Add(Me.rdbEndDateTime)
        Me.GroupBox2.Controls.Add(Me.rdbEndData)
        Me.GroupBox2.Controls.Add(Me.rdbEndMaxData)
        Me.GroupBox2.Location = New System.Drawing.Point(337, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(319, 236)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "測定停止条件"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(27, 99)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(61, 12)
        Me.Label6.TabIndex = 38
        Me.Label6.Text = "(1～32000)"
        '
        'txtEndData
        '
        Me.txtEndData.Location = New System.Drawing.Point(111, 77)
        Me.txtEndData.Name = "txtEndData"
        Me.txtEndData.Size = New System.Drawing.Size(100, 19)
        Me.txtEndData.TabIndex = 37
        Me.txtEndData.Text = "1"
        '
        'dtpEnd
        '
        Me.dtpEnd.Location = New System.Drawing.Point(111, 137)
        Me.dtpEnd.Name = "dtpEnd"
        Me.dtpEnd.Size = New System.Drawing.Size(160, 19)
        Me.dtpEnd.TabIndex = 32
        '
        'rdbEndDateTime
        '
        Me.rdbEndDateTime.AutoSize = True
        Me.rdbEndDateTime.Location = New System.Drawing.Point(6, 140)
        Me.rdbEndDateTime.Name = "rdbEndDateTime"
        Me.rdbEndDateTime.Size = New System.Drawing.Size(71, 16)
        Me.rdbEndDateTime.TabIndex = 2
        Me.rdbEndDateTime.Text = "停止日時"
        Me.rdbEndDateTime.UseVisualStyleBackColor = True
        '
        'rdbEndData
        '
        Me.rdbEndData.AutoSize = True
        Me.rdbEndData.Location = New System.Drawing.Point(6, 80)
        Me.rdbEndData.Name = "rdbEndData"
        Me.rdbEndData.Size = New System.Drawing.Size(99, 16)
        Me.rdbEndData.TabIndex = 1
        Me.rdbEndData.Text = "指定データ数時"
        Me.rdbEndData.UseVisualStyleBackColor = True
        '
        'rdbEndMaxData
        '
        Me.rdbEndMaxData.AutoSize = True
        Me.rdbEndMaxData.Checked = True
        Me.rdbEndMaxData.Location = New System.Drawing.Point(6, 27)
        Me.rdbEndMaxData.Name = "rdbEndMaxData"
        Me.rdbEndMaxData.Size = New System.Drawing.Size(177, 16)
        Me.rdbEndMaxData.TabIndex = 0
        Me.rdbEndMaxData.TabStop = True
        Me.rdbEndMaxData.Text = "データ数" & Global.Microsoft.VisualBasic.ChrW(12288) & "最大時（32000データ）"
        Me.rdbEndMaxData.UseVisualStyleBackColor = True
        '
        'frmMesureStart
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(671, 365)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.gpbTiten)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "frmMesureStart"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "測定開始前に各情報を入力してください。"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gpbTiten.ResumeLayout(False)
        Me.gpbTiten.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblNowTime As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rdbTime1Start As System.Windows.Forms.RadioButton
    Friend WithEvents rdbQuickStart As System.Windows.Forms.RadioButton
    Friend WithEvents gpbTiten As System.Windows.Forms.GroupBox
    Friend WithEvents cmbTiten1 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbInterval As System.Windows.Forms.ComboBox
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbTiten2 As System.Windows.Forms.ComboBox
    Friend WithEvents timNowTime As System.Windows.Forms.Timer
    Friend WithEvents txtTiten1_20 As System.Windows.Forms.TextBox
    Friend WithEvents dtpStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents timBtnCancel As System.Windows.Forms.Timer
    Friend WithEvents timBtnOk As System.Windows.Forms.Timer
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtEndData As System.Windows.Forms.TextBox
    Friend WithEvents dtpEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents rdbEndDateTime As System.Windows.Forms.RadioButton
    Friend WithEvents rdbEndData As System.Windows.Forms.RadioButton
    Friend WithEvents rdbEndMaxData As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
