<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSaveDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pgbSave = New System.Windows.Forms.ProgressBar()
        Me.lblStates = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'pgbSave
        '
        Me.pgbSave.Location = New System.Drawing.Point(26, 52)
        Me.pgbSave.Name = "pgbSave"
        Me.pgbSave.Size = New System.Drawing.Size(564, 36)
        Me.pgbSave.TabIndex = 0
        '
        'lblStates
        '
        Me.lblStates.AutoSize = True
        Me.lblStates.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblStates.Location = New System.Drawing.Point(22, 9)
        Me.lblStates.Name = "lblStates"
        Me.lblStates.Size = New System.Drawing.Size(71, 24)
        Me.lblStates.TabIndex = 1
        Me.lblStates.Text = "states"
        '
        'frmSaveDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(645, 122)
        Me.Controls.Add(Me.lblStates)
        Me.Controls.Add(Me.pgbSave)
        Me.Name = "frmSaveDialog"
        Me.Text = "進捗状況"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pgbSave As System.Windows.Forms.ProgressBar
    Friend WithEvents lblStates As System.Windows.Forms.Label
End Class
