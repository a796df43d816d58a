<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormTXTSplit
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormTXTSplit))
        Me.GroupLength = New System.Windows.Forms.GroupBox()
        Me.ComboLength = New System.Windows.Forms.ComboBox()
        Me.UpDownLength = New System.Windows.Forms.NumericUpDown()
        Me.RadioLength = New System.Windows.Forms.RadioButton()
        Me.GroupString = New System.Windows.Forms.GroupBox()
        Me.LabelString = New System.Windows.Forms.Label()
        Me.UpDownString = New System.Windows.Forms.NumericUpDown()
        Me.RadioString = New System.Windows.Forms.RadioButton()
        Me.GroupFormat = New System.Windows.Forms.GroupBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.RadioRNIndex = New System.Windows.Forms.RadioButton()
        Me.RadioRNLine = New System.Windows.Forms.RadioButton()
        Me.RadioRNFormat = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LabelFormatLimit = New System.Windows.Forms.Label()
        Me.UpDownFormatLimit = New System.Windows.Forms.NumericUpDown()
        Me.CheckFormatLimit = New System.Windows.Forms.CheckBox()
        Me.ComboListFormat = New ControlLibrary.ComboList()
        Me.TextRegex = New System.Windows.Forms.TextBox()
        Me.RadioRedundanceRegex = New System.Windows.Forms.RadioButton()
        Me.RadioRedundanceFormat = New System.Windows.Forms.RadioButton()
        Me.RadioFormat = New System.Windows.Forms.RadioButton()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.CheckKillMySelf = New System.Windows.Forms.CheckBox()
        Me.GroupLength.SuspendLayout()
        CType(Me.UpDownLength, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupString.SuspendLayout()
        CType(Me.UpDownString, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupFormat.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.UpDownFormatLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupLength
        '
        Me.GroupLength.Controls.Add(Me.ComboLength)
        Me.GroupLength.Controls.Add(Me.UpDownLength)
        Me.GroupLength.Location = New System.Drawing.Point(12, 12)
        Me.GroupLength.Name = "GroupLength"
        Me.GroupLength.Size = New System.Drawing.Size(213, 47)
        Me.GroupLength.TabIndex = 0
        Me.GroupLength.TabStop = False
        Me.GroupLength.Text = "GroupBox1"
        '
        'ComboLength
        '
        Me.ComboLength.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboLength.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ComboLength.FormattingEnabled = True
        Me.ComboLength.Items.AddRange(New Object() {"B", "Kb", "Mb", "Gb"})
        Me.ComboLength.Location = New System.Drawing.Point(142, 17)
        Me.ComboLength.Name = "ComboLength"
        Me.ComboLength.Size = New System.Drawing.Size(54, 20)
        Me.ComboLength.TabIndex = 6
        '
        'UpDownLength
        '
        Me.UpDownLength.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.UpDownLength.Location = New System.Drawing.Point(16, 17)
        Me.UpDownLength.Name = "UpDownLength"
        Me.UpDownLength.Size = New System.Drawing.Size(120, 21)
        Me.UpDownLength.TabIndex = 5
        Me.UpDownLength.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'RadioLength
        '
        Me.RadioLength.AutoSize = True
        Me.RadioLength.Checked = True
        Me.RadioLength.Location = New System.Drawing.Point(12, 8)
        Me.RadioLength.Name = "RadioLength"
        Me.RadioLength.Size = New System.Drawing.Size(83, 16)
        Me.RadioLength.TabIndex = 0
        Me.RadioLength.TabStop = True
        Me.RadioLength.Text = "按大小分割"
        Me.RadioLength.UseVisualStyleBackColor = True
        '
        'GroupString
        '
        Me.GroupString.Controls.Add(Me.LabelString)
        Me.GroupString.Controls.Add(Me.UpDownString)
        Me.GroupString.Location = New System.Drawing.Point(12, 65)
        Me.GroupString.Name = "GroupString"
        Me.GroupString.Size = New System.Drawing.Size(213, 53)
        Me.GroupString.TabIndex = 1
        Me.GroupString.TabStop = False
        Me.GroupString.Text = "GroupBox1"
        '
        'LabelString
        '
        Me.LabelString.AutoSize = True
        Me.LabelString.Location = New System.Drawing.Point(142, 26)
        Me.LabelString.Name = "LabelString"
        Me.LabelString.Size = New System.Drawing.Size(29, 12)
        Me.LabelString.TabIndex = 7
        Me.LabelString.Text = "个字"
        '
        'UpDownString
        '
        Me.UpDownString.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.UpDownString.Location = New System.Drawing.Point(16, 22)
        Me.UpDownString.Maximum = New Decimal(New Integer() {2147483647, 0, 0, 0})
        Me.UpDownString.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.UpDownString.Name = "UpDownString"
        Me.UpDownString.Size = New System.Drawing.Size(120, 21)
        Me.UpDownString.TabIndex = 6
        Me.UpDownString.Value = New Decimal(New Integer() {10000, 0, 0, 0})
        '
        'RadioString
        '
        Me.RadioString.AutoSize = True
        Me.RadioString.Location = New System.Drawing.Point(12, 61)
        Me.RadioString.Name = "RadioString"
        Me.RadioString.Size = New System.Drawing.Size(83, 16)
        Me.RadioString.TabIndex = 0
        Me.RadioString.Text = "按字数分割"
        Me.RadioString.UseVisualStyleBackColor = True
        '
        'GroupFormat
        '
        Me.GroupFormat.Controls.Add(Me.Panel2)
        Me.GroupFormat.Controls.Add(Me.Panel1)
        Me.GroupFormat.Location = New System.Drawing.Point(12, 121)
        Me.GroupFormat.Name = "GroupFormat"
        Me.GroupFormat.Size = New System.Drawing.Size(362, 159)
        Me.GroupFormat.TabIndex = 0
        Me.GroupFormat.TabStop = False
        Me.GroupFormat.Text = "GroupBox2"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.RadioRNIndex)
        Me.Panel2.Controls.Add(Me.RadioRNLine)
        Me.Panel2.Controls.Add(Me.RadioRNFormat)
        Me.Panel2.Location = New System.Drawing.Point(6, 132)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(350, 27)
        Me.Panel2.TabIndex = 24
        '
        'RadioRNIndex
        '
        Me.RadioRNIndex.AutoSize = True
        Me.RadioRNIndex.Location = New System.Drawing.Point(194, 6)
        Me.RadioRNIndex.Name = "RadioRNIndex"
        Me.RadioRNIndex.Size = New System.Drawing.Size(83, 16)
        Me.RadioRNIndex.TabIndex = 2
        Me.RadioRNIndex.TabStop = True
        Me.RadioRNIndex.Text = "按序号命名"
        Me.RadioRNIndex.UseVisualStyleBackColor = True
        '
        'RadioRNLine
        '
        Me.RadioRNLine.AutoSize = True
        Me.RadioRNLine.Location = New System.Drawing.Point(107, 6)
        Me.RadioRNLine.Name = "RadioRNLine"
        Me.RadioRNLine.Size = New System.Drawing.Size(71, 16)
        Me.RadioRNLine.TabIndex = 1
        Me.RadioRNLine.Text = "按行命名"
        Me.RadioRNLine.UseVisualStyleBackColor = True
        '
        'RadioRNFormat
        '
        Me.RadioRNFormat.AutoSize = True
        Me.RadioRNFormat.Checked = True
        Me.RadioRNFormat.Location = New System.Drawing.Point(8, 6)
        Me.RadioRNFormat.Name = "RadioRNFormat"
        Me.RadioRNFormat.Size = New System.Drawing.Size(83, 16)
        Me.RadioRNFormat.TabIndex = 0
        Me.RadioRNFormat.TabStop = True
        Me.RadioRNFormat.Text = "按格式命名"
        Me.RadioRNFormat.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.LabelFormatLimit)
        Me.Panel1.Controls.Add(Me.UpDownFormatLimit)
        Me.Panel1.Controls.Add(Me.CheckFormatLimit)
        Me.Panel1.Controls.Add(Me.ComboListFormat)
        Me.Panel1.Controls.Add(Me.TextRegex)
        Me.Panel1.Controls.Add(Me.RadioRedundanceRegex)
        Me.Panel1.Controls.Add(Me.RadioRedundanceFormat)
        Me.Panel1.Location = New System.Drawing.Point(6, 20)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(350, 113)
        Me.Panel1.TabIndex = 2
        '
        'LabelFormatLimit
        '
        Me.LabelFormatLimit.AutoSize = True
        Me.LabelFormatLimit.Location = New System.Drawing.Point(171, 55)
        Me.LabelFormatLimit.Name = "LabelFormatLimit"
        Me.LabelFormatLimit.Size = New System.Drawing.Size(77, 12)
        Me.LabelFormatLimit.TabIndex = 23
        Me.LabelFormatLimit.Text = "个字符内搜索"
        '
        'UpDownFormatLimit
        '
        Me.UpDownFormatLimit.Location = New System.Drawing.Point(108, 49)
        Me.UpDownFormatLimit.Maximum = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.UpDownFormatLimit.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.UpDownFormatLimit.Name = "UpDownFormatLimit"
        Me.UpDownFormatLimit.Size = New System.Drawing.Size(57, 21)
        Me.UpDownFormatLimit.TabIndex = 22
        Me.UpDownFormatLimit.Value = New Decimal(New Integer() {6, 0, 0, 0})
        '
        'CheckFormatLimit
        '
        Me.CheckFormatLimit.AutoSize = True
        Me.CheckFormatLimit.Checked = True
        Me.CheckFormatLimit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckFormatLimit.Location = New System.Drawing.Point(31, 54)
        Me.CheckFormatLimit.Name = "CheckFormatLimit"
        Me.CheckFormatLimit.Size = New System.Drawing.Size(84, 16)
        Me.CheckFormatLimit.TabIndex = 21
        Me.CheckFormatLimit.Text = "限定范围："
        Me.CheckFormatLimit.UseVisualStyleBackColor = True
        '
        'ComboListFormat
        '
        Me.ComboListFormat.AutoScroll = True
        Me.ComboListFormat.BackColor = System.Drawing.Color.White
        Me.ComboListFormat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ComboListFormat.Location = New System.Drawing.Point(85, 3)
        Me.ComboListFormat.Name = "ComboListFormat"
        Me.ComboListFormat.Size = New System.Drawing.Size(255, 45)
        Me.ComboListFormat.TabIndex = 20
        '
        'TextRegex
        '
        Me.TextRegex.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.TextRegex.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextRegex.Enabled = False
        Me.TextRegex.Location = New System.Drawing.Point(121, 85)
        Me.TextRegex.Name = "TextRegex"
        Me.TextRegex.Size = New System.Drawing.Size(219, 21)
        Me.TextRegex.TabIndex = 19
        '
        'RadioRedundanceRegex
        '
        Me.RadioRedundanceRegex.AutoSize = True
        Me.RadioRedundanceRegex.Location = New System.Drawing.Point(8, 90)
        Me.RadioRedundanceRegex.Name = "RadioRedundanceRegex"
        Me.RadioRedundanceRegex.Size = New System.Drawing.Size(107, 16)
        Me.RadioRedundanceRegex.TabIndex = 18
        Me.RadioRedundanceRegex.Text = "符合正则表达式"
        Me.RadioRedundanceRegex.UseVisualStyleBackColor = True
        '
        'RadioRedundanceFormat
        '
        Me.RadioRedundanceFormat.AutoSize = True
        Me.RadioRedundanceFormat.Checked = True
        Me.RadioRedundanceFormat.Location = New System.Drawing.Point(8, 21)
        Me.RadioRedundanceFormat.Name = "RadioRedundanceFormat"
        Me.RadioRedundanceFormat.Size = New System.Drawing.Size(71, 16)
        Me.RadioRedundanceFormat.TabIndex = 17
        Me.RadioRedundanceFormat.TabStop = True
        Me.RadioRedundanceFormat.Text = "符合格式"
        Me.RadioRedundanceFormat.UseVisualStyleBackColor = True
        '
        'RadioFormat
        '
        Me.RadioFormat.AutoSize = True
        Me.RadioFormat.Location = New System.Drawing.Point(16, 117)
        Me.RadioFormat.Name = "RadioFormat"
        Me.RadioFormat.Size = New System.Drawing.Size(83, 16)
        Me.RadioFormat.TabIndex = 1
        Me.RadioFormat.TabStop = True
        Me.RadioFormat.Text = "按格式分割"
        Me.RadioFormat.UseVisualStyleBackColor = True
        '
        'ButtonOK
        '
        Me.ButtonOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.ButtonOK.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButtonOK.Location = New System.Drawing.Point(302, 14)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(72, 36)
        Me.ButtonOK.TabIndex = 2
        Me.ButtonOK.Text = "确认"
        Me.ButtonOK.UseVisualStyleBackColor = False
        '
        'CheckKillMySelf
        '
        Me.CheckKillMySelf.AutoSize = True
        Me.CheckKillMySelf.Location = New System.Drawing.Point(290, 99)
        Me.CheckKillMySelf.Name = "CheckKillMySelf"
        Me.CheckKillMySelf.Size = New System.Drawing.Size(84, 16)
        Me.CheckKillMySelf.TabIndex = 3
        Me.CheckKillMySelf.Text = "删除原文件"
        Me.CheckKillMySelf.UseVisualStyleBackColor = True
        '
        'FormTXTSplit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(392, 292)
        Me.Controls.Add(Me.CheckKillMySelf)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.RadioFormat)
        Me.Controls.Add(Me.RadioLength)
        Me.Controls.Add(Me.RadioString)
        Me.Controls.Add(Me.GroupString)
        Me.Controls.Add(Me.GroupFormat)
        Me.Controls.Add(Me.GroupLength)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormTXTSplit"
        Me.Text = "TXT分割"
        Me.GroupLength.ResumeLayout(False)
        CType(Me.UpDownLength, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupString.ResumeLayout(False)
        Me.GroupString.PerformLayout()
        CType(Me.UpDownString, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupFormat.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.UpDownFormatLimit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupLength As System.Windows.Forms.GroupBox
    Friend WithEvents RadioLength As System.Windows.Forms.RadioButton
    Friend WithEvents GroupString As System.Windows.Forms.GroupBox
    Friend WithEvents RadioString As System.Windows.Forms.RadioButton
    Friend WithEvents GroupFormat As System.Windows.Forms.GroupBox
    Friend WithEvents RadioFormat As System.Windows.Forms.RadioButton
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents CheckKillMySelf As System.Windows.Forms.CheckBox
    Friend WithEvents ComboLength As System.Windows.Forms.ComboBox
    Friend WithEvents UpDownLength As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelString As System.Windows.Forms.Label
    Friend WithEvents UpDownString As System.Windows.Forms.NumericUpDown
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LabelFormatLimit As System.Windows.Forms.Label
    Friend WithEvents UpDownFormatLimit As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckFormatLimit As System.Windows.Forms.CheckBox
    Friend WithEvents ComboListFormat As ControlLibrary.ComboList
    Friend WithEvents TextRegex As System.Windows.Forms.TextBox
    Friend WithEvents RadioRedundanceRegex As System.Windows.Forms.RadioButton
    Friend WithEvents RadioRedundanceFormat As System.Windows.Forms.RadioButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents RadioRNIndex As System.Windows.Forms.RadioButton
    Friend WithEvents RadioRNLine As System.Windows.Forms.RadioButton
    Friend WithEvents RadioRNFormat As System.Windows.Forms.RadioButton
End Class
