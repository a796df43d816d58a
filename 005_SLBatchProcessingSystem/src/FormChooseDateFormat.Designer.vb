<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormChooseDateFormat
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

    '注意:  以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormChooseDateFormat))
        Me.LabelView = New System.Windows.Forms.Label
        Me.TextFormat = New System.Windows.Forms.TextBox
        Me.DateView = New System.Windows.Forms.DateTimePicker
        Me.LabelFormat = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'LabelView
        '
        Me.LabelView.AutoSize = True
        Me.LabelView.Location = New System.Drawing.Point(16, 52)
        Me.LabelView.Name = "LabelView"
        Me.LabelView.Size = New System.Drawing.Size(41, 12)
        Me.LabelView.TabIndex = 9
        Me.LabelView.Text = "预览："
        '
        'TextFormat
        '
        Me.TextFormat.Location = New System.Drawing.Point(63, 12)
        Me.TextFormat.Name = "TextFormat"
        Me.TextFormat.Size = New System.Drawing.Size(175, 21)
        Me.TextFormat.TabIndex = 8
        Me.TextFormat.Text = "yyyy年MM月dd日 HH时mm分"
        '
        'DateView
        '
        Me.DateView.Enabled = False
        Me.DateView.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateView.Location = New System.Drawing.Point(63, 48)
        Me.DateView.Name = "DateView"
        Me.DateView.Size = New System.Drawing.Size(175, 21)
        Me.DateView.TabIndex = 7
        '
        'LabelFormat
        '
        Me.LabelFormat.AutoSize = True
        Me.LabelFormat.Location = New System.Drawing.Point(16, 15)
        Me.LabelFormat.Name = "LabelFormat"
        Me.LabelFormat.Size = New System.Drawing.Size(41, 12)
        Me.LabelFormat.TabIndex = 6
        Me.LabelFormat.Text = "格式："
        '
        'FormChooseDateFormat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(258, 82)
        Me.Controls.Add(Me.LabelView)
        Me.Controls.Add(Me.TextFormat)
        Me.Controls.Add(Me.DateView)
        Me.Controls.Add(Me.LabelFormat)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormChooseDateFormat"
        Me.Text = "选择日期格式"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelView As System.Windows.Forms.Label
    Friend WithEvents TextFormat As System.Windows.Forms.TextBox
    Friend WithEvents DateView As System.Windows.Forms.DateTimePicker
    Friend WithEvents LabelFormat As System.Windows.Forms.Label

End Class
