<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettingCustomer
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbComNo = New System.Windows.Forms.ComboBox()
        Me.txtDeviceName = New System.Windows.Forms.TextBox()
        Me.rdbComSelManu = New System.Windows.Forms.RadioButton()
        Me.rdbComSelAuto = New System.Windows.Forms.RadioButton()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuSettingFactory = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cmbComNo)
        Me.GroupBox1.Controls.Add(Me.txtDeviceName)
        Me.GroupBox1.Controls.Add(Me.rdbComSelManu)
        Me.GroupBox1.Controls.Add(Me.rdbComSelAuto)
        Me.GroupBox1.Location = New System.Drawing.Point(34, 39)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(273, 130)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "COMポート検索"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(26, 15)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(108, 12)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "※通常は自動を選択"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(79, 80)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 12)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "（COMﾎﾟｰﾄ　1～256）"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(83, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(184, 12)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "（ﾃﾞﾊﾞｲｽ名初期値:USB Serial Port）"
        '
        'cmbComNo
        '
        Me.cmbComNo.FormattingEnabled = True
        Me.cmbComNo.Location = New System.Drawing.Point(81, 96)
        Me.cmbComNo.Name = "cmbComNo"
        Me.cmbComNo.Size = New System.Drawing.Size(77, 20)
        Me.cmbComNo.TabIndex = 3
        '
        'txtDeviceName
        '
        Me.txtDeviceName.Location = New System.Drawing.Point(81, 55)
        Me.txtDeviceName.Name = "txtDeviceName"
        Me.txtDeviceName.Size = New System.Drawing.Size(152, 19)
        Me.txtDeviceName.TabIndex = 2
        Me.txtDeviceName.Text = "USB Serial Port"
        '
        'rdbComSelManu
        '
        Me.rdbComSelManu.AutoSize = True
        Me.rdbComSelManu.Location = New System.Drawing.Point(28, 100)
        Me.rdbComSelManu.Name = "rdbComSelManu"
        Me.rdbComSelManu.Size = New System.Drawing.Size(47, 16)
        Me.rdbComSelManu.TabIndex = 1
        Me.rdbComSelManu.Text = "手動"
        Me.rdbComSelManu.UseVisualStyleBackColor = True
        '
        'rdbComSelAuto
        '
        Me.rdbComSelAuto.AutoSize = True
        Me.rdbComSelAuto.Checked = True
        Me.rdbComSelAuto.Location = New System.Drawing.Point(28, 58)
        Me.rdbComSelAuto.Name = "rdbComSelAuto"
        Me.rdbComSelAuto.Size = New System.Drawing.Size(47, 16)
        Me.rdbComSelAuto.TabIndex = 0
        Me.rdbComSelAuto.TabStop = True
        Me.rdbComSelAuto.Text = "自動"
        Me.rdbComSelAuto.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(34, 185)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 3
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(130, 185)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "CANCEL"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSettingFactory})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(340, 24)
        Me.MenuStrip1.TabIndex = 5
        Me.MenuStrip1.Text = "設定（工場用）"
        '
        'mnuSettingFactory
        '
        Me.mnuSettingFactory.Name = "mnuSettingFactory"
        Me.mnuSettingFactory.Size = New System.Drawing.Size(103, 20)
        Me.mnuSettingFactory.Text = "設定（工場用）"
        '
        'frmSettingCustomer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(340, 225)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmSettingCustomer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "通信設定画面"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdbComSelManu As System.Windows.Forms.RadioButton
    Friend WithEvents rdbComSelAuto As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbComNo As System.Windows.Forms.ComboBox
    Friend WithEvents txtDeviceName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuSettingFactory As System.Windows.Forms.ToolStripMenuItem
End Class
