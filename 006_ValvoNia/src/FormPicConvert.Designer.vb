<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPicConvert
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormPicConvert))
        Me.LabelFormat = New System.Windows.Forms.Label()
        Me.ComboFormat = New System.Windows.Forms.ComboBox()
        Me.CheckKillMySelf = New System.Windows.Forms.CheckBox()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LabelFormat
        '
        Me.LabelFormat.AutoSize = True
        Me.LabelFormat.Location = New System.Drawing.Point(12, 17)
        Me.LabelFormat.Name = "LabelFormat"
        Me.LabelFormat.Size = New System.Drawing.Size(41, 12)
        Me.LabelFormat.TabIndex = 0
        Me.LabelFormat.Text = "格式："
        '
        'ComboFormat
        '
        Me.ComboFormat.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.ComboFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboFormat.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ComboFormat.FormattingEnabled = True
        Me.ComboFormat.Items.AddRange(New Object() {"BMP", "Png", "Jpeg", "Jpg", "Ico", "Gif"})
        Me.ComboFormat.Location = New System.Drawing.Point(59, 14)
        Me.ComboFormat.Name = "ComboFormat"
        Me.ComboFormat.Size = New System.Drawing.Size(101, 20)
        Me.ComboFormat.TabIndex = 1
        '
        'CheckKillMySelf
        '
        Me.CheckKillMySelf.AutoSize = True
        Me.CheckKillMySelf.Location = New System.Drawing.Point(14, 50)
        Me.CheckKillMySelf.Name = "CheckKillMySelf"
        Me.CheckKillMySelf.Size = New System.Drawing.Size(84, 16)
        Me.CheckKillMySelf.TabIndex = 4
        Me.CheckKillMySelf.Text = "删除原文件"
        Me.CheckKillMySelf.UseVisualStyleBackColor = True
        '
        'ButtonOK
        '
        Me.ButtonOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.ButtonOK.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButtonOK.Location = New System.Drawing.Point(104, 44)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(56, 26)
        Me.ButtonOK.TabIndex = 5
        Me.ButtonOK.Text = "确认"
        Me.ButtonOK.UseVisualStyleBackColor = False
        '
        'FormPicConvert
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(178, 86)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.CheckKillMySelf)
        Me.Controls.Add(Me.ComboFormat)
        Me.Controls.Add(Me.LabelFormat)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormPicConvert"
        Me.Text = "图像转码"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelFormat As System.Windows.Forms.Label
    Friend WithEvents ComboFormat As System.Windows.Forms.ComboBox
    Friend WithEvents CheckKillMySelf As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
End Class
