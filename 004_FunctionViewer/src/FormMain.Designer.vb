<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.LabelFuncType = New System.Windows.Forms.Label()
        Me.ComboFuncType = New System.Windows.Forms.ComboBox()
        Me.ListFunctions = New System.Windows.Forms.ListView()
        Me.SuspendLayout()
        '
        'LabelFuncType
        '
        Me.LabelFuncType.AutoSize = True
        Me.LabelFuncType.Location = New System.Drawing.Point(3, 11)
        Me.LabelFuncType.Name = "LabelFuncType"
        Me.LabelFuncType.Size = New System.Drawing.Size(65, 12)
        Me.LabelFuncType.TabIndex = 0
        Me.LabelFuncType.Text = "模块选择："
        '
        'ComboFuncType
        '
        Me.ComboFuncType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.ComboFuncType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboFuncType.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ComboFuncType.FormattingEnabled = True
        Me.ComboFuncType.Items.AddRange(New Object() {"范围限定器", "筛选器", "通配修改", "逻辑替换", "内容更改"})
        Me.ComboFuncType.Location = New System.Drawing.Point(74, 6)
        Me.ComboFuncType.Name = "ComboFuncType"
        Me.ComboFuncType.Size = New System.Drawing.Size(130, 20)
        Me.ComboFuncType.TabIndex = 1
        '
        'ListFunctions
        '
        Me.ListFunctions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListFunctions.Location = New System.Drawing.Point(1, 32)
        Me.ListFunctions.Name = "ListFunctions"
        Me.ListFunctions.Size = New System.Drawing.Size(592, 298)
        Me.ListFunctions.TabIndex = 2
        Me.ListFunctions.UseCompatibleStateImageBehavior = False
        Me.ListFunctions.View = System.Windows.Forms.View.Details
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(593, 330)
        Me.Controls.Add(Me.ListFunctions)
        Me.Controls.Add(Me.ComboFuncType)
        Me.Controls.Add(Me.LabelFuncType)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormMain"
        Me.Text = "方法查看器"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelFuncType As System.Windows.Forms.Label
    Friend WithEvents ComboFuncType As System.Windows.Forms.ComboBox
    Friend WithEvents ListFunctions As System.Windows.Forms.ListView

End Class
