<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMP3Tag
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMP3Tag))
        Me.RadioID3V1 = New System.Windows.Forms.RadioButton()
        Me.GroupID3V1 = New System.Windows.Forms.GroupBox()
        Me.ComboID3V1 = New System.Windows.Forms.ComboBox()
        Me.ButtonOK = New System.Windows.Forms.Button()
        Me.GroupID3V1.SuspendLayout()
        Me.SuspendLayout()
        '
        'RadioID3V1
        '
        Me.RadioID3V1.AutoSize = True
        Me.RadioID3V1.Checked = True
        Me.RadioID3V1.Location = New System.Drawing.Point(16, 9)
        Me.RadioID3V1.Name = "RadioID3V1"
        Me.RadioID3V1.Size = New System.Drawing.Size(53, 16)
        Me.RadioID3V1.TabIndex = 0
        Me.RadioID3V1.TabStop = True
        Me.RadioID3V1.Text = "ID3V1"
        Me.RadioID3V1.UseVisualStyleBackColor = True
        '
        'GroupID3V1
        '
        Me.GroupID3V1.Controls.Add(Me.ComboID3V1)
        Me.GroupID3V1.Location = New System.Drawing.Point(12, 12)
        Me.GroupID3V1.Name = "GroupID3V1"
        Me.GroupID3V1.Size = New System.Drawing.Size(184, 50)
        Me.GroupID3V1.TabIndex = 1
        Me.GroupID3V1.TabStop = False
        '
        'ComboID3V1
        '
        Me.ComboID3V1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.ComboID3V1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboID3V1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ComboID3V1.FormattingEnabled = True
        Me.ComboID3V1.Items.AddRange(New Object() {"歌曲名", "歌手名", "专辑名", "日期"})
        Me.ComboID3V1.Location = New System.Drawing.Point(17, 19)
        Me.ComboID3V1.Name = "ComboID3V1"
        Me.ComboID3V1.Size = New System.Drawing.Size(153, 20)
        Me.ComboID3V1.TabIndex = 0
        '
        'ButtonOK
        '
        Me.ButtonOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.ButtonOK.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButtonOK.Location = New System.Drawing.Point(134, 65)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(62, 26)
        Me.ButtonOK.TabIndex = 2
        Me.ButtonOK.Text = "确认"
        Me.ButtonOK.UseVisualStyleBackColor = False
        '
        'FormMP3Tag
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(215, 99)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.RadioID3V1)
        Me.Controls.Add(Me.GroupID3V1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormMP3Tag"
        Me.Text = "MP3Tag"
        Me.GroupID3V1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RadioID3V1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupID3V1 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboID3V1 As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
End Class
