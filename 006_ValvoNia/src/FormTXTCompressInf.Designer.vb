<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormTXTCompressInf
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormTXTCompressInf))
        Me.GroupSpace = New System.Windows.Forms.GroupBox
        Me.LabelSpaceCount = New System.Windows.Forms.Label
        Me.UpDownSpaceCount = New System.Windows.Forms.NumericUpDown
        Me.CheckSpaceEnd = New System.Windows.Forms.CheckBox
        Me.CheckLine = New System.Windows.Forms.CheckBox
        Me.CheckFirstSpace = New System.Windows.Forms.CheckBox
        Me.CheckSpace = New System.Windows.Forms.CheckBox
        Me.GroupRedundance = New System.Windows.Forms.GroupBox
        Me.LabelFormatLimit = New System.Windows.Forms.Label
        Me.UpDownFormatLimit = New System.Windows.Forms.NumericUpDown
        Me.CheckFormatLimit = New System.Windows.Forms.CheckBox
        Me.ComboListFormat = New ControlLibrary.ComboList
        Me.TextRegex = New System.Windows.Forms.TextBox
        Me.RadioRedundanceRegex = New System.Windows.Forms.RadioButton
        Me.RadioRedundanceFormat = New System.Windows.Forms.RadioButton
        Me.RadioRedundanceIntellegance = New System.Windows.Forms.RadioButton
        Me.CheckRedundance = New System.Windows.Forms.CheckBox
        Me.CheckKillMySelf = New System.Windows.Forms.CheckBox
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.GroupSpace.SuspendLayout()
        CType(Me.UpDownSpaceCount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupRedundance.SuspendLayout()
        CType(Me.UpDownFormatLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupSpace
        '
        Me.GroupSpace.Controls.Add(Me.LabelSpaceCount)
        Me.GroupSpace.Controls.Add(Me.UpDownSpaceCount)
        Me.GroupSpace.Controls.Add(Me.CheckSpaceEnd)
        Me.GroupSpace.Controls.Add(Me.CheckLine)
        Me.GroupSpace.Controls.Add(Me.CheckFirstSpace)
        Me.GroupSpace.Location = New System.Drawing.Point(12, 12)
        Me.GroupSpace.Name = "GroupSpace"
        Me.GroupSpace.Size = New System.Drawing.Size(255, 114)
        Me.GroupSpace.TabIndex = 1
        Me.GroupSpace.TabStop = False
        Me.GroupSpace.Text = "GroupBox1"
        '
        'LabelSpaceCount
        '
        Me.LabelSpaceCount.AutoSize = True
        Me.LabelSpaceCount.Location = New System.Drawing.Point(210, 52)
        Me.LabelSpaceCount.Name = "LabelSpaceCount"
        Me.LabelSpaceCount.Size = New System.Drawing.Size(41, 12)
        Me.LabelSpaceCount.TabIndex = 7
        Me.LabelSpaceCount.Text = "个空格"
        '
        'UpDownSpaceCount
        '
        Me.UpDownSpaceCount.Enabled = False
        Me.UpDownSpaceCount.Location = New System.Drawing.Point(146, 49)
        Me.UpDownSpaceCount.Name = "UpDownSpaceCount"
        Me.UpDownSpaceCount.Size = New System.Drawing.Size(57, 21)
        Me.UpDownSpaceCount.TabIndex = 6
        Me.UpDownSpaceCount.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'CheckSpaceEnd
        '
        Me.CheckSpaceEnd.AutoSize = True
        Me.CheckSpaceEnd.Location = New System.Drawing.Point(22, 27)
        Me.CheckSpaceEnd.Name = "CheckSpaceEnd"
        Me.CheckSpaceEnd.Size = New System.Drawing.Size(132, 16)
        Me.CheckSpaceEnd.TabIndex = 4
        Me.CheckSpaceEnd.Text = "仅去掉段落末位空格"
        Me.CheckSpaceEnd.UseVisualStyleBackColor = True
        '
        'CheckLine
        '
        Me.CheckLine.AutoSize = True
        Me.CheckLine.Checked = True
        Me.CheckLine.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckLine.Location = New System.Drawing.Point(20, 82)
        Me.CheckLine.Name = "CheckLine"
        Me.CheckLine.Size = New System.Drawing.Size(72, 16)
        Me.CheckLine.TabIndex = 3
        Me.CheckLine.Text = "处理空行"
        Me.CheckLine.UseVisualStyleBackColor = True
        '
        'CheckFirstSpace
        '
        Me.CheckFirstSpace.AutoSize = True
        Me.CheckFirstSpace.Location = New System.Drawing.Point(20, 54)
        Me.CheckFirstSpace.Name = "CheckFirstSpace"
        Me.CheckFirstSpace.Size = New System.Drawing.Size(120, 16)
        Me.CheckFirstSpace.TabIndex = 2
        Me.CheckFirstSpace.Text = "处理段落开头空格"
        Me.CheckFirstSpace.UseVisualStyleBackColor = True
        '
        'CheckSpace
        '
        Me.CheckSpace.AutoSize = True
        Me.CheckSpace.Checked = True
        Me.CheckSpace.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckSpace.Location = New System.Drawing.Point(12, 8)
        Me.CheckSpace.Name = "CheckSpace"
        Me.CheckSpace.Size = New System.Drawing.Size(72, 16)
        Me.CheckSpace.TabIndex = 1
        Me.CheckSpace.Text = "去掉空格"
        Me.CheckSpace.UseVisualStyleBackColor = True
        '
        'GroupRedundance
        '
        Me.GroupRedundance.Controls.Add(Me.LabelFormatLimit)
        Me.GroupRedundance.Controls.Add(Me.UpDownFormatLimit)
        Me.GroupRedundance.Controls.Add(Me.CheckFormatLimit)
        Me.GroupRedundance.Controls.Add(Me.ComboListFormat)
        Me.GroupRedundance.Controls.Add(Me.TextRegex)
        Me.GroupRedundance.Controls.Add(Me.RadioRedundanceRegex)
        Me.GroupRedundance.Controls.Add(Me.RadioRedundanceFormat)
        Me.GroupRedundance.Controls.Add(Me.RadioRedundanceIntellegance)
        Me.GroupRedundance.Enabled = False
        Me.GroupRedundance.Location = New System.Drawing.Point(12, 132)
        Me.GroupRedundance.Name = "GroupRedundance"
        Me.GroupRedundance.Size = New System.Drawing.Size(366, 163)
        Me.GroupRedundance.TabIndex = 2
        Me.GroupRedundance.TabStop = False
        Me.GroupRedundance.Text = "GroupBox1"
        '
        'LabelFormatLimit
        '
        Me.LabelFormatLimit.AutoSize = True
        Me.LabelFormatLimit.Location = New System.Drawing.Point(198, 98)
        Me.LabelFormatLimit.Name = "LabelFormatLimit"
        Me.LabelFormatLimit.Size = New System.Drawing.Size(77, 12)
        Me.LabelFormatLimit.TabIndex = 9
        Me.LabelFormatLimit.Text = "个字符内搜索"
        '
        'UpDownFormatLimit
        '
        Me.UpDownFormatLimit.Location = New System.Drawing.Point(127, 94)
        Me.UpDownFormatLimit.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.UpDownFormatLimit.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.UpDownFormatLimit.Name = "UpDownFormatLimit"
        Me.UpDownFormatLimit.Size = New System.Drawing.Size(57, 21)
        Me.UpDownFormatLimit.TabIndex = 8
        Me.UpDownFormatLimit.Value = New Decimal(New Integer() {6, 0, 0, 0})
        '
        'CheckFormatLimit
        '
        Me.CheckFormatLimit.AutoSize = True
        Me.CheckFormatLimit.Checked = True
        Me.CheckFormatLimit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckFormatLimit.Location = New System.Drawing.Point(37, 97)
        Me.CheckFormatLimit.Name = "CheckFormatLimit"
        Me.CheckFormatLimit.Size = New System.Drawing.Size(84, 16)
        Me.CheckFormatLimit.TabIndex = 7
        Me.CheckFormatLimit.Text = "限定范围："
        Me.CheckFormatLimit.UseVisualStyleBackColor = True
        '
        'ComboListFormat
        '
        Me.ComboListFormat.AutoScroll = True
        Me.ComboListFormat.BackColor = System.Drawing.Color.White
        Me.ComboListFormat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ComboListFormat.Enabled = False
        Me.ComboListFormat.Location = New System.Drawing.Point(91, 46)
        Me.ComboListFormat.Name = "ComboListFormat"
        Me.ComboListFormat.Size = New System.Drawing.Size(255, 45)
        Me.ComboListFormat.TabIndex = 6
        '
        'TextRegex
        '
        Me.TextRegex.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.TextRegex.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextRegex.Enabled = False
        Me.TextRegex.Location = New System.Drawing.Point(127, 128)
        Me.TextRegex.Name = "TextRegex"
        Me.TextRegex.Size = New System.Drawing.Size(219, 21)
        Me.TextRegex.TabIndex = 5
        '
        'RadioRedundanceRegex
        '
        Me.RadioRedundanceRegex.AutoSize = True
        Me.RadioRedundanceRegex.Location = New System.Drawing.Point(14, 133)
        Me.RadioRedundanceRegex.Name = "RadioRedundanceRegex"
        Me.RadioRedundanceRegex.Size = New System.Drawing.Size(107, 16)
        Me.RadioRedundanceRegex.TabIndex = 4
        Me.RadioRedundanceRegex.Text = "符合正则表达式"
        Me.RadioRedundanceRegex.UseVisualStyleBackColor = True
        '
        'RadioRedundanceFormat
        '
        Me.RadioRedundanceFormat.AutoSize = True
        Me.RadioRedundanceFormat.Location = New System.Drawing.Point(14, 64)
        Me.RadioRedundanceFormat.Name = "RadioRedundanceFormat"
        Me.RadioRedundanceFormat.Size = New System.Drawing.Size(71, 16)
        Me.RadioRedundanceFormat.TabIndex = 3
        Me.RadioRedundanceFormat.Text = "符合格式"
        Me.RadioRedundanceFormat.UseVisualStyleBackColor = True
        '
        'RadioRedundanceIntellegance
        '
        Me.RadioRedundanceIntellegance.AutoSize = True
        Me.RadioRedundanceIntellegance.Checked = True
        Me.RadioRedundanceIntellegance.Location = New System.Drawing.Point(14, 20)
        Me.RadioRedundanceIntellegance.Name = "RadioRedundanceIntellegance"
        Me.RadioRedundanceIntellegance.Size = New System.Drawing.Size(107, 16)
        Me.RadioRedundanceIntellegance.TabIndex = 1
        Me.RadioRedundanceIntellegance.TabStop = True
        Me.RadioRedundanceIntellegance.Text = "智能去除杂字符"
        Me.RadioRedundanceIntellegance.UseVisualStyleBackColor = True
        '
        'CheckRedundance
        '
        Me.CheckRedundance.AutoSize = True
        Me.CheckRedundance.Location = New System.Drawing.Point(12, 129)
        Me.CheckRedundance.Name = "CheckRedundance"
        Me.CheckRedundance.Size = New System.Drawing.Size(84, 16)
        Me.CheckRedundance.TabIndex = 0
        Me.CheckRedundance.Text = "去除杂字符"
        Me.CheckRedundance.UseVisualStyleBackColor = True
        '
        'CheckKillMySelf
        '
        Me.CheckKillMySelf.AutoSize = True
        Me.CheckKillMySelf.Location = New System.Drawing.Point(294, 110)
        Me.CheckKillMySelf.Name = "CheckKillMySelf"
        Me.CheckKillMySelf.Size = New System.Drawing.Size(84, 16)
        Me.CheckKillMySelf.TabIndex = 3
        Me.CheckKillMySelf.Text = "删除原文件"
        Me.CheckKillMySelf.UseVisualStyleBackColor = True
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(294, 12)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(84, 30)
        Me.ButtonOK.TabIndex = 4
        Me.ButtonOK.Text = "确认"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'FormTXTCompressInf
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Azure
        Me.ClientSize = New System.Drawing.Size(390, 307)
        Me.Controls.Add(Me.CheckRedundance)
        Me.Controls.Add(Me.CheckSpace)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.CheckKillMySelf)
        Me.Controls.Add(Me.GroupRedundance)
        Me.Controls.Add(Me.GroupSpace)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormTXTCompressInf"
        Me.Text = "文本压缩"
        Me.GroupSpace.ResumeLayout(False)
        Me.GroupSpace.PerformLayout()
        CType(Me.UpDownSpaceCount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupRedundance.ResumeLayout(False)
        Me.GroupRedundance.PerformLayout()
        CType(Me.UpDownFormatLimit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupSpace As System.Windows.Forms.GroupBox
    Friend WithEvents CheckLine As System.Windows.Forms.CheckBox
    Friend WithEvents CheckFirstSpace As System.Windows.Forms.CheckBox
    Friend WithEvents CheckSpace As System.Windows.Forms.CheckBox
    Friend WithEvents CheckSpaceEnd As System.Windows.Forms.CheckBox
    Friend WithEvents GroupRedundance As System.Windows.Forms.GroupBox
    Friend WithEvents CheckRedundance As System.Windows.Forms.CheckBox
    Friend WithEvents RadioRedundanceRegex As System.Windows.Forms.RadioButton
    Friend WithEvents RadioRedundanceFormat As System.Windows.Forms.RadioButton
    Friend WithEvents RadioRedundanceIntellegance As System.Windows.Forms.RadioButton
    Friend WithEvents CheckKillMySelf As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents TextRegex As System.Windows.Forms.TextBox
    Friend WithEvents ComboListFormat As ControlLibrary.ComboList
    Friend WithEvents LabelSpaceCount As System.Windows.Forms.Label
    Friend WithEvents UpDownSpaceCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelFormatLimit As System.Windows.Forms.Label
    Friend WithEvents UpDownFormatLimit As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckFormatLimit As System.Windows.Forms.CheckBox
End Class
