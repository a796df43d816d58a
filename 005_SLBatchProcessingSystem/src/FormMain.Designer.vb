Partial Class FormMain
    Inherits System.Windows.Forms.Form

    '注意:  以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.ComboDrive = New System.Windows.Forms.ComboBox
        Me.LabelDrive = New System.Windows.Forms.Label
        Me.LabelPath = New System.Windows.Forms.Label
        Me.ListFolder = New System.Windows.Forms.ListView
        Me.ImageFolder = New System.Windows.Forms.ImageList(Me.components)
        Me.ListFiles = New System.Windows.Forms.ListView
        Me.Column1 = New System.Windows.Forms.ColumnHeader
        Me.Column2 = New System.Windows.Forms.ColumnHeader
        Me.ImageFile = New System.Windows.Forms.ImageList(Me.components)
        Me.Check = New System.Windows.Forms.CheckBox
        Me.LinkAll = New System.Windows.Forms.LinkLabel
        Me.LinkInverse = New System.Windows.Forms.LinkLabel
        Me.TabFunction = New System.Windows.Forms.TabControl
        Me.TabCommon = New System.Windows.Forms.TabPage
        Me.LinkChangeCommon = New System.Windows.Forms.LinkLabel
        Me.LinkChooseCommon = New System.Windows.Forms.LinkLabel
        Me.ComboListCommon = New ControlLibrary.ComboList
        Me.TabReplace = New System.Windows.Forms.TabPage
        Me.LinkReplaceReplace = New System.Windows.Forms.LinkLabel
        Me.LabelRangeReplace = New System.Windows.Forms.Label
        Me.ComboListReplace = New ControlLibrary.ComboList
        Me.TabUsalExtract = New System.Windows.Forms.TabPage
        Me.ComboExtractAction = New System.Windows.Forms.ComboBox
        Me.LabelExtractAction = New System.Windows.Forms.Label
        Me.LabelExtractRename = New System.Windows.Forms.Label
        Me.LinkExtractTo = New System.Windows.Forms.LinkLabel
        Me.ComboExtractChoose = New System.Windows.Forms.ComboBox
        Me.LabelExtractChoose = New System.Windows.Forms.Label
        Me.ComboExtractRange = New System.Windows.Forms.ComboBox
        Me.LabelExtractRange = New System.Windows.Forms.Label
        Me.ComboListExtract = New ControlLibrary.ComboList
        Me.LimitComboExtractTo = New ControlLibrary.LimitCombo(Me.components)
        Me.TabClassify = New System.Windows.Forms.TabPage
        Me.LinkClassify = New System.Windows.Forms.LinkLabel
        Me.ComboClassifyAction = New System.Windows.Forms.ComboBox
        Me.LabelClassifyAction = New System.Windows.Forms.Label
        Me.ComboClassifyType2 = New System.Windows.Forms.ComboBox
        Me.ComboClassifyType1 = New System.Windows.Forms.ComboBox
        Me.LabelClassifyType1 = New System.Windows.Forms.Label
        Me.ComboListClassify = New ControlLibrary.ComboList
        Me.TabContent = New System.Windows.Forms.TabPage
        Me.LabelContentProgress = New System.Windows.Forms.Label
        Me.LabelContentProgressText = New System.Windows.Forms.Label
        Me.LinkContentRun = New System.Windows.Forms.LinkLabel
        Me.TextContentDescription = New System.Windows.Forms.RichTextBox
        Me.LabelContentDescription = New System.Windows.Forms.Label
        Me.LabelContentChoose = New System.Windows.Forms.Label
        Me.ComboContentChoose = New System.Windows.Forms.ComboBox
        Me.LabelContentRange = New System.Windows.Forms.Label
        Me.ComboContentRange = New System.Windows.Forms.ComboBox
        Me.ListContentFuntions = New System.Windows.Forms.ListView
        Me.ImageContent = New System.Windows.Forms.ImageList(Me.components)
        Me.ComboContentFunctions = New System.Windows.Forms.ComboBox
        Me.LabelContentGroup = New System.Windows.Forms.Label
        Me.PictureWait = New System.Windows.Forms.PictureBox
        Me.TextPath = New System.Windows.Forms.TextBox
        Me.RadioFile = New System.Windows.Forms.RadioButton
        Me.RadioFolder = New System.Windows.Forms.RadioButton
        Me.LabelCheckInfo = New System.Windows.Forms.Label
        Me.TimerShowCheckInf = New System.Windows.Forms.Timer(Me.components)
        Me.ButtonSaveChange = New System.Windows.Forms.Button
        Me.ButtonExit = New System.Windows.Forms.Button
        Me.BackFolder = New System.ComponentModel.BackgroundWorker
        Me.BackFile = New System.ComponentModel.BackgroundWorker
        Me.ButtonRefresh = New System.Windows.Forms.Button
        Me.LinkAbout = New System.Windows.Forms.LinkLabel
        Me.MenuFilesC = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.剪切TToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.复制CToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.删除DToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Watcher = New System.IO.FileSystemWatcher
        Me.MenuFilesN = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.粘贴PToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TabFunction.SuspendLayout()
        Me.TabCommon.SuspendLayout()
        Me.TabReplace.SuspendLayout()
        Me.TabUsalExtract.SuspendLayout()
        Me.TabClassify.SuspendLayout()
        Me.TabContent.SuspendLayout()
        CType(Me.PictureWait, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuFilesC.SuspendLayout()
        CType(Me.Watcher, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuFilesN.SuspendLayout()
        Me.SuspendLayout()
        '
        'ComboDrive
        '
        Me.ComboDrive.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboDrive.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ComboDrive.FormattingEnabled = True
        Me.ComboDrive.Location = New System.Drawing.Point(68, 22)
        Me.ComboDrive.Name = "ComboDrive"
        Me.ComboDrive.Size = New System.Drawing.Size(168, 20)
        Me.ComboDrive.TabIndex = 0
        '
        'LabelDrive
        '
        Me.LabelDrive.AutoSize = True
        Me.LabelDrive.BackColor = System.Drawing.Color.Transparent
        Me.LabelDrive.Location = New System.Drawing.Point(21, 25)
        Me.LabelDrive.Name = "LabelDrive"
        Me.LabelDrive.Size = New System.Drawing.Size(41, 12)
        Me.LabelDrive.TabIndex = 1
        Me.LabelDrive.Text = "硬盘："
        '
        'LabelPath
        '
        Me.LabelPath.AutoSize = True
        Me.LabelPath.Location = New System.Drawing.Point(21, 58)
        Me.LabelPath.Name = "LabelPath"
        Me.LabelPath.Size = New System.Drawing.Size(41, 12)
        Me.LabelPath.TabIndex = 2
        Me.LabelPath.Text = "路径："
        '
        'ListFolder
        '
        Me.ListFolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListFolder.LargeImageList = Me.ImageFolder
        Me.ListFolder.Location = New System.Drawing.Point(23, 80)
        Me.ListFolder.MultiSelect = False
        Me.ListFolder.Name = "ListFolder"
        Me.ListFolder.Size = New System.Drawing.Size(213, 187)
        Me.ListFolder.TabIndex = 3
        Me.ListFolder.UseCompatibleStateImageBehavior = False
        '
        'ImageFolder
        '
        Me.ImageFolder.ImageStream = CType(resources.GetObject("ImageFolder.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageFolder.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageFolder.Images.SetKeyName(0, "Folder")
        '
        'ListFiles
        '
        Me.ListFiles.AllowDrop = True
        Me.ListFiles.BackColor = System.Drawing.Color.White
        Me.ListFiles.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListFiles.CheckBoxes = True
        Me.ListFiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Column1, Me.Column2})
        Me.ListFiles.HideSelection = False
        Me.ListFiles.LabelEdit = True
        Me.ListFiles.Location = New System.Drawing.Point(254, 46)
        Me.ListFiles.Name = "ListFiles"
        Me.ListFiles.Size = New System.Drawing.Size(422, 221)
        Me.ListFiles.SmallImageList = Me.ImageFile
        Me.ListFiles.TabIndex = 4
        Me.ListFiles.UseCompatibleStateImageBehavior = False
        Me.ListFiles.View = System.Windows.Forms.View.Details
        '
        'Column1
        '
        Me.Column1.Text = "文件名"
        Me.Column1.Width = 300
        '
        'Column2
        '
        Me.Column2.Text = "大小"
        Me.Column2.Width = 84
        '
        'ImageFile
        '
        Me.ImageFile.ImageStream = CType(resources.GetObject("ImageFile.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageFile.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageFile.Images.SetKeyName(0, "18.ico")
        Me.ImageFile.Images.SetKeyName(1, "5.ico")
        '
        'Check
        '
        Me.Check.AutoSize = True
        Me.Check.Checked = True
        Me.Check.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Check.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Check.Location = New System.Drawing.Point(254, 22)
        Me.Check.Name = "Check"
        Me.Check.Size = New System.Drawing.Size(46, 16)
        Me.Check.TabIndex = 5
        Me.Check.Text = "勾选"
        Me.Check.UseVisualStyleBackColor = True
        '
        'LinkAll
        '
        Me.LinkAll.AutoSize = True
        Me.LinkAll.Location = New System.Drawing.Point(612, 25)
        Me.LinkAll.Name = "LinkAll"
        Me.LinkAll.Size = New System.Drawing.Size(29, 12)
        Me.LinkAll.TabIndex = 6
        Me.LinkAll.TabStop = True
        Me.LinkAll.Text = "全选"
        '
        'LinkInverse
        '
        Me.LinkInverse.AutoSize = True
        Me.LinkInverse.Location = New System.Drawing.Point(647, 25)
        Me.LinkInverse.Name = "LinkInverse"
        Me.LinkInverse.Size = New System.Drawing.Size(29, 12)
        Me.LinkInverse.TabIndex = 7
        Me.LinkInverse.TabStop = True
        Me.LinkInverse.Text = "反选"
        '
        'TabFunction
        '
        Me.TabFunction.Controls.Add(Me.TabCommon)
        Me.TabFunction.Controls.Add(Me.TabReplace)
        Me.TabFunction.Controls.Add(Me.TabUsalExtract)
        Me.TabFunction.Controls.Add(Me.TabClassify)
        Me.TabFunction.Controls.Add(Me.TabContent)
        Me.TabFunction.Location = New System.Drawing.Point(23, 273)
        Me.TabFunction.Name = "TabFunction"
        Me.TabFunction.SelectedIndex = 0
        Me.TabFunction.Size = New System.Drawing.Size(652, 173)
        Me.TabFunction.TabIndex = 8
        '
        'TabCommon
        '
        Me.TabCommon.Controls.Add(Me.LinkChangeCommon)
        Me.TabCommon.Controls.Add(Me.LinkChooseCommon)
        Me.TabCommon.Controls.Add(Me.ComboListCommon)
        Me.TabCommon.Location = New System.Drawing.Point(4, 22)
        Me.TabCommon.Name = "TabCommon"
        Me.TabCommon.Padding = New System.Windows.Forms.Padding(3)
        Me.TabCommon.Size = New System.Drawing.Size(644, 147)
        Me.TabCommon.TabIndex = 0
        Me.TabCommon.Text = "通配修改"
        Me.TabCommon.UseVisualStyleBackColor = True
        '
        'LinkChangeCommon
        '
        Me.LinkChangeCommon.AutoSize = True
        Me.LinkChangeCommon.Location = New System.Drawing.Point(15, 82)
        Me.LinkChangeCommon.Name = "LinkChangeCommon"
        Me.LinkChangeCommon.Size = New System.Drawing.Size(41, 12)
        Me.LinkChangeCommon.TabIndex = 4
        Me.LinkChangeCommon.TabStop = True
        Me.LinkChangeCommon.Text = "更改："
        '
        'LinkChooseCommon
        '
        Me.LinkChooseCommon.AutoSize = True
        Me.LinkChooseCommon.Location = New System.Drawing.Point(15, 45)
        Me.LinkChooseCommon.Name = "LinkChooseCommon"
        Me.LinkChooseCommon.Size = New System.Drawing.Size(41, 12)
        Me.LinkChooseCommon.TabIndex = 3
        Me.LinkChooseCommon.TabStop = True
        Me.LinkChooseCommon.Text = "筛选："
        '
        'ComboListCommon
        '
        Me.ComboListCommon.AutoScroll = True
        Me.ComboListCommon.BackColor = System.Drawing.Color.White
        Me.ComboListCommon.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ComboListCommon.Location = New System.Drawing.Point(62, 21)
        Me.ComboListCommon.Name = "ComboListCommon"
        Me.ComboListCommon.Size = New System.Drawing.Size(555, 102)
        Me.ComboListCommon.TabIndex = 0
        '
        'TabReplace
        '
        Me.TabReplace.Controls.Add(Me.LinkReplaceReplace)
        Me.TabReplace.Controls.Add(Me.LabelRangeReplace)
        Me.TabReplace.Controls.Add(Me.ComboListReplace)
        Me.TabReplace.Location = New System.Drawing.Point(4, 22)
        Me.TabReplace.Name = "TabReplace"
        Me.TabReplace.Padding = New System.Windows.Forms.Padding(3)
        Me.TabReplace.Size = New System.Drawing.Size(644, 147)
        Me.TabReplace.TabIndex = 1
        Me.TabReplace.Text = "逻辑替换"
        Me.TabReplace.UseVisualStyleBackColor = True
        '
        'LinkReplaceReplace
        '
        Me.LinkReplaceReplace.AutoSize = True
        Me.LinkReplaceReplace.Location = New System.Drawing.Point(14, 86)
        Me.LinkReplaceReplace.Name = "LinkReplaceReplace"
        Me.LinkReplaceReplace.Size = New System.Drawing.Size(41, 12)
        Me.LinkReplaceReplace.TabIndex = 2
        Me.LinkReplaceReplace.TabStop = True
        Me.LinkReplaceReplace.Text = "替换："
        '
        'LabelRangeReplace
        '
        Me.LabelRangeReplace.AutoSize = True
        Me.LabelRangeReplace.Location = New System.Drawing.Point(14, 34)
        Me.LabelRangeReplace.Name = "LabelRangeReplace"
        Me.LabelRangeReplace.Size = New System.Drawing.Size(41, 12)
        Me.LabelRangeReplace.TabIndex = 1
        Me.LabelRangeReplace.Text = "范围："
        '
        'ComboListReplace
        '
        Me.ComboListReplace.AutoScroll = True
        Me.ComboListReplace.BackColor = System.Drawing.Color.White
        Me.ComboListReplace.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ComboListReplace.Location = New System.Drawing.Point(61, 16)
        Me.ComboListReplace.Name = "ComboListReplace"
        Me.ComboListReplace.Size = New System.Drawing.Size(561, 115)
        Me.ComboListReplace.TabIndex = 0
        '
        'TabUsalExtract
        '
        Me.TabUsalExtract.Controls.Add(Me.ComboExtractAction)
        Me.TabUsalExtract.Controls.Add(Me.LabelExtractAction)
        Me.TabUsalExtract.Controls.Add(Me.LabelExtractRename)
        Me.TabUsalExtract.Controls.Add(Me.LinkExtractTo)
        Me.TabUsalExtract.Controls.Add(Me.ComboExtractChoose)
        Me.TabUsalExtract.Controls.Add(Me.LabelExtractChoose)
        Me.TabUsalExtract.Controls.Add(Me.ComboExtractRange)
        Me.TabUsalExtract.Controls.Add(Me.LabelExtractRange)
        Me.TabUsalExtract.Controls.Add(Me.ComboListExtract)
        Me.TabUsalExtract.Controls.Add(Me.LimitComboExtractTo)
        Me.TabUsalExtract.Location = New System.Drawing.Point(4, 22)
        Me.TabUsalExtract.Name = "TabUsalExtract"
        Me.TabUsalExtract.Size = New System.Drawing.Size(644, 147)
        Me.TabUsalExtract.TabIndex = 2
        Me.TabUsalExtract.Text = "逻辑提取"
        Me.TabUsalExtract.UseVisualStyleBackColor = True
        '
        'ComboExtractAction
        '
        Me.ComboExtractAction.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.ComboExtractAction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboExtractAction.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ComboExtractAction.FormattingEnabled = True
        Me.ComboExtractAction.Items.AddRange(New Object() {"移动", "复制"})
        Me.ComboExtractAction.Location = New System.Drawing.Point(543, 23)
        Me.ComboExtractAction.Name = "ComboExtractAction"
        Me.ComboExtractAction.Size = New System.Drawing.Size(71, 20)
        Me.ComboExtractAction.TabIndex = 11
        '
        'LabelExtractAction
        '
        Me.LabelExtractAction.AutoSize = True
        Me.LabelExtractAction.Location = New System.Drawing.Point(506, 28)
        Me.LabelExtractAction.Name = "LabelExtractAction"
        Me.LabelExtractAction.Size = New System.Drawing.Size(41, 12)
        Me.LabelExtractAction.TabIndex = 10
        Me.LabelExtractAction.Text = "操作："
        '
        'LabelExtractRename
        '
        Me.LabelExtractRename.AutoSize = True
        Me.LabelExtractRename.Location = New System.Drawing.Point(24, 68)
        Me.LabelExtractRename.Name = "LabelExtractRename"
        Me.LabelExtractRename.Size = New System.Drawing.Size(41, 12)
        Me.LabelExtractRename.TabIndex = 8
        Me.LabelExtractRename.Text = "改名："
        '
        'LinkExtractTo
        '
        Me.LinkExtractTo.AutoSize = True
        Me.LinkExtractTo.Location = New System.Drawing.Point(22, 109)
        Me.LinkExtractTo.Name = "LinkExtractTo"
        Me.LinkExtractTo.Size = New System.Drawing.Size(53, 12)
        Me.LinkExtractTo.TabIndex = 7
        Me.LinkExtractTo.TabStop = True
        Me.LinkExtractTo.Text = "提取至："
        '
        'ComboExtractChoose
        '
        Me.ComboExtractChoose.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.ComboExtractChoose.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboExtractChoose.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ComboExtractChoose.FormattingEnabled = True
        Me.ComboExtractChoose.Location = New System.Drawing.Point(338, 23)
        Me.ComboExtractChoose.Name = "ComboExtractChoose"
        Me.ComboExtractChoose.Size = New System.Drawing.Size(135, 20)
        Me.ComboExtractChoose.TabIndex = 4
        '
        'LabelExtractChoose
        '
        Me.LabelExtractChoose.AutoSize = True
        Me.LabelExtractChoose.Location = New System.Drawing.Point(291, 28)
        Me.LabelExtractChoose.Name = "LabelExtractChoose"
        Me.LabelExtractChoose.Size = New System.Drawing.Size(41, 12)
        Me.LabelExtractChoose.TabIndex = 2
        Me.LabelExtractChoose.Text = "筛选："
        '
        'ComboExtractRange
        '
        Me.ComboExtractRange.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.ComboExtractRange.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboExtractRange.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ComboExtractRange.FormattingEnabled = True
        Me.ComboExtractRange.Location = New System.Drawing.Point(83, 23)
        Me.ComboExtractRange.Name = "ComboExtractRange"
        Me.ComboExtractRange.Size = New System.Drawing.Size(185, 20)
        Me.ComboExtractRange.TabIndex = 1
        '
        'LabelExtractRange
        '
        Me.LabelExtractRange.AutoSize = True
        Me.LabelExtractRange.Location = New System.Drawing.Point(24, 28)
        Me.LabelExtractRange.Name = "LabelExtractRange"
        Me.LabelExtractRange.Size = New System.Drawing.Size(41, 12)
        Me.LabelExtractRange.TabIndex = 0
        Me.LabelExtractRange.Text = "范围："
        '
        'ComboListExtract
        '
        Me.ComboListExtract.AutoScroll = True
        Me.ComboListExtract.BackColor = System.Drawing.Color.White
        Me.ComboListExtract.Location = New System.Drawing.Point(59, 56)
        Me.ComboListExtract.Name = "ComboListExtract"
        Me.ComboListExtract.Size = New System.Drawing.Size(555, 34)
        Me.ComboListExtract.TabIndex = 9
        '
        'LimitComboExtractTo
        '
        Me.LimitComboExtractTo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.LimitComboExtractTo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LimitComboExtractTo.ForbiddenString = CType(resources.GetObject("LimitComboExtractTo.ForbiddenString"), System.Collections.Generic.List(Of Char))
        Me.LimitComboExtractTo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LimitComboExtractTo.FormattingEnabled = True
        Me.LimitComboExtractTo.Items.AddRange(New Object() {"根目录"})
        Me.LimitComboExtractTo.Location = New System.Drawing.Point(83, 106)
        Me.LimitComboExtractTo.Name = "LimitComboExtractTo"
        Me.LimitComboExtractTo.SelectItemColor = System.Drawing.Color.Blue
        Me.LimitComboExtractTo.Size = New System.Drawing.Size(531, 20)
        Me.LimitComboExtractTo.TabIndex = 6
        Me.LimitComboExtractTo.ToolTipText = ""
        '
        'TabClassify
        '
        Me.TabClassify.Controls.Add(Me.LinkClassify)
        Me.TabClassify.Controls.Add(Me.ComboClassifyAction)
        Me.TabClassify.Controls.Add(Me.LabelClassifyAction)
        Me.TabClassify.Controls.Add(Me.ComboClassifyType2)
        Me.TabClassify.Controls.Add(Me.ComboClassifyType1)
        Me.TabClassify.Controls.Add(Me.LabelClassifyType1)
        Me.TabClassify.Controls.Add(Me.ComboListClassify)
        Me.TabClassify.Location = New System.Drawing.Point(4, 22)
        Me.TabClassify.Name = "TabClassify"
        Me.TabClassify.Size = New System.Drawing.Size(644, 147)
        Me.TabClassify.TabIndex = 3
        Me.TabClassify.Text = "分类"
        Me.TabClassify.UseVisualStyleBackColor = True
        '
        'LinkClassify
        '
        Me.LinkClassify.AutoSize = True
        Me.LinkClassify.Location = New System.Drawing.Point(25, 81)
        Me.LinkClassify.Name = "LinkClassify"
        Me.LinkClassify.Size = New System.Drawing.Size(29, 12)
        Me.LinkClassify.TabIndex = 14
        Me.LinkClassify.TabStop = True
        Me.LinkClassify.Text = "分类"
        '
        'ComboClassifyAction
        '
        Me.ComboClassifyAction.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.ComboClassifyAction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboClassifyAction.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ComboClassifyAction.FormattingEnabled = True
        Me.ComboClassifyAction.Items.AddRange(New Object() {"移动", "复制"})
        Me.ComboClassifyAction.Location = New System.Drawing.Point(437, 19)
        Me.ComboClassifyAction.Name = "ComboClassifyAction"
        Me.ComboClassifyAction.Size = New System.Drawing.Size(65, 20)
        Me.ComboClassifyAction.TabIndex = 13
        '
        'LabelClassifyAction
        '
        Me.LabelClassifyAction.AutoSize = True
        Me.LabelClassifyAction.Location = New System.Drawing.Point(400, 24)
        Me.LabelClassifyAction.Name = "LabelClassifyAction"
        Me.LabelClassifyAction.Size = New System.Drawing.Size(41, 12)
        Me.LabelClassifyAction.TabIndex = 12
        Me.LabelClassifyAction.Text = "操作："
        '
        'ComboClassifyType2
        '
        Me.ComboClassifyType2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.ComboClassifyType2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboClassifyType2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ComboClassifyType2.FormattingEnabled = True
        Me.ComboClassifyType2.Location = New System.Drawing.Point(227, 19)
        Me.ComboClassifyType2.Name = "ComboClassifyType2"
        Me.ComboClassifyType2.Size = New System.Drawing.Size(148, 20)
        Me.ComboClassifyType2.TabIndex = 2
        '
        'ComboClassifyType1
        '
        Me.ComboClassifyType1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.ComboClassifyType1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboClassifyType1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ComboClassifyType1.FormattingEnabled = True
        Me.ComboClassifyType1.Items.AddRange(New Object() {"单层分类"})
        Me.ComboClassifyType1.Location = New System.Drawing.Point(101, 19)
        Me.ComboClassifyType1.Name = "ComboClassifyType1"
        Me.ComboClassifyType1.Size = New System.Drawing.Size(94, 20)
        Me.ComboClassifyType1.TabIndex = 1
        '
        'LabelClassifyType1
        '
        Me.LabelClassifyType1.AutoSize = True
        Me.LabelClassifyType1.Location = New System.Drawing.Point(25, 23)
        Me.LabelClassifyType1.Name = "LabelClassifyType1"
        Me.LabelClassifyType1.Size = New System.Drawing.Size(65, 12)
        Me.LabelClassifyType1.TabIndex = 0
        Me.LabelClassifyType1.Text = "分类方式："
        '
        'ComboListClassify
        '
        Me.ComboListClassify.AutoScroll = True
        Me.ComboListClassify.BackColor = System.Drawing.Color.White
        Me.ComboListClassify.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ComboListClassify.Location = New System.Drawing.Point(60, 49)
        Me.ComboListClassify.Name = "ComboListClassify"
        Me.ComboListClassify.Size = New System.Drawing.Size(554, 82)
        Me.ComboListClassify.TabIndex = 3
        '
        'TabContent
        '
        Me.TabContent.Controls.Add(Me.LabelContentProgress)
        Me.TabContent.Controls.Add(Me.LabelContentProgressText)
        Me.TabContent.Controls.Add(Me.LinkContentRun)
        Me.TabContent.Controls.Add(Me.TextContentDescription)
        Me.TabContent.Controls.Add(Me.LabelContentDescription)
        Me.TabContent.Controls.Add(Me.LabelContentChoose)
        Me.TabContent.Controls.Add(Me.ComboContentChoose)
        Me.TabContent.Controls.Add(Me.LabelContentRange)
        Me.TabContent.Controls.Add(Me.ComboContentRange)
        Me.TabContent.Controls.Add(Me.ListContentFuntions)
        Me.TabContent.Controls.Add(Me.ComboContentFunctions)
        Me.TabContent.Controls.Add(Me.LabelContentGroup)
        Me.TabContent.Location = New System.Drawing.Point(4, 22)
        Me.TabContent.Name = "TabContent"
        Me.TabContent.Size = New System.Drawing.Size(644, 147)
        Me.TabContent.TabIndex = 4
        Me.TabContent.Text = "内容更改"
        Me.TabContent.UseVisualStyleBackColor = True
        '
        'LabelContentProgress
        '
        Me.LabelContentProgress.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelContentProgress.BackColor = System.Drawing.Color.Transparent
        Me.LabelContentProgress.Location = New System.Drawing.Point(351, 112)
        Me.LabelContentProgress.Name = "LabelContentProgress"
        Me.LabelContentProgress.Size = New System.Drawing.Size(50, 22)
        Me.LabelContentProgress.TabIndex = 29
        Me.LabelContentProgress.Text = "0%"
        Me.LabelContentProgress.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelContentProgressText
        '
        Me.LabelContentProgressText.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelContentProgressText.BackColor = System.Drawing.Color.Transparent
        Me.LabelContentProgressText.Location = New System.Drawing.Point(59, 112)
        Me.LabelContentProgressText.Name = "LabelContentProgressText"
        Me.LabelContentProgressText.Size = New System.Drawing.Size(277, 22)
        Me.LabelContentProgressText.TabIndex = 28
        Me.LabelContentProgressText.Text = "准备中"
        Me.LabelContentProgressText.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LinkContentRun
        '
        Me.LinkContentRun.AutoSize = True
        Me.LinkContentRun.Location = New System.Drawing.Point(14, 117)
        Me.LinkContentRun.Name = "LinkContentRun"
        Me.LinkContentRun.Size = New System.Drawing.Size(29, 12)
        Me.LinkContentRun.TabIndex = 18
        Me.LinkContentRun.TabStop = True
        Me.LinkContentRun.Text = "运行"
        '
        'TextContentDescription
        '
        Me.TextContentDescription.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.TextContentDescription.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextContentDescription.Location = New System.Drawing.Point(61, 55)
        Me.TextContentDescription.Name = "TextContentDescription"
        Me.TextContentDescription.ReadOnly = True
        Me.TextContentDescription.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Horizontal
        Me.TextContentDescription.Size = New System.Drawing.Size(340, 49)
        Me.TextContentDescription.TabIndex = 17
        Me.TextContentDescription.Text = ""
        '
        'LabelContentDescription
        '
        Me.LabelContentDescription.AutoSize = True
        Me.LabelContentDescription.Location = New System.Drawing.Point(14, 58)
        Me.LabelContentDescription.Name = "LabelContentDescription"
        Me.LabelContentDescription.Size = New System.Drawing.Size(41, 12)
        Me.LabelContentDescription.TabIndex = 7
        Me.LabelContentDescription.Text = "说明："
        '
        'LabelContentChoose
        '
        Me.LabelContentChoose.AutoSize = True
        Me.LabelContentChoose.Location = New System.Drawing.Point(216, 23)
        Me.LabelContentChoose.Name = "LabelContentChoose"
        Me.LabelContentChoose.Size = New System.Drawing.Size(41, 12)
        Me.LabelContentChoose.TabIndex = 6
        Me.LabelContentChoose.Text = "筛选："
        '
        'ComboContentChoose
        '
        Me.ComboContentChoose.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.ComboContentChoose.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboContentChoose.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ComboContentChoose.FormattingEnabled = True
        Me.ComboContentChoose.Location = New System.Drawing.Point(263, 20)
        Me.ComboContentChoose.Name = "ComboContentChoose"
        Me.ComboContentChoose.Size = New System.Drawing.Size(138, 20)
        Me.ComboContentChoose.TabIndex = 5
        '
        'LabelContentRange
        '
        Me.LabelContentRange.AutoSize = True
        Me.LabelContentRange.Location = New System.Drawing.Point(14, 23)
        Me.LabelContentRange.Name = "LabelContentRange"
        Me.LabelContentRange.Size = New System.Drawing.Size(41, 12)
        Me.LabelContentRange.TabIndex = 4
        Me.LabelContentRange.Text = "范围："
        '
        'ComboContentRange
        '
        Me.ComboContentRange.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.ComboContentRange.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboContentRange.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ComboContentRange.FormattingEnabled = True
        Me.ComboContentRange.Location = New System.Drawing.Point(61, 20)
        Me.ComboContentRange.Name = "ComboContentRange"
        Me.ComboContentRange.Size = New System.Drawing.Size(139, 20)
        Me.ComboContentRange.TabIndex = 3
        '
        'ListContentFuntions
        '
        Me.ListContentFuntions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListContentFuntions.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ListContentFuntions.HideSelection = False
        Me.ListContentFuntions.LargeImageList = Me.ImageContent
        Me.ListContentFuntions.Location = New System.Drawing.Point(407, 28)
        Me.ListContentFuntions.MultiSelect = False
        Me.ListContentFuntions.Name = "ListContentFuntions"
        Me.ListContentFuntions.Size = New System.Drawing.Size(218, 110)
        Me.ListContentFuntions.TabIndex = 2
        Me.ListContentFuntions.UseCompatibleStateImageBehavior = False
        '
        'ImageContent
        '
        Me.ImageContent.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageContent.ImageSize = New System.Drawing.Size(24, 24)
        Me.ImageContent.TransparentColor = System.Drawing.Color.Transparent
        '
        'ComboContentFunctions
        '
        Me.ComboContentFunctions.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.ComboContentFunctions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboContentFunctions.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ComboContentFunctions.FormattingEnabled = True
        Me.ComboContentFunctions.Location = New System.Drawing.Point(463, 8)
        Me.ComboContentFunctions.Name = "ComboContentFunctions"
        Me.ComboContentFunctions.Size = New System.Drawing.Size(162, 20)
        Me.ComboContentFunctions.TabIndex = 1
        '
        'LabelContentGroup
        '
        Me.LabelContentGroup.AutoSize = True
        Me.LabelContentGroup.Location = New System.Drawing.Point(407, 13)
        Me.LabelContentGroup.Name = "LabelContentGroup"
        Me.LabelContentGroup.Size = New System.Drawing.Size(41, 12)
        Me.LabelContentGroup.TabIndex = 0
        Me.LabelContentGroup.Text = "分组："
        '
        'PictureWait
        '
        Me.PictureWait.Image = CType(resources.GetObject("PictureWait.Image"), System.Drawing.Image)
        Me.PictureWait.Location = New System.Drawing.Point(584, 20)
        Me.PictureWait.Name = "PictureWait"
        Me.PictureWait.Size = New System.Drawing.Size(22, 20)
        Me.PictureWait.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureWait.TabIndex = 20
        Me.PictureWait.TabStop = False
        Me.PictureWait.Visible = False
        '
        'TextPath
        '
        Me.TextPath.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextPath.Location = New System.Drawing.Point(68, 53)
        Me.TextPath.Name = "TextPath"
        Me.TextPath.Size = New System.Drawing.Size(151, 21)
        Me.TextPath.TabIndex = 24
        '
        'RadioFile
        '
        Me.RadioFile.AutoSize = True
        Me.RadioFile.Checked = True
        Me.RadioFile.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RadioFile.Location = New System.Drawing.Point(326, 21)
        Me.RadioFile.Name = "RadioFile"
        Me.RadioFile.Size = New System.Drawing.Size(46, 16)
        Me.RadioFile.TabIndex = 25
        Me.RadioFile.TabStop = True
        Me.RadioFile.Text = "文件"
        Me.RadioFile.UseVisualStyleBackColor = True
        '
        'RadioFolder
        '
        Me.RadioFolder.AutoSize = True
        Me.RadioFolder.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.RadioFolder.Location = New System.Drawing.Point(379, 21)
        Me.RadioFolder.Name = "RadioFolder"
        Me.RadioFolder.Size = New System.Drawing.Size(58, 16)
        Me.RadioFolder.TabIndex = 26
        Me.RadioFolder.Text = "文件夹"
        Me.RadioFolder.UseVisualStyleBackColor = True
        '
        'LabelCheckInfo
        '
        Me.LabelCheckInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelCheckInfo.BackColor = System.Drawing.Color.Transparent
        Me.LabelCheckInfo.Location = New System.Drawing.Point(415, 270)
        Me.LabelCheckInfo.Name = "LabelCheckInfo"
        Me.LabelCheckInfo.Size = New System.Drawing.Size(259, 22)
        Me.LabelCheckInfo.TabIndex = 27
        Me.LabelCheckInfo.Text = "已选择：0/0"
        Me.LabelCheckInfo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TimerShowCheckInf
        '
        Me.TimerShowCheckInf.Enabled = True
        Me.TimerShowCheckInf.Interval = 1200
        '
        'ButtonSaveChange
        '
        Me.ButtonSaveChange.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.ButtonSaveChange.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButtonSaveChange.Location = New System.Drawing.Point(473, 454)
        Me.ButtonSaveChange.Name = "ButtonSaveChange"
        Me.ButtonSaveChange.Size = New System.Drawing.Size(94, 28)
        Me.ButtonSaveChange.TabIndex = 28
        Me.ButtonSaveChange.Text = "保存修改"
        Me.ButtonSaveChange.UseVisualStyleBackColor = False
        '
        'ButtonExit
        '
        Me.ButtonExit.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.ButtonExit.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButtonExit.Location = New System.Drawing.Point(601, 454)
        Me.ButtonExit.Name = "ButtonExit"
        Me.ButtonExit.Size = New System.Drawing.Size(75, 28)
        Me.ButtonExit.TabIndex = 29
        Me.ButtonExit.Text = "退出"
        Me.ButtonExit.UseVisualStyleBackColor = False
        '
        'BackFolder
        '
        Me.BackFolder.WorkerReportsProgress = True
        Me.BackFolder.WorkerSupportsCancellation = True
        '
        'BackFile
        '
        Me.BackFile.WorkerReportsProgress = True
        Me.BackFile.WorkerSupportsCancellation = True
        '
        'ButtonRefresh
        '
        Me.ButtonRefresh.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.ButtonRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ButtonRefresh.Location = New System.Drawing.Point(219, 53)
        Me.ButtonRefresh.Name = "ButtonRefresh"
        Me.ButtonRefresh.Size = New System.Drawing.Size(17, 21)
        Me.ButtonRefresh.TabIndex = 30
        Me.ButtonRefresh.Text = "R"
        Me.ButtonRefresh.UseVisualStyleBackColor = False
        '
        'LinkAbout
        '
        Me.LinkAbout.AutoSize = True
        Me.LinkAbout.Location = New System.Drawing.Point(25, 462)
        Me.LinkAbout.Name = "LinkAbout"
        Me.LinkAbout.Size = New System.Drawing.Size(59, 12)
        Me.LinkAbout.TabIndex = 31
        Me.LinkAbout.TabStop = True
        Me.LinkAbout.Text = "LinkAbout"
        '
        'MenuFilesC
        '
        Me.MenuFilesC.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.剪切TToolStripMenuItem, Me.复制CToolStripMenuItem, Me.删除DToolStripMenuItem})
        Me.MenuFilesC.Name = "MenuFilesC"
        Me.MenuFilesC.Size = New System.Drawing.Size(118, 70)
        '
        '剪切TToolStripMenuItem
        '
        Me.剪切TToolStripMenuItem.Name = "剪切TToolStripMenuItem"
        Me.剪切TToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.剪切TToolStripMenuItem.Text = "剪切(&T)"
        '
        '复制CToolStripMenuItem
        '
        Me.复制CToolStripMenuItem.Name = "复制CToolStripMenuItem"
        Me.复制CToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.复制CToolStripMenuItem.Text = "复制(&C)"
        '
        '删除DToolStripMenuItem
        '
        Me.删除DToolStripMenuItem.Name = "删除DToolStripMenuItem"
        Me.删除DToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.删除DToolStripMenuItem.Text = "删除(&D)"
        '
        'Watcher
        '
        Me.Watcher.EnableRaisingEvents = True
        Me.Watcher.SynchronizingObject = Me
        '
        'MenuFilesN
        '
        Me.MenuFilesN.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.粘贴PToolStripMenuItem})
        Me.MenuFilesN.Name = "MenuFilesN"
        Me.MenuFilesN.Size = New System.Drawing.Size(116, 26)
        '
        '粘贴PToolStripMenuItem
        '
        Me.粘贴PToolStripMenuItem.Name = "粘贴PToolStripMenuItem"
        Me.粘贴PToolStripMenuItem.Size = New System.Drawing.Size(115, 22)
        Me.粘贴PToolStripMenuItem.Text = "粘贴(&P)"
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(699, 492)
        Me.Controls.Add(Me.LinkAbout)
        Me.Controls.Add(Me.ButtonRefresh)
        Me.Controls.Add(Me.ButtonExit)
        Me.Controls.Add(Me.ButtonSaveChange)
        Me.Controls.Add(Me.LabelCheckInfo)
        Me.Controls.Add(Me.RadioFolder)
        Me.Controls.Add(Me.RadioFile)
        Me.Controls.Add(Me.TextPath)
        Me.Controls.Add(Me.PictureWait)
        Me.Controls.Add(Me.TabFunction)
        Me.Controls.Add(Me.LinkInverse)
        Me.Controls.Add(Me.LinkAll)
        Me.Controls.Add(Me.Check)
        Me.Controls.Add(Me.ListFiles)
        Me.Controls.Add(Me.ListFolder)
        Me.Controls.Add(Me.LabelPath)
        Me.Controls.Add(Me.LabelDrive)
        Me.Controls.Add(Me.ComboDrive)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FormMain"
        Me.Text = "双龙文件批量处理系统"
        Me.TabFunction.ResumeLayout(False)
        Me.TabCommon.ResumeLayout(False)
        Me.TabCommon.PerformLayout()
        Me.TabReplace.ResumeLayout(False)
        Me.TabReplace.PerformLayout()
        Me.TabUsalExtract.ResumeLayout(False)
        Me.TabUsalExtract.PerformLayout()
        Me.TabClassify.ResumeLayout(False)
        Me.TabClassify.PerformLayout()
        Me.TabContent.ResumeLayout(False)
        Me.TabContent.PerformLayout()
        CType(Me.PictureWait, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuFilesC.ResumeLayout(False)
        CType(Me.Watcher, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuFilesN.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
