<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormFloorPos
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormFloorPos))
        Me.LabelPos = New System.Windows.Forms.Label
        Me.UpDownPos = New System.Windows.Forms.NumericUpDown
        CType(Me.UpDownPos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelPos
        '
        Me.LabelPos.AutoSize = True
        Me.LabelPos.Location = New System.Drawing.Point(12, 19)
        Me.LabelPos.Name = "LabelPos"
        Me.LabelPos.Size = New System.Drawing.Size(29, 12)
        Me.LabelPos.TabIndex = 0
        Me.LabelPos.Text = "第："
        '
        'UpDownPos
        '
        Me.UpDownPos.Location = New System.Drawing.Point(48, 14)
        Me.UpDownPos.Maximum = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.UpDownPos.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.UpDownPos.Name = "UpDownPos"
        Me.UpDownPos.Size = New System.Drawing.Size(120, 21)
        Me.UpDownPos.TabIndex = 1
        Me.UpDownPos.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'FormFloorPos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(184, 50)
        Me.Controls.Add(Me.UpDownPos)
        Me.Controls.Add(Me.LabelPos)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormFloorPos"
        Me.Text = "文件夹层数"
        CType(Me.UpDownPos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelPos As System.Windows.Forms.Label
    Friend WithEvents UpDownPos As System.Windows.Forms.NumericUpDown
End Class
