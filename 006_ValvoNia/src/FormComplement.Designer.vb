<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormComplement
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormComplement))
        Me.LabelCount = New System.Windows.Forms.Label()
        Me.UpDownCount = New System.Windows.Forms.NumericUpDown()
        Me.LabelFill = New System.Windows.Forms.Label()
        Me.TextFill = New System.Windows.Forms.TextBox()
        Me.ButtonOK = New System.Windows.Forms.Button()
        CType(Me.UpDownCount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelCount
        '
        Me.LabelCount.AutoSize = True
        Me.LabelCount.Location = New System.Drawing.Point(12, 15)
        Me.LabelCount.Name = "LabelCount"
        Me.LabelCount.Size = New System.Drawing.Size(65, 12)
        Me.LabelCount.TabIndex = 0
        Me.LabelCount.Text = "补足位数："
        '
        'UpDownCount
        '
        Me.UpDownCount.Location = New System.Drawing.Point(83, 12)
        Me.UpDownCount.Name = "UpDownCount"
        Me.UpDownCount.Size = New System.Drawing.Size(100, 21)
        Me.UpDownCount.TabIndex = 1
        Me.UpDownCount.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'LabelFill
        '
        Me.LabelFill.AutoSize = True
        Me.LabelFill.Location = New System.Drawing.Point(12, 44)
        Me.LabelFill.Name = "LabelFill"
        Me.LabelFill.Size = New System.Drawing.Size(65, 12)
        Me.LabelFill.TabIndex = 2
        Me.LabelFill.Text = "补位字符："
        '
        'TextFill
        '
        Me.TextFill.Location = New System.Drawing.Point(83, 41)
        Me.TextFill.Name = "TextFill"
        Me.TextFill.Size = New System.Drawing.Size(100, 21)
        Me.TextFill.TabIndex = 3
        Me.TextFill.Text = "0"
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(121, 72)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(62, 26)
        Me.ButtonOK.TabIndex = 4
        Me.ButtonOK.Text = "确认"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'FormComplement
        '
        Me.AcceptButton = Me.ButtonOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(199, 108)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.TextFill)
        Me.Controls.Add(Me.LabelFill)
        Me.Controls.Add(Me.UpDownCount)
        Me.Controls.Add(Me.LabelCount)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormComplement"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "补位"
        CType(Me.UpDownCount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelCount As System.Windows.Forms.Label
    Friend WithEvents UpDownCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelFill As System.Windows.Forms.Label
    Friend WithEvents TextFill As System.Windows.Forms.TextBox
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
End Class
