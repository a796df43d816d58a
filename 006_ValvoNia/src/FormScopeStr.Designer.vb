<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormScopeStr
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormScopeStr))
        Me.UpDownTo = New System.Windows.Forms.NumericUpDown
        Me.UpDownFrom = New System.Windows.Forms.NumericUpDown
        Me.LabelTo = New System.Windows.Forms.Label
        Me.LabelFrom = New System.Windows.Forms.Label
        Me.ComboFrom = New System.Windows.Forms.ComboBox
        Me.ComboTo = New System.Windows.Forms.ComboBox
        Me.TextFrom = New System.Windows.Forms.ComboBox
        Me.TextTo = New System.Windows.Forms.ComboBox
        Me.ButtonOK = New System.Windows.Forms.Button
        CType(Me.UpDownTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UpDownFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UpDownTo
        '
        Me.UpDownTo.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.UpDownTo.Location = New System.Drawing.Point(163, 47)
        Me.UpDownTo.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.UpDownTo.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.UpDownTo.Name = "UpDownTo"
        Me.UpDownTo.Size = New System.Drawing.Size(75, 21)
        Me.UpDownTo.TabIndex = 11
        Me.UpDownTo.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'UpDownFrom
        '
        Me.UpDownFrom.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.UpDownFrom.Location = New System.Drawing.Point(163, 11)
        Me.UpDownFrom.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.UpDownFrom.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.UpDownFrom.Name = "UpDownFrom"
        Me.UpDownFrom.Size = New System.Drawing.Size(75, 21)
        Me.UpDownFrom.TabIndex = 10
        Me.UpDownFrom.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'LabelTo
        '
        Me.LabelTo.AutoSize = True
        Me.LabelTo.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelTo.Location = New System.Drawing.Point(10, 54)
        Me.LabelTo.Name = "LabelTo"
        Me.LabelTo.Size = New System.Drawing.Size(31, 12)
        Me.LabelTo.TabIndex = 9
        Me.LabelTo.Text = "到："
        '
        'LabelFrom
        '
        Me.LabelFrom.AutoSize = True
        Me.LabelFrom.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelFrom.Location = New System.Drawing.Point(10, 17)
        Me.LabelFrom.Name = "LabelFrom"
        Me.LabelFrom.Size = New System.Drawing.Size(31, 12)
        Me.LabelFrom.TabIndex = 8
        Me.LabelFrom.Text = "从："
        '
        'ComboFrom
        '
        Me.ComboFrom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboFrom.FormattingEnabled = True
        Me.ComboFrom.Items.AddRange(New Object() {"自定义", "字符末端", "字符末端（运算）", "第一个字符位置", "第一个字符位置（运算）", "最后一个字符位置", "最后一个字符位置（运算）"})
        Me.ComboFrom.Location = New System.Drawing.Point(44, 12)
        Me.ComboFrom.Name = "ComboFrom"
        Me.ComboFrom.Size = New System.Drawing.Size(113, 20)
        Me.ComboFrom.TabIndex = 12
        '
        'ComboTo
        '
        Me.ComboTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTo.FormattingEnabled = True
        Me.ComboTo.Items.AddRange(New Object() {"自定义", "字符末端", "字符末端（运算）", "第一个字符位置", "第一个字符位置（运算）", "最后一个字符位置", "最后一个字符位置（运算）"})
        Me.ComboTo.Location = New System.Drawing.Point(44, 49)
        Me.ComboTo.Name = "ComboTo"
        Me.ComboTo.Size = New System.Drawing.Size(113, 20)
        Me.ComboTo.TabIndex = 13
        '
        'TextFrom
        '
        Me.TextFrom.FormattingEnabled = True
        Me.TextFrom.Items.AddRange(New Object() {"汉字", "数字", "字母"})
        Me.TextFrom.Location = New System.Drawing.Point(163, 12)
        Me.TextFrom.Name = "TextFrom"
        Me.TextFrom.Size = New System.Drawing.Size(75, 20)
        Me.TextFrom.TabIndex = 14
        '
        'TextTo
        '
        Me.TextTo.FormattingEnabled = True
        Me.TextTo.Items.AddRange(New Object() {"汉字", "数字", "字母"})
        Me.TextTo.Location = New System.Drawing.Point(163, 48)
        Me.TextTo.Name = "TextTo"
        Me.TextTo.Size = New System.Drawing.Size(75, 20)
        Me.TextTo.TabIndex = 15
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(156, 75)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(81, 21)
        Me.ButtonOK.TabIndex = 16
        Me.ButtonOK.Text = "确认"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'FormScopeStr
        '
        Me.AcceptButton = Me.ButtonOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(250, 101)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.TextTo)
        Me.Controls.Add(Me.TextFrom)
        Me.Controls.Add(Me.UpDownTo)
        Me.Controls.Add(Me.UpDownFrom)
        Me.Controls.Add(Me.ComboTo)
        Me.Controls.Add(Me.ComboFrom)
        Me.Controls.Add(Me.LabelTo)
        Me.Controls.Add(Me.LabelFrom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormScopeStr"
        Me.Text = "字符范围"
        CType(Me.UpDownTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UpDownFrom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents UpDownTo As System.Windows.Forms.NumericUpDown
    Friend WithEvents UpDownFrom As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelTo As System.Windows.Forms.Label
    Friend WithEvents LabelFrom As System.Windows.Forms.Label
    Friend WithEvents ComboFrom As System.Windows.Forms.ComboBox
    Friend WithEvents ComboTo As System.Windows.Forms.ComboBox
    Friend WithEvents TextFrom As System.Windows.Forms.ComboBox
    Friend WithEvents TextTo As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
End Class
