<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChooseDateType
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ChooseDateType))
        Me.LabelType = New System.Windows.Forms.Label()
        Me.ComboType = New System.Windows.Forms.ComboBox()
        Me.LabelFormat = New System.Windows.Forms.Label()
        Me.TextFormat = New System.Windows.Forms.TextBox()
        Me.LabelView = New System.Windows.Forms.Label()
        Me.DateView = New System.Windows.Forms.DateTimePicker()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LabelType
        '
        Me.LabelType.AutoSize = True
        Me.LabelType.Location = New System.Drawing.Point(16, 15)
        Me.LabelType.Name = "LabelType"
        Me.LabelType.Size = New System.Drawing.Size(41, 12)
        Me.LabelType.TabIndex = 0
        Me.LabelType.Text = "类型："
        '
        'ComboType
        '
        Me.ComboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboType.FormattingEnabled = True
        Me.ComboType.Items.AddRange(New Object() {"创建日期", "最后更改日期", "最后访问日期"})
        Me.ComboType.Location = New System.Drawing.Point(63, 12)
        Me.ComboType.Name = "ComboType"
        Me.ComboType.Size = New System.Drawing.Size(175, 20)
        Me.ComboType.TabIndex = 1
        '
        'LabelFormat
        '
        Me.LabelFormat.AutoSize = True
        Me.LabelFormat.Location = New System.Drawing.Point(16, 45)
        Me.LabelFormat.Name = "LabelFormat"
        Me.LabelFormat.Size = New System.Drawing.Size(41, 12)
        Me.LabelFormat.TabIndex = 2
        Me.LabelFormat.Text = "格式："
        '
        'TextFormat
        '
        Me.TextFormat.Location = New System.Drawing.Point(63, 42)
        Me.TextFormat.Name = "TextFormat"
        Me.TextFormat.Size = New System.Drawing.Size(175, 21)
        Me.TextFormat.TabIndex = 3
        Me.TextFormat.Text = "yyyy年MM月dd日"
        '
        'LabelView
        '
        Me.LabelView.AutoSize = True
        Me.LabelView.Location = New System.Drawing.Point(16, 76)
        Me.LabelView.Name = "LabelView"
        Me.LabelView.Size = New System.Drawing.Size(41, 12)
        Me.LabelView.TabIndex = 4
        Me.LabelView.Text = "预览："
        '
        'DateView
        '
        Me.DateView.Enabled = False
        Me.DateView.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateView.Location = New System.Drawing.Point(63, 72)
        Me.DateView.Name = "DateView"
        Me.DateView.Size = New System.Drawing.Size(175, 21)
        Me.DateView.TabIndex = 5
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(176, 103)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(62, 26)
        Me.ButtonOK.TabIndex = 6
        Me.ButtonOK.Text = "确认"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ChooseDateType
        '
        Me.AcceptButton = Me.ButtonOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(256, 139)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.DateView)
        Me.Controls.Add(Me.LabelView)
        Me.Controls.Add(Me.TextFormat)
        Me.Controls.Add(Me.LabelFormat)
        Me.Controls.Add(Me.ComboType)
        Me.Controls.Add(Me.LabelType)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ChooseDateType"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "日期类型"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelType As System.Windows.Forms.Label
    Friend WithEvents ComboType As System.Windows.Forms.ComboBox
    Friend WithEvents LabelFormat As System.Windows.Forms.Label
    Friend WithEvents TextFormat As System.Windows.Forms.TextBox
    Friend WithEvents LabelView As System.Windows.Forms.Label
    Friend WithEvents DateView As System.Windows.Forms.DateTimePicker
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
End Class
