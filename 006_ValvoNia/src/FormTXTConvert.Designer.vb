<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormTXTConvert
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormTXTConvert))
        Me.LabelConvert = New System.Windows.Forms.Label
        Me.ComboConvert = New System.Windows.Forms.ComboBox
        Me.CheckKillMySelf = New System.Windows.Forms.CheckBox
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'LabelConvert
        '
        Me.LabelConvert.AutoSize = True
        Me.LabelConvert.BackColor = System.Drawing.Color.Transparent
        Me.LabelConvert.Location = New System.Drawing.Point(15, 20)
        Me.LabelConvert.Name = "LabelConvert"
        Me.LabelConvert.Size = New System.Drawing.Size(53, 12)
        Me.LabelConvert.TabIndex = 0
        Me.LabelConvert.Text = "转换成："
        '
        'ComboConvert
        '
        Me.ComboConvert.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.ComboConvert.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboConvert.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ComboConvert.FormattingEnabled = True
        Me.ComboConvert.Items.AddRange(New Object() {"ANSI", "Unicode", "Unicode Big Endian", "UTF-8"})
        Me.ComboConvert.Location = New System.Drawing.Point(74, 17)
        Me.ComboConvert.Name = "ComboConvert"
        Me.ComboConvert.Size = New System.Drawing.Size(144, 20)
        Me.ComboConvert.TabIndex = 1
        '
        'CheckKillMySelf
        '
        Me.CheckKillMySelf.AutoSize = True
        Me.CheckKillMySelf.Location = New System.Drawing.Point(17, 48)
        Me.CheckKillMySelf.Name = "CheckKillMySelf"
        Me.CheckKillMySelf.Size = New System.Drawing.Size(84, 16)
        Me.CheckKillMySelf.TabIndex = 2
        Me.CheckKillMySelf.Text = "删除原文件"
        Me.CheckKillMySelf.UseVisualStyleBackColor = True
        '
        'ButtonOK
        '
        Me.ButtonOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.ButtonOK.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButtonOK.Location = New System.Drawing.Point(150, 42)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(68, 26)
        Me.ButtonOK.TabIndex = 3
        Me.ButtonOK.Text = "确认"
        Me.ButtonOK.UseVisualStyleBackColor = False
        '
        'FormTXTConvert
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(235, 80)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.CheckKillMySelf)
        Me.Controls.Add(Me.ComboConvert)
        Me.Controls.Add(Me.LabelConvert)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormTXTConvert"
        Me.Text = "TXT编码转换"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelConvert As System.Windows.Forms.Label
    Friend WithEvents ComboConvert As System.Windows.Forms.ComboBox
    Friend WithEvents CheckKillMySelf As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
End Class
