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

    'Window Designer 所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Window Designer 所必需的
    '可以使用 Window Designer 修改它。  
    '不要使用源代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabCode = New System.Windows.Forms.TabPage
        Me.TextCode = New System.Windows.Forms.TextBox
        Me.TabInstruction = New System.Windows.Forms.TabPage
        Me.GroupGenerate = New System.Windows.Forms.GroupBox
        Me.TextDllName = New System.Windows.Forms.TextBox
        Me.LabelDllName = New System.Windows.Forms.Label
        Me.ListReference = New System.Windows.Forms.ListBox
        Me.LinkReferenceRemove = New System.Windows.Forms.LinkLabel
        Me.LinkReferenceAdd = New System.Windows.Forms.LinkLabel
        Me.TextReference = New System.Windows.Forms.TextBox
        Me.LabelReference = New System.Windows.Forms.Label
        Me.NumericF4 = New System.Windows.Forms.NumericUpDown
        Me.NumericF3 = New System.Windows.Forms.NumericUpDown
        Me.NumericF2 = New System.Windows.Forms.NumericUpDown
        Me.NumericF1 = New System.Windows.Forms.NumericUpDown
        Me.LabelFileVersion = New System.Windows.Forms.Label
        Me.NumericP4 = New System.Windows.Forms.NumericUpDown
        Me.NumericP3 = New System.Windows.Forms.NumericUpDown
        Me.NumericP2 = New System.Windows.Forms.NumericUpDown
        Me.NumericP1 = New System.Windows.Forms.NumericUpDown
        Me.LabelProductVersion = New System.Windows.Forms.Label
        Me.TextCopyright = New System.Windows.Forms.TextBox
        Me.LabelCopyright = New System.Windows.Forms.Label
        Me.TextBrand = New System.Windows.Forms.TextBox
        Me.LabelBrand = New System.Windows.Forms.Label
        Me.TextProduct = New System.Windows.Forms.TextBox
        Me.LabelProduct = New System.Windows.Forms.Label
        Me.TextCompany = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextDescription = New System.Windows.Forms.TextBox
        Me.LabelDescription = New System.Windows.Forms.Label
        Me.TextTitle = New System.Windows.Forms.TextBox
        Me.LabelTitle = New System.Windows.Forms.Label
        Me.ComboGenerateLanguage = New System.Windows.Forms.ComboBox
        Me.LabelGenerateLanguage = New System.Windows.Forms.Label
        Me.GroupCode = New System.Windows.Forms.GroupBox
        Me.LinkCodeSave = New System.Windows.Forms.LinkLabel
        Me.LinkCodeViewS = New System.Windows.Forms.LinkLabel
        Me.TextCodeSave = New System.Windows.Forms.TextBox
        Me.LabelCodeSave = New System.Windows.Forms.Label
        Me.LinkCodeView = New System.Windows.Forms.LinkLabel
        Me.LinkCodePath = New System.Windows.Forms.LinkLabel
        Me.LabelCodePath = New System.Windows.Forms.Label
        Me.ComboCodePath = New System.Windows.Forms.ComboBox
        Me.ButtonGenerate = New System.Windows.Forms.Button
        Me.ButtonExit = New System.Windows.Forms.Button
        Me.OpenCodePath = New System.Windows.Forms.OpenFileDialog
        Me.SaveCodePath = New System.Windows.Forms.SaveFileDialog
        Me.TabControl1.SuspendLayout()
        Me.TabCode.SuspendLayout()
        Me.TabInstruction.SuspendLayout()
        Me.GroupGenerate.SuspendLayout()
        CType(Me.NumericF4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericF3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericF2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericF1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericP4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericP3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericP2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericP1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupCode.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabCode)
        Me.TabControl1.Controls.Add(Me.TabInstruction)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(704, 586)
        Me.TabControl1.TabIndex = 0
        '
        'TabCode
        '
        Me.TabCode.Controls.Add(Me.TextCode)
        Me.TabCode.Location = New System.Drawing.Point(4, 22)
        Me.TabCode.Name = "TabCode"
        Me.TabCode.Padding = New System.Windows.Forms.Padding(3)
        Me.TabCode.Size = New System.Drawing.Size(696, 560)
        Me.TabCode.TabIndex = 0
        Me.TabCode.Text = "代码"
        Me.TabCode.UseVisualStyleBackColor = True
        '
        'TextCode
        '
        Me.TextCode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextCode.HideSelection = False
        Me.TextCode.Location = New System.Drawing.Point(3, 3)
        Me.TextCode.Multiline = True
        Me.TextCode.Name = "TextCode"
        Me.TextCode.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextCode.Size = New System.Drawing.Size(690, 554)
        Me.TextCode.TabIndex = 0
        Me.TextCode.WordWrap = False
        '
        'TabInstruction
        '
        Me.TabInstruction.Controls.Add(Me.GroupGenerate)
        Me.TabInstruction.Controls.Add(Me.GroupCode)
        Me.TabInstruction.Location = New System.Drawing.Point(4, 22)
        Me.TabInstruction.Name = "TabInstruction"
        Me.TabInstruction.Padding = New System.Windows.Forms.Padding(3)
        Me.TabInstruction.Size = New System.Drawing.Size(696, 560)
        Me.TabInstruction.TabIndex = 1
        Me.TabInstruction.Text = "编译选项"
        Me.TabInstruction.UseVisualStyleBackColor = True
        '
        'GroupGenerate
        '
        Me.GroupGenerate.Controls.Add(Me.TextDllName)
        Me.GroupGenerate.Controls.Add(Me.LabelDllName)
        Me.GroupGenerate.Controls.Add(Me.ListReference)
        Me.GroupGenerate.Controls.Add(Me.LinkReferenceRemove)
        Me.GroupGenerate.Controls.Add(Me.LinkReferenceAdd)
        Me.GroupGenerate.Controls.Add(Me.TextReference)
        Me.GroupGenerate.Controls.Add(Me.LabelReference)
        Me.GroupGenerate.Controls.Add(Me.NumericF4)
        Me.GroupGenerate.Controls.Add(Me.NumericF3)
        Me.GroupGenerate.Controls.Add(Me.NumericF2)
        Me.GroupGenerate.Controls.Add(Me.NumericF1)
        Me.GroupGenerate.Controls.Add(Me.LabelFileVersion)
        Me.GroupGenerate.Controls.Add(Me.NumericP4)
        Me.GroupGenerate.Controls.Add(Me.NumericP3)
        Me.GroupGenerate.Controls.Add(Me.NumericP2)
        Me.GroupGenerate.Controls.Add(Me.NumericP1)
        Me.GroupGenerate.Controls.Add(Me.LabelProductVersion)
        Me.GroupGenerate.Controls.Add(Me.TextCopyright)
        Me.GroupGenerate.Controls.Add(Me.LabelCopyright)
        Me.GroupGenerate.Controls.Add(Me.TextBrand)
        Me.GroupGenerate.Controls.Add(Me.LabelBrand)
        Me.GroupGenerate.Controls.Add(Me.TextProduct)
        Me.GroupGenerate.Controls.Add(Me.LabelProduct)
        Me.GroupGenerate.Controls.Add(Me.TextCompany)
        Me.GroupGenerate.Controls.Add(Me.Label2)
        Me.GroupGenerate.Controls.Add(Me.TextDescription)
        Me.GroupGenerate.Controls.Add(Me.LabelDescription)
        Me.GroupGenerate.Controls.Add(Me.TextTitle)
        Me.GroupGenerate.Controls.Add(Me.LabelTitle)
        Me.GroupGenerate.Controls.Add(Me.ComboGenerateLanguage)
        Me.GroupGenerate.Controls.Add(Me.LabelGenerateLanguage)
        Me.GroupGenerate.Location = New System.Drawing.Point(9, 160)
        Me.GroupGenerate.Name = "GroupGenerate"
        Me.GroupGenerate.Size = New System.Drawing.Size(675, 384)
        Me.GroupGenerate.TabIndex = 1
        Me.GroupGenerate.TabStop = False
        Me.GroupGenerate.Text = "编译选项"
        '
        'TextDllName
        '
        Me.TextDllName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextDllName.Location = New System.Drawing.Point(379, 344)
        Me.TextDllName.Name = "TextDllName"
        Me.TextDllName.Size = New System.Drawing.Size(282, 21)
        Me.TextDllName.TabIndex = 30
        Me.TextDllName.Text = "MyFunction"
        '
        'LabelDllName
        '
        Me.LabelDllName.AutoSize = True
        Me.LabelDllName.Location = New System.Drawing.Point(289, 350)
        Me.LabelDllName.Name = "LabelDllName"
        Me.LabelDllName.Size = New System.Drawing.Size(83, 12)
        Me.LabelDllName.TabIndex = 29
        Me.LabelDllName.Text = "生成Dll名称："
        '
        'ListReference
        '
        Me.ListReference.FormattingEnabled = True
        Me.ListReference.ItemHeight = 12
        Me.ListReference.Items.AddRange(New Object() {"System.dll", "System.Data.dll", "System.Drawing.dll", "System.Xml.dll", "SLBasicFunction.dll"})
        Me.ListReference.Location = New System.Drawing.Point(291, 70)
        Me.ListReference.Name = "ListReference"
        Me.ListReference.Size = New System.Drawing.Size(371, 268)
        Me.ListReference.TabIndex = 28
        '
        'LinkReferenceRemove
        '
        Me.LinkReferenceRemove.AutoSize = True
        Me.LinkReferenceRemove.Location = New System.Drawing.Point(634, 33)
        Me.LinkReferenceRemove.Name = "LinkReferenceRemove"
        Me.LinkReferenceRemove.Size = New System.Drawing.Size(29, 12)
        Me.LinkReferenceRemove.TabIndex = 27
        Me.LinkReferenceRemove.TabStop = True
        Me.LinkReferenceRemove.Text = "删除"
        '
        'LinkReferenceAdd
        '
        Me.LinkReferenceAdd.AutoSize = True
        Me.LinkReferenceAdd.Location = New System.Drawing.Point(604, 33)
        Me.LinkReferenceAdd.Name = "LinkReferenceAdd"
        Me.LinkReferenceAdd.Size = New System.Drawing.Size(29, 12)
        Me.LinkReferenceAdd.TabIndex = 26
        Me.LinkReferenceAdd.TabStop = True
        Me.LinkReferenceAdd.Text = "添加"
        '
        'TextReference
        '
        Me.TextReference.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextReference.Location = New System.Drawing.Point(336, 28)
        Me.TextReference.Name = "TextReference"
        Me.TextReference.Size = New System.Drawing.Size(263, 21)
        Me.TextReference.TabIndex = 25
        '
        'LabelReference
        '
        Me.LabelReference.AutoSize = True
        Me.LabelReference.Location = New System.Drawing.Point(289, 34)
        Me.LabelReference.Name = "LabelReference"
        Me.LabelReference.Size = New System.Drawing.Size(41, 12)
        Me.LabelReference.TabIndex = 24
        Me.LabelReference.Text = "引用："
        '
        'NumericF4
        '
        Me.NumericF4.Location = New System.Drawing.Point(213, 341)
        Me.NumericF4.Maximum = New Decimal(New Integer() {65534, 0, 0, 0})
        Me.NumericF4.Name = "NumericF4"
        Me.NumericF4.Size = New System.Drawing.Size(39, 21)
        Me.NumericF4.TabIndex = 23
        '
        'NumericF3
        '
        Me.NumericF3.Location = New System.Drawing.Point(170, 341)
        Me.NumericF3.Maximum = New Decimal(New Integer() {65534, 0, 0, 0})
        Me.NumericF3.Name = "NumericF3"
        Me.NumericF3.Size = New System.Drawing.Size(39, 21)
        Me.NumericF3.TabIndex = 22
        '
        'NumericF2
        '
        Me.NumericF2.Location = New System.Drawing.Point(129, 341)
        Me.NumericF2.Maximum = New Decimal(New Integer() {65534, 0, 0, 0})
        Me.NumericF2.Name = "NumericF2"
        Me.NumericF2.Size = New System.Drawing.Size(39, 21)
        Me.NumericF2.TabIndex = 21
        '
        'NumericF1
        '
        Me.NumericF1.Location = New System.Drawing.Point(87, 341)
        Me.NumericF1.Maximum = New Decimal(New Integer() {65534, 0, 0, 0})
        Me.NumericF1.Name = "NumericF1"
        Me.NumericF1.Size = New System.Drawing.Size(39, 21)
        Me.NumericF1.TabIndex = 20
        Me.NumericF1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'LabelFileVersion
        '
        Me.LabelFileVersion.AutoSize = True
        Me.LabelFileVersion.Location = New System.Drawing.Point(16, 345)
        Me.LabelFileVersion.Name = "LabelFileVersion"
        Me.LabelFileVersion.Size = New System.Drawing.Size(65, 12)
        Me.LabelFileVersion.TabIndex = 19
        Me.LabelFileVersion.Text = "文件版本："
        '
        'NumericP4
        '
        Me.NumericP4.Location = New System.Drawing.Point(213, 303)
        Me.NumericP4.Maximum = New Decimal(New Integer() {65534, 0, 0, 0})
        Me.NumericP4.Name = "NumericP4"
        Me.NumericP4.Size = New System.Drawing.Size(39, 21)
        Me.NumericP4.TabIndex = 18
        '
        'NumericP3
        '
        Me.NumericP3.Location = New System.Drawing.Point(170, 303)
        Me.NumericP3.Maximum = New Decimal(New Integer() {65534, 0, 0, 0})
        Me.NumericP3.Name = "NumericP3"
        Me.NumericP3.Size = New System.Drawing.Size(39, 21)
        Me.NumericP3.TabIndex = 17
        '
        'NumericP2
        '
        Me.NumericP2.Location = New System.Drawing.Point(129, 303)
        Me.NumericP2.Maximum = New Decimal(New Integer() {65534, 0, 0, 0})
        Me.NumericP2.Name = "NumericP2"
        Me.NumericP2.Size = New System.Drawing.Size(39, 21)
        Me.NumericP2.TabIndex = 16
        '
        'NumericP1
        '
        Me.NumericP1.Location = New System.Drawing.Point(87, 303)
        Me.NumericP1.Maximum = New Decimal(New Integer() {65534, 0, 0, 0})
        Me.NumericP1.Name = "NumericP1"
        Me.NumericP1.Size = New System.Drawing.Size(39, 21)
        Me.NumericP1.TabIndex = 15
        Me.NumericP1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'LabelProductVersion
        '
        Me.LabelProductVersion.AutoSize = True
        Me.LabelProductVersion.Location = New System.Drawing.Point(16, 307)
        Me.LabelProductVersion.Name = "LabelProductVersion"
        Me.LabelProductVersion.Size = New System.Drawing.Size(77, 12)
        Me.LabelProductVersion.TabIndex = 14
        Me.LabelProductVersion.Text = "程序集版本："
        '
        'TextCopyright
        '
        Me.TextCopyright.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextCopyright.Location = New System.Drawing.Point(87, 224)
        Me.TextCopyright.Name = "TextCopyright"
        Me.TextCopyright.Size = New System.Drawing.Size(165, 21)
        Me.TextCopyright.TabIndex = 13
        Me.TextCopyright.Text = "Copyright ©  2013"
        '
        'LabelCopyright
        '
        Me.LabelCopyright.AutoSize = True
        Me.LabelCopyright.Location = New System.Drawing.Point(16, 230)
        Me.LabelCopyright.Name = "LabelCopyright"
        Me.LabelCopyright.Size = New System.Drawing.Size(41, 12)
        Me.LabelCopyright.TabIndex = 12
        Me.LabelCopyright.Text = "版权："
        '
        'TextBrand
        '
        Me.TextBrand.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBrand.Location = New System.Drawing.Point(87, 261)
        Me.TextBrand.Name = "TextBrand"
        Me.TextBrand.Size = New System.Drawing.Size(165, 21)
        Me.TextBrand.TabIndex = 11
        '
        'LabelBrand
        '
        Me.LabelBrand.AutoSize = True
        Me.LabelBrand.Location = New System.Drawing.Point(16, 265)
        Me.LabelBrand.Name = "LabelBrand"
        Me.LabelBrand.Size = New System.Drawing.Size(41, 12)
        Me.LabelBrand.TabIndex = 10
        Me.LabelBrand.Text = "商标："
        '
        'TextProduct
        '
        Me.TextProduct.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextProduct.Location = New System.Drawing.Point(87, 184)
        Me.TextProduct.Name = "TextProduct"
        Me.TextProduct.Size = New System.Drawing.Size(165, 21)
        Me.TextProduct.TabIndex = 9
        '
        'LabelProduct
        '
        Me.LabelProduct.AutoSize = True
        Me.LabelProduct.Location = New System.Drawing.Point(16, 190)
        Me.LabelProduct.Name = "LabelProduct"
        Me.LabelProduct.Size = New System.Drawing.Size(41, 12)
        Me.LabelProduct.TabIndex = 8
        Me.LabelProduct.Text = "产品："
        '
        'TextCompany
        '
        Me.TextCompany.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextCompany.Location = New System.Drawing.Point(87, 146)
        Me.TextCompany.Name = "TextCompany"
        Me.TextCompany.Size = New System.Drawing.Size(165, 21)
        Me.TextCompany.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 152)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 12)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "公司："
        '
        'TextDescription
        '
        Me.TextDescription.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextDescription.Location = New System.Drawing.Point(87, 107)
        Me.TextDescription.Name = "TextDescription"
        Me.TextDescription.Size = New System.Drawing.Size(165, 21)
        Me.TextDescription.TabIndex = 5
        '
        'LabelDescription
        '
        Me.LabelDescription.AutoSize = True
        Me.LabelDescription.Location = New System.Drawing.Point(16, 113)
        Me.LabelDescription.Name = "LabelDescription"
        Me.LabelDescription.Size = New System.Drawing.Size(41, 12)
        Me.LabelDescription.TabIndex = 4
        Me.LabelDescription.Text = "说明："
        '
        'TextTitle
        '
        Me.TextTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextTitle.Location = New System.Drawing.Point(87, 69)
        Me.TextTitle.Name = "TextTitle"
        Me.TextTitle.Size = New System.Drawing.Size(165, 21)
        Me.TextTitle.TabIndex = 3
        '
        'LabelTitle
        '
        Me.LabelTitle.AutoSize = True
        Me.LabelTitle.Location = New System.Drawing.Point(16, 75)
        Me.LabelTitle.Name = "LabelTitle"
        Me.LabelTitle.Size = New System.Drawing.Size(41, 12)
        Me.LabelTitle.TabIndex = 2
        Me.LabelTitle.Text = "标题："
        '
        'ComboGenerateLanguage
        '
        Me.ComboGenerateLanguage.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.ComboGenerateLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboGenerateLanguage.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ComboGenerateLanguage.FormattingEnabled = True
        Me.ComboGenerateLanguage.Items.AddRange(New Object() {"VB.net"})
        Me.ComboGenerateLanguage.Location = New System.Drawing.Point(87, 29)
        Me.ComboGenerateLanguage.Name = "ComboGenerateLanguage"
        Me.ComboGenerateLanguage.Size = New System.Drawing.Size(126, 20)
        Me.ComboGenerateLanguage.TabIndex = 1
        '
        'LabelGenerateLanguage
        '
        Me.LabelGenerateLanguage.AutoSize = True
        Me.LabelGenerateLanguage.Location = New System.Drawing.Point(16, 35)
        Me.LabelGenerateLanguage.Name = "LabelGenerateLanguage"
        Me.LabelGenerateLanguage.Size = New System.Drawing.Size(65, 12)
        Me.LabelGenerateLanguage.TabIndex = 0
        Me.LabelGenerateLanguage.Text = "编译语言："
        '
        'GroupCode
        '
        Me.GroupCode.Controls.Add(Me.LinkCodeSave)
        Me.GroupCode.Controls.Add(Me.LinkCodeViewS)
        Me.GroupCode.Controls.Add(Me.TextCodeSave)
        Me.GroupCode.Controls.Add(Me.LabelCodeSave)
        Me.GroupCode.Controls.Add(Me.LinkCodeView)
        Me.GroupCode.Controls.Add(Me.LinkCodePath)
        Me.GroupCode.Controls.Add(Me.LabelCodePath)
        Me.GroupCode.Controls.Add(Me.ComboCodePath)
        Me.GroupCode.Location = New System.Drawing.Point(8, 11)
        Me.GroupCode.Name = "GroupCode"
        Me.GroupCode.Size = New System.Drawing.Size(677, 130)
        Me.GroupCode.TabIndex = 0
        Me.GroupCode.TabStop = False
        Me.GroupCode.Text = "代码选项"
        '
        'LinkCodeSave
        '
        Me.LinkCodeSave.AutoSize = True
        Me.LinkCodeSave.Location = New System.Drawing.Point(635, 82)
        Me.LinkCodeSave.Name = "LinkCodeSave"
        Me.LinkCodeSave.Size = New System.Drawing.Size(29, 12)
        Me.LinkCodeSave.TabIndex = 7
        Me.LinkCodeSave.TabStop = True
        Me.LinkCodeSave.Text = "保存"
        '
        'LinkCodeViewS
        '
        Me.LinkCodeViewS.AutoSize = True
        Me.LinkCodeViewS.Location = New System.Drawing.Point(606, 82)
        Me.LinkCodeViewS.Name = "LinkCodeViewS"
        Me.LinkCodeViewS.Size = New System.Drawing.Size(29, 12)
        Me.LinkCodeViewS.TabIndex = 6
        Me.LinkCodeViewS.TabStop = True
        Me.LinkCodeViewS.Text = "浏览"
        '
        'TextCodeSave
        '
        Me.TextCodeSave.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextCodeSave.Location = New System.Drawing.Point(88, 78)
        Me.TextCodeSave.Name = "TextCodeSave"
        Me.TextCodeSave.Size = New System.Drawing.Size(512, 21)
        Me.TextCodeSave.TabIndex = 5
        '
        'LabelCodeSave
        '
        Me.LabelCodeSave.AutoSize = True
        Me.LabelCodeSave.Location = New System.Drawing.Point(17, 85)
        Me.LabelCodeSave.Name = "LabelCodeSave"
        Me.LabelCodeSave.Size = New System.Drawing.Size(65, 12)
        Me.LabelCodeSave.TabIndex = 4
        Me.LabelCodeSave.Text = "保存路径："
        '
        'LinkCodeView
        '
        Me.LinkCodeView.AutoSize = True
        Me.LinkCodeView.Location = New System.Drawing.Point(606, 33)
        Me.LinkCodeView.Name = "LinkCodeView"
        Me.LinkCodeView.Size = New System.Drawing.Size(29, 12)
        Me.LinkCodeView.TabIndex = 3
        Me.LinkCodeView.TabStop = True
        Me.LinkCodeView.Text = "浏览"
        '
        'LinkCodePath
        '
        Me.LinkCodePath.AutoSize = True
        Me.LinkCodePath.Location = New System.Drawing.Point(635, 33)
        Me.LinkCodePath.Name = "LinkCodePath"
        Me.LinkCodePath.Size = New System.Drawing.Size(29, 12)
        Me.LinkCodePath.TabIndex = 2
        Me.LinkCodePath.TabStop = True
        Me.LinkCodePath.Text = "载入"
        '
        'LabelCodePath
        '
        Me.LabelCodePath.AutoSize = True
        Me.LabelCodePath.Location = New System.Drawing.Point(17, 33)
        Me.LabelCodePath.Name = "LabelCodePath"
        Me.LabelCodePath.Size = New System.Drawing.Size(65, 12)
        Me.LabelCodePath.TabIndex = 1
        Me.LabelCodePath.Text = "代码路径："
        '
        'ComboCodePath
        '
        Me.ComboCodePath.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.ComboCodePath.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ComboCodePath.FormattingEnabled = True
        Me.ComboCodePath.Location = New System.Drawing.Point(88, 29)
        Me.ComboCodePath.Name = "ComboCodePath"
        Me.ComboCodePath.Size = New System.Drawing.Size(512, 20)
        Me.ComboCodePath.TabIndex = 0
        '
        'ButtonGenerate
        '
        Me.ButtonGenerate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonGenerate.Location = New System.Drawing.Point(509, 585)
        Me.ButtonGenerate.Name = "ButtonGenerate"
        Me.ButtonGenerate.Size = New System.Drawing.Size(95, 27)
        Me.ButtonGenerate.TabIndex = 1
        Me.ButtonGenerate.Text = "编译"
        Me.ButtonGenerate.UseVisualStyleBackColor = True
        '
        'ButtonExit
        '
        Me.ButtonExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonExit.Location = New System.Drawing.Point(625, 585)
        Me.ButtonExit.Name = "ButtonExit"
        Me.ButtonExit.Size = New System.Drawing.Size(75, 27)
        Me.ButtonExit.TabIndex = 2
        Me.ButtonExit.Text = "退出"
        Me.ButtonExit.UseVisualStyleBackColor = True
        '
        'OpenCodePath
        '
        Me.OpenCodePath.FileName = "OpenFileDialog1"
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(701, 613)
        Me.Controls.Add(Me.ButtonExit)
        Me.Controls.Add(Me.ButtonGenerate)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FormMain"
        Me.Text = "处理方案生成器"
        Me.TabControl1.ResumeLayout(False)
        Me.TabCode.ResumeLayout(False)
        Me.TabCode.PerformLayout()
        Me.TabInstruction.ResumeLayout(False)
        Me.GroupGenerate.ResumeLayout(False)
        Me.GroupGenerate.PerformLayout()
        CType(Me.NumericF4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericF3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericF2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericF1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericP4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericP3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericP2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericP1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupCode.ResumeLayout(False)
        Me.GroupCode.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabCode As System.Windows.Forms.TabPage
    Friend WithEvents TabInstruction As System.Windows.Forms.TabPage
    Friend WithEvents TextCode As System.Windows.Forms.TextBox
    Friend WithEvents ButtonGenerate As System.Windows.Forms.Button
    Friend WithEvents ButtonExit As System.Windows.Forms.Button
    Friend WithEvents GroupCode As System.Windows.Forms.GroupBox
    Friend WithEvents LinkCodePath As System.Windows.Forms.LinkLabel
    Friend WithEvents LabelCodePath As System.Windows.Forms.Label
    Friend WithEvents ComboCodePath As System.Windows.Forms.ComboBox
    Friend WithEvents LinkCodeView As System.Windows.Forms.LinkLabel
    Friend WithEvents OpenCodePath As System.Windows.Forms.OpenFileDialog
    Friend WithEvents LabelCodeSave As System.Windows.Forms.Label
    Friend WithEvents LinkCodeSave As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkCodeViewS As System.Windows.Forms.LinkLabel
    Friend WithEvents TextCodeSave As System.Windows.Forms.TextBox
    Friend WithEvents SaveCodePath As System.Windows.Forms.SaveFileDialog
    Friend WithEvents GroupGenerate As System.Windows.Forms.GroupBox
    Friend WithEvents TextCopyright As System.Windows.Forms.TextBox
    Friend WithEvents LabelCopyright As System.Windows.Forms.Label
    Friend WithEvents TextBrand As System.Windows.Forms.TextBox
    Friend WithEvents LabelBrand As System.Windows.Forms.Label
    Friend WithEvents TextProduct As System.Windows.Forms.TextBox
    Friend WithEvents LabelProduct As System.Windows.Forms.Label
    Friend WithEvents TextCompany As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextDescription As System.Windows.Forms.TextBox
    Friend WithEvents LabelDescription As System.Windows.Forms.Label
    Friend WithEvents TextTitle As System.Windows.Forms.TextBox
    Friend WithEvents LabelTitle As System.Windows.Forms.Label
    Friend WithEvents ComboGenerateLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents LabelGenerateLanguage As System.Windows.Forms.Label
    Friend WithEvents NumericP4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericP3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericP2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericP1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelProductVersion As System.Windows.Forms.Label
    Friend WithEvents NumericF4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericF3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericF2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericF1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelFileVersion As System.Windows.Forms.Label
    Friend WithEvents LinkReferenceRemove As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkReferenceAdd As System.Windows.Forms.LinkLabel
    Friend WithEvents TextReference As System.Windows.Forms.TextBox
    Friend WithEvents LabelReference As System.Windows.Forms.Label
    Friend WithEvents ListReference As System.Windows.Forms.ListBox
    Friend WithEvents TextDllName As System.Windows.Forms.TextBox
    Friend WithEvents LabelDllName As System.Windows.Forms.Label

End Class
