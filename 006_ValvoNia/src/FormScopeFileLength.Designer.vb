<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormScopeFileLength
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormScopeFileLength))
        Me.LabelFrom = New System.Windows.Forms.Label
        Me.LabelTo = New System.Windows.Forms.Label
        Me.UpDownFrom = New System.Windows.Forms.NumericUpDown
        Me.UpDownTo = New System.Windows.Forms.NumericUpDown
        Me.ComboFrom = New System.Windows.Forms.ComboBox
        Me.ComboTo = New System.Windows.Forms.ComboBox
        CType(Me.UpDownFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UpDownTo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelFrom
        '
        Me.LabelFrom.AutoSize = True
        Me.LabelFrom.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelFrom.Location = New System.Drawing.Point(12, 21)
        Me.LabelFrom.Name = "LabelFrom"
        Me.LabelFrom.Size = New System.Drawing.Size(31, 12)
        Me.LabelFrom.TabIndex = 0
        Me.LabelFrom.Text = "从："
        '
        'LabelTo
        '
        Me.LabelTo.AutoSize = True
        Me.LabelTo.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelTo.Location = New System.Drawing.Point(12, 53)
        Me.LabelTo.Name = "LabelTo"
        Me.LabelTo.Size = New System.Drawing.Size(31, 12)
        Me.LabelTo.TabIndex = 1
        Me.LabelTo.Text = "到："
        '
        'UpDownFrom
        '
        Me.UpDownFrom.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.UpDownFrom.Location = New System.Drawing.Point(49, 16)
        Me.UpDownFrom.Name = "UpDownFrom"
        Me.UpDownFrom.Size = New System.Drawing.Size(120, 21)
        Me.UpDownFrom.TabIndex = 2
        '
        'UpDownTo
        '
        Me.UpDownTo.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.UpDownTo.Location = New System.Drawing.Point(49, 48)
        Me.UpDownTo.Name = "UpDownTo"
        Me.UpDownTo.Size = New System.Drawing.Size(120, 21)
        Me.UpDownTo.TabIndex = 3
        Me.UpDownTo.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'ComboFrom
        '
        Me.ComboFrom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboFrom.FormattingEnabled = True
        Me.ComboFrom.Items.AddRange(New Object() {"B", "Kb", "Mb", "Gb"})
        Me.ComboFrom.Location = New System.Drawing.Point(175, 15)
        Me.ComboFrom.Name = "ComboFrom"
        Me.ComboFrom.Size = New System.Drawing.Size(54, 20)
        Me.ComboFrom.TabIndex = 4
        '
        'ComboTo
        '
        Me.ComboTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTo.FormattingEnabled = True
        Me.ComboTo.Items.AddRange(New Object() {"B", "Kb", "Mb", "Gb"})
        Me.ComboTo.Location = New System.Drawing.Point(175, 49)
        Me.ComboTo.Name = "ComboTo"
        Me.ComboTo.Size = New System.Drawing.Size(54, 20)
        Me.ComboTo.TabIndex = 5
        '
        'FormScopeFileLength
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(246, 90)
        Me.Controls.Add(Me.ComboTo)
        Me.Controls.Add(Me.ComboFrom)
        Me.Controls.Add(Me.UpDownTo)
        Me.Controls.Add(Me.UpDownFrom)
        Me.Controls.Add(Me.LabelTo)
        Me.Controls.Add(Me.LabelFrom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormScopeFileLength"
        Me.Text = "文件大小范围"
        CType(Me.UpDownFrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UpDownTo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelFrom As System.Windows.Forms.Label
    Friend WithEvents LabelTo As System.Windows.Forms.Label
    Friend WithEvents UpDownFrom As System.Windows.Forms.NumericUpDown
    Friend WithEvents UpDownTo As System.Windows.Forms.NumericUpDown
    Friend WithEvents ComboFrom As System.Windows.Forms.ComboBox
    Friend WithEvents ComboTo As System.Windows.Forms.ComboBox
End Class
