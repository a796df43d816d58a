<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMath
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMath))
        Me.LabelFormula = New System.Windows.Forms.Label()
        Me.TextFormula = New System.Windows.Forms.TextBox()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LabelFormula
        '
        Me.LabelFormula.AutoSize = True
        Me.LabelFormula.Location = New System.Drawing.Point(12, 12)
        Me.LabelFormula.Name = "LabelFormula"
        Me.LabelFormula.Size = New System.Drawing.Size(209, 12)
        Me.LabelFormula.TabIndex = 0
        Me.LabelFormula.Text = "公式（x 为原数，例如 x*2+1）："
        '
        'TextFormula
        '
        Me.TextFormula.Location = New System.Drawing.Point(14, 32)
        Me.TextFormula.Name = "TextFormula"
        Me.TextFormula.Size = New System.Drawing.Size(240, 21)
        Me.TextFormula.TabIndex = 1
        Me.TextFormula.Text = "x"
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(192, 62)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(62, 26)
        Me.ButtonOK.TabIndex = 2
        Me.ButtonOK.Text = "确认"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'FormMath
        '
        Me.AcceptButton = Me.ButtonOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(268, 98)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.TextFormula)
        Me.Controls.Add(Me.LabelFormula)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormMath"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "计算公式"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelFormula As System.Windows.Forms.Label
    Friend WithEvents TextFormula As System.Windows.Forms.TextBox
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
End Class
