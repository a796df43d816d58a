<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ScopeNum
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ScopeNum))
        Me.LabelTo = New System.Windows.Forms.Label()
        Me.LabelFrom = New System.Windows.Forms.Label()
        Me.UpDownFrom = New System.Windows.Forms.NumericUpDown()
        Me.UpDownTo = New System.Windows.Forms.NumericUpDown()
        Me.ContextNum = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.最大值MToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.UpDownFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UpDownTo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextNum.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelTo
        '
        Me.LabelTo.AutoSize = True
        Me.LabelTo.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelTo.Location = New System.Drawing.Point(96, 16)
        Me.LabelTo.Name = "LabelTo"
        Me.LabelTo.Size = New System.Drawing.Size(18, 12)
        Me.LabelTo.TabIndex = 4
        Me.LabelTo.Text = "到"
        '
        'LabelFrom
        '
        Me.LabelFrom.AutoSize = True
        Me.LabelFrom.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelFrom.Location = New System.Drawing.Point(9, 16)
        Me.LabelFrom.Name = "LabelFrom"
        Me.LabelFrom.Size = New System.Drawing.Size(18, 12)
        Me.LabelFrom.TabIndex = 3
        Me.LabelFrom.Text = "从"
        '
        'UpDownFrom
        '
        Me.UpDownFrom.Location = New System.Drawing.Point(26, 12)
        Me.UpDownFrom.Maximum = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.UpDownFrom.Name = "UpDownFrom"
        Me.UpDownFrom.Size = New System.Drawing.Size(60, 21)
        Me.UpDownFrom.TabIndex = 5
        '
        'UpDownTo
        '
        Me.UpDownTo.Location = New System.Drawing.Point(115, 12)
        Me.UpDownTo.Maximum = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.UpDownTo.Name = "UpDownTo"
        Me.UpDownTo.Size = New System.Drawing.Size(61, 21)
        Me.UpDownTo.TabIndex = 6
        Me.UpDownTo.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'ContextNum
        '
        Me.ContextNum.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.最大值MToolStripMenuItem})
        Me.ContextNum.Name = "ContextNum"
        Me.ContextNum.Size = New System.Drawing.Size(153, 48)
        '
        '最大值MToolStripMenuItem
        '
        Me.最大值MToolStripMenuItem.Name = "最大值MToolStripMenuItem"
        Me.最大值MToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.最大值MToolStripMenuItem.Text = "最大值（&M）"
        '
        'FormScopeNum
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(184, 46)
        Me.Controls.Add(Me.UpDownTo)
        Me.Controls.Add(Me.UpDownFrom)
        Me.Controls.Add(Me.LabelTo)
        Me.Controls.Add(Me.LabelFrom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormScopeNum"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "数字范围"
        CType(Me.UpDownFrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UpDownTo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextNum.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelTo As System.Windows.Forms.Label
    Friend WithEvents LabelFrom As System.Windows.Forms.Label
    Friend WithEvents UpDownFrom As System.Windows.Forms.NumericUpDown
    Friend WithEvents UpDownTo As System.Windows.Forms.NumericUpDown
    Friend WithEvents ContextNum As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 最大值MToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
