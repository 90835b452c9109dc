<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.picKumamon = New System.Windows.Forms.PictureBox
        Me.cmdOption = New System.Windows.Forms.Button
        Me.lblStatus = New System.Windows.Forms.Label
        CType(Me.picKumamon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picKumamon
        '
        Me.picKumamon.Image = Global.ORCA_Claim_KanjyaAdd.My.Resources.Resources.kumamon
        Me.picKumamon.Location = New System.Drawing.Point(12, 12)
        Me.picKumamon.Name = "picKumamon"
        Me.picKumamon.Size = New System.Drawing.Size(128, 128)
        Me.picKumamon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picKumamon.TabIndex = 0
        Me.picKumamon.TabStop = False
        '
        'cmdOption
        '
        Me.cmdOption.Location = New System.Drawing.Point(392, 12)
        Me.cmdOption.Name = "cmdOption"
        Me.cmdOption.Size = New System.Drawing.Size(116, 39)
        Me.cmdOption.TabIndex = 1
        Me.cmdOption.Text = "オプション(&O)"
        Me.cmdOption.UseVisualStyleBackColor = True
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(152, 60)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(356, 80)
        Me.lblStatus.TabIndex = 2
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(518, 152)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.cmdOption)
        Me.Controls.Add(Me.picKumamon)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ORCA CLAIM 患者登録"
        CType(Me.picKumamon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents picKumamon As System.Windows.Forms.PictureBox
    Friend WithEvents cmdOption As System.Windows.Forms.Button
    Friend WithEvents lblStatus As System.Windows.Forms.Label
End Class
