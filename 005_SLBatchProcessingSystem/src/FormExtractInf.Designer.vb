<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormExtractInf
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormExtractInf))
        Me.ListInf = New System.Windows.Forms.ListView
        Me.ColumnName = New System.Windows.Forms.ColumnHeader
        Me.ColumnNewName = New System.Windows.Forms.ColumnHeader
        Me.ColumnPath = New System.Windows.Forms.ColumnHeader
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.LabelInf = New System.Windows.Forms.Label
        Me.LabelFileCount = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'ListInf
        '
        Me.ListInf.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListInf.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnName, Me.ColumnNewName, Me.ColumnPath})
        Me.ListInf.Location = New System.Drawing.Point(0, 0)
        Me.ListInf.Name = "ListInf"
        Me.ListInf.Size = New System.Drawing.Size(480, 235)
        Me.ListInf.TabIndex = 0
        Me.ListInf.UseCompatibleStateImageBehavior = False
        Me.ListInf.View = System.Windows.Forms.View.Details
        '
        'ColumnName
        '
        Me.ColumnName.Text = "名称"
        Me.ColumnName.Width = 108
        '
        'ColumnNewName
        '
        Me.ColumnNewName.Text = "新名称"
        Me.ColumnNewName.Width = 114
        '
        'ColumnPath
        '
        Me.ColumnPath.Text = "路径"
        Me.ColumnPath.Width = 254
        '
        'ButtonOK
        '
        Me.ButtonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOK.Location = New System.Drawing.Point(293, 236)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(98, 23)
        Me.ButtonOK.TabIndex = 1
        Me.ButtonOK.Text = "确定"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(405, 236)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 2
        Me.ButtonCancel.Text = "取消"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'LabelInf
        '
        Me.LabelInf.AutoSize = True
        Me.LabelInf.Location = New System.Drawing.Point(6, 241)
        Me.LabelInf.Name = "LabelInf"
        Me.LabelInf.Size = New System.Drawing.Size(65, 12)
        Me.LabelInf.TabIndex = 3
        Me.LabelInf.Text = "文件总数："
        '
        'LabelFileCount
        '
        Me.LabelFileCount.AutoSize = True
        Me.LabelFileCount.Location = New System.Drawing.Point(77, 241)
        Me.LabelFileCount.Name = "LabelFileCount"
        Me.LabelFileCount.Size = New System.Drawing.Size(11, 12)
        Me.LabelFileCount.TabIndex = 4
        Me.LabelFileCount.Text = "0"
        '
        'FormExtractInf
        '
        Me.AcceptButton = Me.ButtonOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButtonCancel
        Me.ClientSize = New System.Drawing.Size(481, 261)
        Me.Controls.Add(Me.LabelFileCount)
        Me.Controls.Add(Me.LabelInf)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.ListInf)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormExtractInf"
        Me.Text = "提取文件信息"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListInf As System.Windows.Forms.ListView
    Friend WithEvents ColumnName As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnPath As System.Windows.Forms.ColumnHeader
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ColumnNewName As System.Windows.Forms.ColumnHeader
    Friend WithEvents LabelInf As System.Windows.Forms.Label
    Friend WithEvents LabelFileCount As System.Windows.Forms.Label
End Class
