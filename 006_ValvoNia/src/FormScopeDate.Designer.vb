<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormScopeDate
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormScopeDate))
        Me.LabelTo = New System.Windows.Forms.Label
        Me.LabelFrom = New System.Windows.Forms.Label
        Me.DateFrom = New System.Windows.Forms.DateTimePicker
        Me.ContextFrom = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.取现在NToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.取下限PToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DateTo = New System.Windows.Forms.DateTimePicker
        Me.ContextTo = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.取现在NToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.取上限FToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LabelType = New System.Windows.Forms.Label
        Me.ComboType = New System.Windows.Forms.ComboBox
        Me.ContextFrom.SuspendLayout()
        Me.ContextTo.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelTo
        '
        Me.LabelTo.AutoSize = True
        Me.LabelTo.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelTo.Location = New System.Drawing.Point(12, 80)
        Me.LabelTo.Name = "LabelTo"
        Me.LabelTo.Size = New System.Drawing.Size(31, 12)
        Me.LabelTo.TabIndex = 3
        Me.LabelTo.Text = "到："
        '
        'LabelFrom
        '
        Me.LabelFrom.AutoSize = True
        Me.LabelFrom.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelFrom.Location = New System.Drawing.Point(12, 48)
        Me.LabelFrom.Name = "LabelFrom"
        Me.LabelFrom.Size = New System.Drawing.Size(31, 12)
        Me.LabelFrom.TabIndex = 2
        Me.LabelFrom.Text = "从："
        '
        'DateFrom
        '
        Me.DateFrom.ContextMenuStrip = Me.ContextFrom
        Me.DateFrom.CustomFormat = "yyyy年MM月dd日 HH时mm分"
        Me.DateFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateFrom.Location = New System.Drawing.Point(49, 44)
        Me.DateFrom.Name = "DateFrom"
        Me.DateFrom.Size = New System.Drawing.Size(179, 21)
        Me.DateFrom.TabIndex = 4
        '
        'ContextFrom
        '
        Me.ContextFrom.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.取现在NToolStripMenuItem, Me.取下限PToolStripMenuItem})
        Me.ContextFrom.Name = "ContextFrom"
        Me.ContextFrom.Size = New System.Drawing.Size(131, 48)
        '
        '取现在NToolStripMenuItem
        '
        Me.取现在NToolStripMenuItem.Name = "取现在NToolStripMenuItem"
        Me.取现在NToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.取现在NToolStripMenuItem.Text = "取现在(&N)"
        '
        '取下限PToolStripMenuItem
        '
        Me.取下限PToolStripMenuItem.Name = "取下限PToolStripMenuItem"
        Me.取下限PToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.取下限PToolStripMenuItem.Text = "取下限(&P)"
        '
        'DateTo
        '
        Me.DateTo.ContextMenuStrip = Me.ContextTo
        Me.DateTo.CustomFormat = "yyyy年MM月dd日 HH时mm分"
        Me.DateTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTo.Location = New System.Drawing.Point(49, 76)
        Me.DateTo.Name = "DateTo"
        Me.DateTo.Size = New System.Drawing.Size(179, 21)
        Me.DateTo.TabIndex = 5
        '
        'ContextTo
        '
        Me.ContextTo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.取现在NToolStripMenuItem1, Me.取上限FToolStripMenuItem})
        Me.ContextTo.Name = "ContextTo"
        Me.ContextTo.Size = New System.Drawing.Size(153, 70)
        '
        '取现在NToolStripMenuItem1
        '
        Me.取现在NToolStripMenuItem1.Name = "取现在NToolStripMenuItem1"
        Me.取现在NToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.取现在NToolStripMenuItem1.Text = "取现在(&N)"
        '
        '取上限FToolStripMenuItem
        '
        Me.取上限FToolStripMenuItem.Name = "取上限FToolStripMenuItem"
        Me.取上限FToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.取上限FToolStripMenuItem.Text = "取上限(&F)"
        '
        'LabelType
        '
        Me.LabelType.AutoSize = True
        Me.LabelType.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelType.Location = New System.Drawing.Point(12, 16)
        Me.LabelType.Name = "LabelType"
        Me.LabelType.Size = New System.Drawing.Size(44, 12)
        Me.LabelType.TabIndex = 6
        Me.LabelType.Text = "类型："
        '
        'ComboType
        '
        Me.ComboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboType.FormattingEnabled = True
        Me.ComboType.Items.AddRange(New Object() {"创建日期", "最后更改日期", "最后访问日期"})
        Me.ComboType.Location = New System.Drawing.Point(62, 12)
        Me.ComboType.Name = "ComboType"
        Me.ComboType.Size = New System.Drawing.Size(165, 20)
        Me.ComboType.TabIndex = 7
        '
        'FormScopeDate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(245, 113)
        Me.Controls.Add(Me.ComboType)
        Me.Controls.Add(Me.LabelType)
        Me.Controls.Add(Me.DateTo)
        Me.Controls.Add(Me.DateFrom)
        Me.Controls.Add(Me.LabelTo)
        Me.Controls.Add(Me.LabelFrom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormScopeDate"
        Me.Text = "日期范围"
        Me.ContextFrom.ResumeLayout(False)
        Me.ContextTo.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelTo As System.Windows.Forms.Label
    Friend WithEvents LabelFrom As System.Windows.Forms.Label
    Friend WithEvents DateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents LabelType As System.Windows.Forms.Label
    Friend WithEvents ComboType As System.Windows.Forms.ComboBox
    Friend WithEvents ContextFrom As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContextTo As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 取现在NToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 取现在NToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 取下限PToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 取上限FToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
