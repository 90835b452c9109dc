<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOption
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmdSansyo = New System.Windows.Forms.Button
        Me.txtForderName = New WakoTextBoxEx.WakoTextBoxEx
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbEncode = New WakoCombBoxEx.WakoComboBoxEx
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtPortNumber = New WakoTextBoxEx.WakoTextBoxEx
        Me.cmdSave = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.optName1 = New System.Windows.Forms.RadioButton
        Me.optName2 = New System.Windows.Forms.RadioButton
        Me.txtFileName = New WakoTextBoxEx.WakoTextBoxEx
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtExtention = New WakoTextBoxEx.WakoTextBoxEx
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtExtention)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtFileName)
        Me.GroupBox1.Controls.Add(Me.optName2)
        Me.GroupBox1.Controls.Add(Me.optName1)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cmdSansyo)
        Me.GroupBox1.Controls.Add(Me.txtForderName)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cmbEncode)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtPortNumber)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(374, 296)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "接続情報"
        '
        'cmdSansyo
        '
        Me.cmdSansyo.Location = New System.Drawing.Point(305, 132)
        Me.cmdSansyo.Name = "cmdSansyo"
        Me.cmdSansyo.Size = New System.Drawing.Size(63, 30)
        Me.cmdSansyo.TabIndex = 6
        Me.cmdSansyo.Text = "参照"
        Me.cmdSansyo.UseVisualStyleBackColor = True
        '
        'txtForderName
        '
        Me.txtForderName.BackColor = System.Drawing.Color.White
        Me.txtForderName.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtForderName.Location = New System.Drawing.Point(19, 104)
        Me.txtForderName.Name = "txtForderName"
        Me.txtForderName.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.txtForderName.OutBackColor = System.Drawing.Color.White
        Me.txtForderName.Size = New System.Drawing.Size(349, 22)
        Me.txtForderName.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 86)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(94, 15)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "ファイル保存先"
        '
        'cmbEncode
        '
        Me.cmbEncode.BackColor = System.Drawing.Color.White
        Me.cmbEncode.FormattingEnabled = True
        Me.cmbEncode.Items.AddRange(New Object() {"1-EUC", "2-ShiftJIS", "3-UTF-8"})
        Me.cmbEncode.Location = New System.Drawing.Point(105, 43)
        Me.cmbEncode.Name = "cmbEncode"
        Me.cmbEncode.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.cmbEncode.OutBackColor = System.Drawing.Color.White
        Me.cmbEncode.Size = New System.Drawing.Size(168, 23)
        Me.cmbEncode.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "コード体系"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "ポート番号"
        '
        'txtPortNumber
        '
        Me.txtPortNumber.BackColor = System.Drawing.Color.White
        Me.txtPortNumber.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtPortNumber.Location = New System.Drawing.Point(105, 15)
        Me.txtPortNumber.Name = "txtPortNumber"
        Me.txtPortNumber.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.txtPortNumber.OutBackColor = System.Drawing.Color.White
        Me.txtPortNumber.Size = New System.Drawing.Size(110, 22)
        Me.txtPortNumber.TabIndex = 1
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(392, 23)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(116, 39)
        Me.cmdSave.TabIndex = 2
        Me.cmdSave.Text = "保存(&S)"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(392, 74)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(116, 39)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "キャンセル"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 185)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(94, 15)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "ファイル名規約"
        '
        'optName1
        '
        Me.optName1.AutoSize = True
        Me.optName1.Location = New System.Drawing.Point(32, 203)
        Me.optName1.Name = "optName1"
        Me.optName1.Size = New System.Drawing.Size(85, 19)
        Me.optName1.TabIndex = 8
        Me.optName1.TabStop = True
        Me.optName1.Text = "患者番号"
        Me.optName1.UseVisualStyleBackColor = True
        '
        'optName2
        '
        Me.optName2.AutoSize = True
        Me.optName2.Location = New System.Drawing.Point(146, 203)
        Me.optName2.Name = "optName2"
        Me.optName2.Size = New System.Drawing.Size(85, 19)
        Me.optName2.TabIndex = 9
        Me.optName2.TabStop = True
        Me.optName2.Text = "特定名称"
        Me.optName2.UseVisualStyleBackColor = True
        '
        'txtFileName
        '
        Me.txtFileName.BackColor = System.Drawing.Color.White
        Me.txtFileName.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtFileName.Location = New System.Drawing.Point(163, 228)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.txtFileName.OutBackColor = System.Drawing.Color.White
        Me.txtFileName.Size = New System.Drawing.Size(205, 22)
        Me.txtFileName.TabIndex = 10
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(16, 260)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 15)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "拡張子"
        '
        'txtExtention
        '
        Me.txtExtention.BackColor = System.Drawing.Color.White
        Me.txtExtention.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtExtention.Location = New System.Drawing.Point(74, 257)
        Me.txtExtention.Name = "txtExtention"
        Me.txtExtention.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.txtExtention.OutBackColor = System.Drawing.Color.White
        Me.txtExtention.Size = New System.Drawing.Size(52, 22)
        Me.txtExtention.TabIndex = 12
        '
        'frmOption
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(518, 320)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOption"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "オプションの設定"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPortNumber As WakoTextBoxEx.WakoTextBoxEx
    Friend WithEvents cmbEncode As WakoCombBoxEx.WakoComboBoxEx
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdSansyo As System.Windows.Forms.Button
    Friend WithEvents txtForderName As WakoTextBoxEx.WakoTextBoxEx
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtFileName As WakoTextBoxEx.WakoTextBoxEx
    Friend WithEvents optName2 As System.Windows.Forms.RadioButton
    Friend WithEvents optName1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtExtention As WakoTextBoxEx.WakoTextBoxEx
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
