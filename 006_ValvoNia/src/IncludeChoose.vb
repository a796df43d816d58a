''' <summary>
''' Dialog for the 含有 choose functions. Each line of ComboListChoose is one keyword group and
''' each combo one check: typed text (Index -1) or a kind from ChooseStr. OK hands back a
''' List(Of ChooseData()) in MemoryObj, one array per group, as Choose.MatchAnd and
''' MatchConnect read it.
''' </summary>
Public Class IncludeChoose
    Dim GetInf As Boolean = False
    '控件信息获取标记：恢复数据或范围窗体打开期间不再响应选择变化
    Dim IsGettingInformation As Boolean = False
    ''' <summary>
    ''' Position = ChooseData.Index: 中文, 字母, 数字, then the ranges set in ScopeLetter and
    ''' ScopeNum.
    ''' </summary>
    Private ReadOnly ChooseStr() As String = {"中文", "字母", "数字", "字符范围", "数值范围"}

    Private Sub IncludeChoose_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ComboListChoose.Lines.IntervalValue = 5
        IsGettingInformation = True
        If PluginShared.MemoryObj Is Nothing Then
            AddGroup().AddCombo(-1)
        Else
            For Each Group As PluginShared.ChooseData() In CType(PluginShared.MemoryObj, List(Of PluginShared.ChooseData()))
                Dim Line As ControlLibrary.ComboLine = AddGroup()
                For Each d As PluginShared.ChooseData In Group
                    Dim Combo As ComboBox = Line.AddCombo(d.Index)
                    Select Case d.Index
                        Case -1
                            Combo.Text = CType(d.Data, String)
                        Case 3, 4
                            ' Data is the ChooseData that ScopeLetter/ScopeNum left in the Tag.
                            Combo.Tag = d.Data
                            Combo.Items(d.Index) = RangeText(d.Index, d.Data.Data)
                    End Select
                Next
            Next
        End If
        IsGettingInformation = False
    End Sub

    ''' <summary>
    ''' Adds a group line whose combos offer the kinds and refuse the characters a file name
    ''' cannot hold.
    ''' </summary>
    Private Function AddGroup() As ControlLibrary.ComboLine
        Dim Line As ControlLibrary.ComboLine = Me.ComboListChoose.Lines.Add
        Line.SplitLength = 5
        Line.DefaultComboItems.AddRange(ChooseStr)
        Line.DefaultForbiddenString = PluginShared.GetForbiddenString()
        Line.DefaultToolTipText = "输入文字或选择类型；右击可添加或删除项"
        Return Line
    End Function

    ''' <summary>The item text ScopeLetter and ScopeNum write for a range.</summary>
    Private Function RangeText(ByVal Index As Integer, ByVal Range As Object) As String
        If Index = 3 Then Return "字母（" & Range(0) & "到" & Range(1) & "）"
        Return "数字（" & Range(0).ToString & "到" & Range(1).ToString & "）"
    End Function

    Private Sub ComboListChoose_Combo_IndexChanged(ByRef sender As ControlLibrary.ComboList.ComboPos, ByVal e As System.EventArgs) Handles ComboListChoose.Combo_IndexChanged
        If IsGettingInformation Then Exit Sub
        Dim Combo As ComboBox = sender.Lin.Combos(sender.Ind)
        IsGettingInformation = True
        Select Case Combo.SelectedIndex
            Case 3 '字符范围
                Dim FormLetter As New ScopeLetter(Combo)
                FormLetter.ShowDialog(Me)
            Case 4 '数值范围
                Dim FormNum As New ScopeNum(Combo)
                FormNum.ShowDialog(Me)
        End Select
        IsGettingInformation = False
    End Sub

    Private Sub ComboListChoose_Combo_Removing(ByRef sender As ControlLibrary.ComboList.ComboPos, ByRef Cancel As Boolean) Handles ComboListChoose.Combo_Removing
        ' A group without checks would match every name, so each line keeps one combo.
        If sender.Lin.ComboCount = 1 Then Cancel = True
    End Sub

    Private Sub ButtonAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAdd.Click
        AddGroup().AddCombo(-1)
    End Sub

    Private Sub ButtonRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRemove.Click
        ' The last group goes; one group always stays.
        If Me.ComboListChoose.Lines.Count > 1 Then Me.ComboListChoose.Lines.Remove(Me.ComboListChoose.Lines.Count - 1)
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Dim ReturnData As New List(Of PluginShared.ChooseData())
        For L As Integer = 0 To Me.ComboListChoose.Lines.Count - 1
            Dim Line As ControlLibrary.ComboLine = Me.ComboListChoose.Lines(L)
            Dim Group(Line.ComboCount - 1) As PluginShared.ChooseData
            For I As Integer = 0 To Line.ComboCount - 1
                Dim Combo As ComboBox = Line.Combos(I)
                Group(I).Index = Combo.SelectedIndex
                Select Case Combo.SelectedIndex
                    Case -1 '文本
                        If Combo.Text = "" Then
                            MsgBox("关键字不能为空！")
                            Exit Sub
                        End If
                        Group(I).Data = Combo.Text
                    Case 3, 4 '范围
                        Group(I).Data = Combo.Tag
                End Select
            Next
            ReturnData.Add(Group)
        Next
        PluginShared.MemoryObj = ReturnData
        Me.GetInf = True
        Me.Close()
    End Sub

    Private Sub IncludeChoose_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Me.GetInf = False Then PluginShared.MemoryObj = "exit"
    End Sub
End Class
