Namespace Global.SLVariables
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class FormPicWaterMark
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
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormPicWaterMark))
            Me.GroupKind = New System.Windows.Forms.GroupBox()
            Me.RadioText = New System.Windows.Forms.RadioButton()
            Me.RadioPic = New System.Windows.Forms.RadioButton()
            Me.GroupContent = New System.Windows.Forms.GroupBox()
            Me.PanelText = New System.Windows.Forms.Panel()
            Me.LabelText = New System.Windows.Forms.Label()
            Me.TextMark = New System.Windows.Forms.TextBox()
            Me.ButtonFont = New System.Windows.Forms.Button()
            Me.LabelFontView = New System.Windows.Forms.Label()
            Me.ButtonColor = New System.Windows.Forms.Button()
            Me.PanelColor = New System.Windows.Forms.Panel()
            Me.PanelPic = New System.Windows.Forms.Panel()
            Me.PictureMark = New System.Windows.Forms.PictureBox()
            Me.ButtonBrowse = New System.Windows.Forms.Button()
            Me.LabelTransparency = New System.Windows.Forms.Label()
            Me.UpDownTransparency = New System.Windows.Forms.NumericUpDown()
            Me.LabelKey = New System.Windows.Forms.Label()
            Me.PanelKey = New System.Windows.Forms.Panel()
            Me.ButtonKey = New System.Windows.Forms.Button()
            Me.GroupPos = New System.Windows.Forms.GroupBox()
            Me.RadioCertain = New System.Windows.Forms.RadioButton()
            Me.RadioCommon = New System.Windows.Forms.RadioButton()
            Me.PanelCertain = New System.Windows.Forms.Panel()
            Me.ComboLeft = New System.Windows.Forms.ComboBox()
            Me.UpDownX = New System.Windows.Forms.NumericUpDown()
            Me.ComboTop = New System.Windows.Forms.ComboBox()
            Me.UpDownY = New System.Windows.Forms.NumericUpDown()
            Me.PanelCommon = New System.Windows.Forms.Panel()
            Me.ComboSlot = New System.Windows.Forms.ComboBox()
            Me.CheckSlot = New System.Windows.Forms.CheckBox()
            Me.CheckSize = New System.Windows.Forms.CheckBox()
            Me.UpDownWidth = New System.Windows.Forms.NumericUpDown()
            Me.UpDownHeight = New System.Windows.Forms.NumericUpDown()
            Me.CheckKillMySelf = New System.Windows.Forms.CheckBox()
            Me.ButtonOK = New System.Windows.Forms.Button()
            Me.GroupKind.SuspendLayout()
            Me.GroupContent.SuspendLayout()
            Me.PanelText.SuspendLayout()
            Me.PanelPic.SuspendLayout()
            Me.GroupPos.SuspendLayout()
            Me.PanelCertain.SuspendLayout()
            Me.PanelCommon.SuspendLayout()
            CType(Me.PictureMark, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.UpDownTransparency, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.UpDownX, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.UpDownY, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.UpDownWidth, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.UpDownHeight, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'GroupKind
            '
            Me.GroupKind.Controls.Add(Me.RadioText)
            Me.GroupKind.Controls.Add(Me.RadioPic)
            Me.GroupKind.Location = New System.Drawing.Point(12, 6)
            Me.GroupKind.Name = "GroupKind"
            Me.GroupKind.Size = New System.Drawing.Size(336, 44)
            Me.GroupKind.Text = "水印类型"
            Me.GroupKind.TabIndex = 0
            '
            'RadioText
            '
            Me.RadioText.AutoSize = True
            Me.RadioText.Checked = True
            Me.RadioText.Location = New System.Drawing.Point(16, 18)
            Me.RadioText.Name = "RadioText"
            Me.RadioText.Size = New System.Drawing.Size(47, 16)
            Me.RadioText.TabStop = True
            Me.RadioText.Text = "文字"
            Me.RadioText.UseVisualStyleBackColor = True
            Me.RadioText.TabIndex = 0
            '
            'RadioPic
            '
            Me.RadioPic.AutoSize = True
            Me.RadioPic.Location = New System.Drawing.Point(100, 18)
            Me.RadioPic.Name = "RadioPic"
            Me.RadioPic.Size = New System.Drawing.Size(47, 16)
            Me.RadioPic.Text = "图片"
            Me.RadioPic.UseVisualStyleBackColor = True
            Me.RadioPic.TabIndex = 1
            '
            'GroupContent
            '
            Me.GroupContent.Controls.Add(Me.PanelText)
            Me.GroupContent.Controls.Add(Me.PanelPic)
            Me.GroupContent.Location = New System.Drawing.Point(12, 56)
            Me.GroupContent.Name = "GroupContent"
            Me.GroupContent.Size = New System.Drawing.Size(336, 118)
            Me.GroupContent.Text = "水印内容"
            Me.GroupContent.TabIndex = 1
            '
            'PanelText
            '
            Me.PanelText.Controls.Add(Me.LabelText)
            Me.PanelText.Controls.Add(Me.TextMark)
            Me.PanelText.Controls.Add(Me.ButtonFont)
            Me.PanelText.Controls.Add(Me.LabelFontView)
            Me.PanelText.Controls.Add(Me.ButtonColor)
            Me.PanelText.Controls.Add(Me.PanelColor)
            Me.PanelText.Location = New System.Drawing.Point(6, 16)
            Me.PanelText.Name = "PanelText"
            Me.PanelText.Size = New System.Drawing.Size(324, 96)
            Me.PanelText.TabIndex = 0
            '
            'LabelText
            '
            Me.LabelText.AutoSize = True
            Me.LabelText.Location = New System.Drawing.Point(4, 8)
            Me.LabelText.Name = "LabelText"
            Me.LabelText.Size = New System.Drawing.Size(41, 12)
            Me.LabelText.Text = "文字："
            Me.LabelText.TabIndex = 0
            '
            'TextMark
            '
            Me.TextMark.Location = New System.Drawing.Point(60, 4)
            Me.TextMark.Name = "TextMark"
            Me.TextMark.Size = New System.Drawing.Size(250, 21)
            Me.TextMark.TabIndex = 1
            '
            'ButtonFont
            '
            Me.ButtonFont.Location = New System.Drawing.Point(4, 34)
            Me.ButtonFont.Name = "ButtonFont"
            Me.ButtonFont.Size = New System.Drawing.Size(75, 23)
            Me.ButtonFont.Text = "字体…"
            Me.ButtonFont.UseVisualStyleBackColor = True
            Me.ButtonFont.TabIndex = 2
            '
            'LabelFontView
            '
            Me.LabelFontView.AutoSize = True
            Me.LabelFontView.Location = New System.Drawing.Point(86, 39)
            Me.LabelFontView.Name = "LabelFontView"
            Me.LabelFontView.Size = New System.Drawing.Size(47, 12)
            Me.LabelFontView.TabIndex = 3
            '
            'ButtonColor
            '
            Me.ButtonColor.Location = New System.Drawing.Point(4, 64)
            Me.ButtonColor.Name = "ButtonColor"
            Me.ButtonColor.Size = New System.Drawing.Size(75, 23)
            Me.ButtonColor.Text = "颜色…"
            Me.ButtonColor.UseVisualStyleBackColor = True
            Me.ButtonColor.TabIndex = 4
            '
            'PanelColor
            '
            Me.PanelColor.BackColor = System.Drawing.Color.Black
            Me.PanelColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.PanelColor.Location = New System.Drawing.Point(86, 66)
            Me.PanelColor.Name = "PanelColor"
            Me.PanelColor.Size = New System.Drawing.Size(40, 18)
            Me.PanelColor.TabIndex = 5
            '
            'PanelPic
            '
            Me.PanelPic.Controls.Add(Me.PictureMark)
            Me.PanelPic.Controls.Add(Me.ButtonBrowse)
            Me.PanelPic.Controls.Add(Me.LabelTransparency)
            Me.PanelPic.Controls.Add(Me.UpDownTransparency)
            Me.PanelPic.Controls.Add(Me.LabelKey)
            Me.PanelPic.Controls.Add(Me.PanelKey)
            Me.PanelPic.Controls.Add(Me.ButtonKey)
            Me.PanelPic.Location = New System.Drawing.Point(6, 16)
            Me.PanelPic.Name = "PanelPic"
            Me.PanelPic.Size = New System.Drawing.Size(324, 96)
            Me.PanelPic.Visible = False
            Me.PanelPic.TabIndex = 1
            '
            'PictureMark
            '
            Me.PictureMark.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.PictureMark.Location = New System.Drawing.Point(4, 4)
            Me.PictureMark.Name = "PictureMark"
            Me.PictureMark.Size = New System.Drawing.Size(88, 88)
            Me.PictureMark.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
            Me.PictureMark.TabStop = False
            Me.PictureMark.TabIndex = 0
            '
            'ButtonBrowse
            '
            Me.ButtonBrowse.Location = New System.Drawing.Point(100, 4)
            Me.ButtonBrowse.Name = "ButtonBrowse"
            Me.ButtonBrowse.Size = New System.Drawing.Size(75, 23)
            Me.ButtonBrowse.Text = "图片…"
            Me.ButtonBrowse.UseVisualStyleBackColor = True
            Me.ButtonBrowse.TabIndex = 1
            '
            'LabelTransparency
            '
            Me.LabelTransparency.AutoSize = True
            Me.LabelTransparency.Location = New System.Drawing.Point(100, 39)
            Me.LabelTransparency.Name = "LabelTransparency"
            Me.LabelTransparency.Size = New System.Drawing.Size(65, 12)
            Me.LabelTransparency.Text = "不透明度："
            Me.LabelTransparency.TabIndex = 2
            '
            'UpDownTransparency
            '
            Me.UpDownTransparency.Location = New System.Drawing.Point(170, 35)
            Me.UpDownTransparency.Name = "UpDownTransparency"
            Me.UpDownTransparency.Size = New System.Drawing.Size(60, 21)
            Me.UpDownTransparency.Value = New Decimal(New Integer() {100, 0, 0, 0})
            Me.UpDownTransparency.TabIndex = 3
            '
            'LabelKey
            '
            Me.LabelKey.AutoSize = True
            Me.LabelKey.Location = New System.Drawing.Point(100, 69)
            Me.LabelKey.Name = "LabelKey"
            Me.LabelKey.Size = New System.Drawing.Size(53, 12)
            Me.LabelKey.Text = "透明色："
            Me.LabelKey.TabIndex = 4
            '
            'PanelKey
            '
            Me.PanelKey.BackColor = System.Drawing.Color.White
            Me.PanelKey.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.PanelKey.Location = New System.Drawing.Point(170, 66)
            Me.PanelKey.Name = "PanelKey"
            Me.PanelKey.Size = New System.Drawing.Size(40, 18)
            Me.PanelKey.TabIndex = 5
            '
            'ButtonKey
            '
            Me.ButtonKey.Location = New System.Drawing.Point(216, 63)
            Me.ButtonKey.Name = "ButtonKey"
            Me.ButtonKey.Size = New System.Drawing.Size(75, 23)
            Me.ButtonKey.Text = "选择…"
            Me.ButtonKey.UseVisualStyleBackColor = True
            Me.ButtonKey.TabIndex = 6
            '
            'GroupPos
            '
            Me.GroupPos.Controls.Add(Me.RadioCertain)
            Me.GroupPos.Controls.Add(Me.RadioCommon)
            Me.GroupPos.Controls.Add(Me.PanelCertain)
            Me.GroupPos.Controls.Add(Me.PanelCommon)
            Me.GroupPos.Controls.Add(Me.CheckSize)
            Me.GroupPos.Controls.Add(Me.UpDownWidth)
            Me.GroupPos.Controls.Add(Me.UpDownHeight)
            Me.GroupPos.Location = New System.Drawing.Point(12, 180)
            Me.GroupPos.Name = "GroupPos"
            Me.GroupPos.Size = New System.Drawing.Size(336, 108)
            Me.GroupPos.Text = "位置"
            Me.GroupPos.TabIndex = 2
            '
            'RadioCertain
            '
            Me.RadioCertain.AutoSize = True
            Me.RadioCertain.Checked = True
            Me.RadioCertain.Location = New System.Drawing.Point(16, 18)
            Me.RadioCertain.Name = "RadioCertain"
            Me.RadioCertain.Size = New System.Drawing.Size(71, 16)
            Me.RadioCertain.TabStop = True
            Me.RadioCertain.Text = "指定位置"
            Me.RadioCertain.UseVisualStyleBackColor = True
            Me.RadioCertain.TabIndex = 0
            '
            'RadioCommon
            '
            Me.RadioCommon.AutoSize = True
            Me.RadioCommon.Location = New System.Drawing.Point(110, 18)
            Me.RadioCommon.Name = "RadioCommon"
            Me.RadioCommon.Size = New System.Drawing.Size(71, 16)
            Me.RadioCommon.Text = "常用位置"
            Me.RadioCommon.UseVisualStyleBackColor = True
            Me.RadioCommon.TabIndex = 1
            '
            'PanelCertain
            '
            Me.PanelCertain.Controls.Add(Me.ComboLeft)
            Me.PanelCertain.Controls.Add(Me.UpDownX)
            Me.PanelCertain.Controls.Add(Me.ComboTop)
            Me.PanelCertain.Controls.Add(Me.UpDownY)
            Me.PanelCertain.Location = New System.Drawing.Point(6, 40)
            Me.PanelCertain.Name = "PanelCertain"
            Me.PanelCertain.Size = New System.Drawing.Size(324, 30)
            Me.PanelCertain.TabIndex = 2
            '
            'ComboLeft
            '
            Me.ComboLeft.FormattingEnabled = True
            Me.ComboLeft.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.ComboLeft.Items.AddRange(New Object() {"距左边", "距右边"})
            Me.ComboLeft.Location = New System.Drawing.Point(4, 4)
            Me.ComboLeft.Name = "ComboLeft"
            Me.ComboLeft.Size = New System.Drawing.Size(70, 20)
            Me.ComboLeft.TabIndex = 0
            '
            'UpDownX
            '
            Me.UpDownX.Location = New System.Drawing.Point(80, 4)
            Me.UpDownX.Name = "UpDownX"
            Me.UpDownX.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
            Me.UpDownX.Size = New System.Drawing.Size(60, 21)
            Me.UpDownX.Value = New Decimal(New Integer() {10, 0, 0, 0})
            Me.UpDownX.TabIndex = 1
            '
            'ComboTop
            '
            Me.ComboTop.FormattingEnabled = True
            Me.ComboTop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.ComboTop.Items.AddRange(New Object() {"距上边", "距下边"})
            Me.ComboTop.Location = New System.Drawing.Point(160, 4)
            Me.ComboTop.Name = "ComboTop"
            Me.ComboTop.Size = New System.Drawing.Size(70, 20)
            Me.ComboTop.TabIndex = 2
            '
            'UpDownY
            '
            Me.UpDownY.Location = New System.Drawing.Point(236, 4)
            Me.UpDownY.Name = "UpDownY"
            Me.UpDownY.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
            Me.UpDownY.Size = New System.Drawing.Size(60, 21)
            Me.UpDownY.Value = New Decimal(New Integer() {10, 0, 0, 0})
            Me.UpDownY.TabIndex = 3
            '
            'PanelCommon
            '
            Me.PanelCommon.Controls.Add(Me.ComboSlot)
            Me.PanelCommon.Controls.Add(Me.CheckSlot)
            Me.PanelCommon.Location = New System.Drawing.Point(6, 40)
            Me.PanelCommon.Name = "PanelCommon"
            Me.PanelCommon.Size = New System.Drawing.Size(324, 30)
            Me.PanelCommon.Visible = False
            Me.PanelCommon.TabIndex = 3
            '
            'ComboSlot
            '
            Me.ComboSlot.FormattingEnabled = True
            Me.ComboSlot.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.ComboSlot.Items.AddRange(New Object() {"左上", "右上", "左下", "右下", "居中"})
            Me.ComboSlot.Location = New System.Drawing.Point(4, 4)
            Me.ComboSlot.Name = "ComboSlot"
            Me.ComboSlot.Size = New System.Drawing.Size(90, 20)
            Me.ComboSlot.TabIndex = 0
            '
            'CheckSlot
            '
            Me.CheckSlot.AutoSize = True
            Me.CheckSlot.Location = New System.Drawing.Point(110, 6)
            Me.CheckSlot.Name = "CheckSlot"
            Me.CheckSlot.Size = New System.Drawing.Size(84, 16)
            Me.CheckSlot.Text = "使用此位置"
            Me.CheckSlot.UseVisualStyleBackColor = True
            Me.CheckSlot.TabIndex = 1
            '
            'CheckSize
            '
            Me.CheckSize.AutoSize = True
            Me.CheckSize.Location = New System.Drawing.Point(16, 80)
            Me.CheckSize.Name = "CheckSize"
            Me.CheckSize.Size = New System.Drawing.Size(72, 16)
            Me.CheckSize.Text = "指定大小"
            Me.CheckSize.UseVisualStyleBackColor = True
            Me.CheckSize.Visible = False
            Me.CheckSize.TabIndex = 4
            '
            'UpDownWidth
            '
            Me.UpDownWidth.Location = New System.Drawing.Point(100, 78)
            Me.UpDownWidth.Name = "UpDownWidth"
            Me.UpDownWidth.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
            Me.UpDownWidth.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
            Me.UpDownWidth.Size = New System.Drawing.Size(60, 21)
            Me.UpDownWidth.Value = New Decimal(New Integer() {100, 0, 0, 0})
            Me.UpDownWidth.Visible = False
            Me.UpDownWidth.TabIndex = 5
            '
            'UpDownHeight
            '
            Me.UpDownHeight.Location = New System.Drawing.Point(170, 78)
            Me.UpDownHeight.Name = "UpDownHeight"
            Me.UpDownHeight.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
            Me.UpDownHeight.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
            Me.UpDownHeight.Size = New System.Drawing.Size(60, 21)
            Me.UpDownHeight.Value = New Decimal(New Integer() {100, 0, 0, 0})
            Me.UpDownHeight.Visible = False
            Me.UpDownHeight.TabIndex = 6
            '
            'CheckKillMySelf
            '
            Me.CheckKillMySelf.AutoSize = True
            Me.CheckKillMySelf.Location = New System.Drawing.Point(14, 300)
            Me.CheckKillMySelf.Name = "CheckKillMySelf"
            Me.CheckKillMySelf.Size = New System.Drawing.Size(72, 16)
            Me.CheckKillMySelf.Text = "删除原图"
            Me.CheckKillMySelf.UseVisualStyleBackColor = True
            Me.CheckKillMySelf.TabIndex = 3
            '
            'ButtonOK
            '
            Me.ButtonOK.Location = New System.Drawing.Point(286, 296)
            Me.ButtonOK.Name = "ButtonOK"
            Me.ButtonOK.Size = New System.Drawing.Size(62, 26)
            Me.ButtonOK.Text = "确认"
            Me.ButtonOK.UseVisualStyleBackColor = True
            Me.ButtonOK.TabIndex = 4
            '
            'FormPicWaterMark
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.ClientSize = New System.Drawing.Size(360, 332)
            Me.Controls.Add(Me.ButtonOK)
            Me.Controls.Add(Me.CheckKillMySelf)
            Me.Controls.Add(Me.GroupPos)
            Me.Controls.Add(Me.GroupContent)
            Me.Controls.Add(Me.GroupKind)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "FormPicWaterMark"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = "图像水印"
            CType(Me.PictureMark, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.UpDownTransparency, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.UpDownX, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.UpDownY, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.UpDownWidth, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.UpDownHeight, System.ComponentModel.ISupportInitialize).EndInit()
            Me.GroupKind.ResumeLayout(False)
            Me.GroupKind.PerformLayout()
            Me.GroupContent.ResumeLayout(False)
            Me.GroupContent.PerformLayout()
            Me.PanelText.ResumeLayout(False)
            Me.PanelText.PerformLayout()
            Me.PanelPic.ResumeLayout(False)
            Me.PanelPic.PerformLayout()
            Me.GroupPos.ResumeLayout(False)
            Me.GroupPos.PerformLayout()
            Me.PanelCertain.ResumeLayout(False)
            Me.PanelCertain.PerformLayout()
            Me.PanelCommon.ResumeLayout(False)
            Me.PanelCommon.PerformLayout()
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub
        Friend WithEvents GroupKind As System.Windows.Forms.GroupBox
        Friend WithEvents RadioText As System.Windows.Forms.RadioButton
        Friend WithEvents RadioPic As System.Windows.Forms.RadioButton
        Friend WithEvents GroupContent As System.Windows.Forms.GroupBox
        Friend WithEvents PanelText As System.Windows.Forms.Panel
        Friend WithEvents LabelText As System.Windows.Forms.Label
        Friend WithEvents TextMark As System.Windows.Forms.TextBox
        Friend WithEvents ButtonFont As System.Windows.Forms.Button
        Friend WithEvents LabelFontView As System.Windows.Forms.Label
        Friend WithEvents ButtonColor As System.Windows.Forms.Button
        Friend WithEvents PanelColor As System.Windows.Forms.Panel
        Friend WithEvents PanelPic As System.Windows.Forms.Panel
        Friend WithEvents PictureMark As System.Windows.Forms.PictureBox
        Friend WithEvents ButtonBrowse As System.Windows.Forms.Button
        Friend WithEvents LabelTransparency As System.Windows.Forms.Label
        Friend WithEvents UpDownTransparency As System.Windows.Forms.NumericUpDown
        Friend WithEvents LabelKey As System.Windows.Forms.Label
        Friend WithEvents PanelKey As System.Windows.Forms.Panel
        Friend WithEvents ButtonKey As System.Windows.Forms.Button
        Friend WithEvents GroupPos As System.Windows.Forms.GroupBox
        Friend WithEvents RadioCertain As System.Windows.Forms.RadioButton
        Friend WithEvents RadioCommon As System.Windows.Forms.RadioButton
        Friend WithEvents PanelCertain As System.Windows.Forms.Panel
        Friend WithEvents ComboLeft As System.Windows.Forms.ComboBox
        Friend WithEvents UpDownX As System.Windows.Forms.NumericUpDown
        Friend WithEvents ComboTop As System.Windows.Forms.ComboBox
        Friend WithEvents UpDownY As System.Windows.Forms.NumericUpDown
        Friend WithEvents PanelCommon As System.Windows.Forms.Panel
        Friend WithEvents ComboSlot As System.Windows.Forms.ComboBox
        Friend WithEvents CheckSlot As System.Windows.Forms.CheckBox
        Friend WithEvents CheckSize As System.Windows.Forms.CheckBox
        Friend WithEvents UpDownWidth As System.Windows.Forms.NumericUpDown
        Friend WithEvents UpDownHeight As System.Windows.Forms.NumericUpDown
        Friend WithEvents CheckKillMySelf As System.Windows.Forms.CheckBox
        Friend WithEvents ButtonOK As System.Windows.Forms.Button
    End Class
End Namespace
