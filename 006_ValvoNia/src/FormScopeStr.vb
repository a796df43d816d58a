' Lets the user pick a start and an end position for a string range, each chosen from seven combo
' modes: a number, nothing further, a FormMath result, a character from the text box, or a
' character plus a FormMath result. Data moves in and out through the shared MemoryObj. On load, a
' two-element ChooseData array found there restores the controls. OK writes the same layout back,
' and closing without OK writes "exit". Math modes pass the earlier value to FormMath through
' MemoryObj and keep its reply in the combo's Tag, where OK reads it. IsGettingInformation stops
' the combo handlers while the form sets selections itself.
Imports ValvoNia.PluginShared
Public Class FormScopeStr
    '控件信息获取标记
    Dim IsGettingInformation As Boolean = False
    '获得信息标记
    Dim GetInf As Boolean = False

    ''' <summary>
    ''' The defaults are set before the flag is raised, so both handlers run once for them without
    ''' opening FormMath. The flag then stays up through the restore, so restoring a math mode keeps
    ''' the saved result instead of reopening FormMath.
    ''' </summary>
    Private Sub FormScopeStr_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ComboFrom.SelectedIndex = 0
        ComboTo.SelectedIndex = 1
        IsGettingInformation = True
        If MemoryObj Is Nothing Then

        Else
            ' Element 0 is the start and element 1 the end. Each Index is the combo mode, and Data
            ' depends on it: a number for 0, nothing for 1, the FormMath result for 2, a nested
            ' ChooseData (list index, plus typed text when that index is -1) for 3 and 5, and an
            ' Object array {that nested ChooseData, FormMath result} for 4 and 6.
            Dim tempData() As ChooseData = CType(MemoryObj, ChooseData())
            ComboFrom.SelectedIndex = tempData(0).Index
            Select Case tempData(0).Index
                Case 0  '自定义
                    ' The start is read back through a string parse while the end uses CDec; both
                    ' must fit the NumericUpDown range or setting Value throws.
                    UpDownFrom.Value = Decimal.Parse(CStr(tempData(0).Data))
                Case 2  '字符末端（运算）  字符末端,第一个字符位置,最后一个字符位置同样处理
                    ' Keeping the saved result in Tag lets OK return it unchanged without showing
                    ' FormMath again.
                    ComboFrom.Tag = New ChooseData With {.Index = ComboFrom.SelectedIndex, .Data = tempData(0).Data}
                Case 3, 5   '第一个字符位置 ,最后一个字符位置
                    TextFrom.SelectedIndex = tempData(0).Data.Index
                    Select Case TextFrom.SelectedIndex
                        ' An index of -1 means the character was typed rather than picked from the
                        ' list, so only then is the stored text put back.
                        Case -1
                            TextFrom.Text = CStr(tempData(0).Data.Data)
                    End Select
                Case 4, 6  '第一个字符位置（运算）,最后一个字符位置（运算）
                    TextFrom.SelectedIndex = tempData(0).Data(0).Index
                    Select Case TextFrom.SelectedIndex
                        Case -1
                            TextFrom.Text = CStr(tempData(0).Data(0).Data)
                    End Select
                    ComboFrom.Tag = New ChooseData With {.Index = ComboFrom.SelectedIndex, .Data = tempData(0).Data(1)}   '运算对象
            End Select

            ComboTo.SelectedIndex = tempData(1).Index
            Select Case tempData(1).Index
                Case 0  '自定义
                    UpDownTo.Value = CDec(tempData(1).Data)
                Case 2  '字符末端（运算）  字符末端,第一个字符位置,最后一个字符位置同样处理
                    ComboTo.Tag = New ChooseData With {.Index = ComboTo.SelectedIndex, .Data = tempData(1).Data}
                Case 3, 5   '第一个字符位置 ,最后一个字符位置
                    TextTo.SelectedIndex = tempData(1).Data.Index
                    Select Case TextTo.SelectedIndex
                        Case -1
                            TextTo.Text = CStr(tempData(1).Data.Data)
                    End Select
                Case 4, 6  '第一个字符位置（运算）,最后一个字符位置（运算）
                    TextTo.SelectedIndex = tempData(1).Data(0).Index
                    Select Case TextTo.SelectedIndex
                        Case -1
                            TextTo.Text = CStr(tempData(1).Data(0).Data)
                    End Select
                    ComboTo.Tag = New ChooseData With {.Index = ComboTo.SelectedIndex, .Data = tempData(1).Data(1)}   '运算对象
            End Select
            ' The handlers were suppressed during the restore, so visibility and enabled state are
            ' applied here in one pass.
            MainControler()
        End If
        IsGettingInformation = False
    End Sub

    ''' <summary>
    ''' Modes 3 to 6 on either side need a character, so an empty text box stops OK before any
    ''' result is built or the form closes.
    ''' </summary>
    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Select Case ComboFrom.SelectedIndex
            Case 3, 4, 5, 6  '第一个字符位置,第一个字符位置（运算）,最后一个字符位置,最后一个字符位置（运算）
                If TextFrom.Text = "" Then
                    MsgBox("字符不能为空！")
                    Exit Sub
                End If
        End Select
        Select Case ComboTo.SelectedIndex
            Case 3, 4, 5, 6  '第一个字符位置,第一个字符位置（运算）,最后一个字符位置,最后一个字符位置（运算）
                If TextTo.Text = "" Then
                    MsgBox("字符不能为空！")
                    Exit Sub
                End If
        End Select
        Dim ReturnData(1) As ChooseData
        ReturnData(0).Index = ComboFrom.SelectedIndex
        Select Case ComboFrom.SelectedIndex
            Case 0  '自定义
                ' The start is returned as the Decimal value of the up-down, while the end below
                ' is returned as an Integer.
                ReturnData(0).Data = UpDownFrom.Value   '获得选定值
            Case 1  '字符末端
                '不用设置
            Case 2  '字符末端（运算）
                ' The Tag was filled by the combo handler or by the restore; it holds the index as
                ' well, but only its Data is returned.
                ReturnData(0).Data = ComboFrom.Tag.Data
            Case 3, 5    '第一个字符位置 ,最后一个字符位置
                Dim tempData As New ChooseData
                tempData.Index = TextFrom.SelectedIndex
                Select Case tempData.Index
                    Case -1
                        tempData.Data = TextFrom.Text
                End Select
                ReturnData(0).Data = tempData
            Case 4, 6    '第一个字符位置（运算）,最后一个字符位置（运算）
                Dim tempData As New ChooseData
                tempData.Index = TextFrom.SelectedIndex
                Select Case tempData.Index
                    Case -1
                        tempData.Data = TextFrom.Text
                End Select
                ' The array order must match what the load code reads: element 0 is the character
                ' choice and element 1 is the FormMath result.
                ReturnData(0).Data = New Object() {tempData, ComboFrom.Tag.Data}
        End Select

        ReturnData(1).Index = ComboTo.SelectedIndex
        Select Case ComboTo.SelectedIndex
            Case 0  '自定义
                ReturnData(1).Data = Integer.Parse(CStr(UpDownTo.Value))   '获得选定值
            Case 1  '字符末端
                '不用设置
            Case 2  '字符末端（运算）
                ReturnData(1).Data = ComboTo.Tag.Data
            Case 3, 5    '第一个字符位置 ,最后一个字符位置
                Dim tempData As New ChooseData
                tempData.Index = TextTo.SelectedIndex
                Select Case tempData.Index
                    Case -1
                        tempData.Data = TextTo.Text
                End Select
                ReturnData(1).Data = tempData
            Case 4, 6    '第一个字符位置（运算）,最后一个字符位置（运算）
                Dim tempData As New ChooseData
                tempData.Index = TextTo.SelectedIndex
                Select Case tempData.Index
                    Case -1
                        tempData.Data = TextTo.Text
                End Select
                ReturnData(1).Data = New Object() {tempData, ComboTo.Tag.Data}
        End Select

        ' GetInf is raised before Close so that FormClosing leaves this result in MemoryObj.
        MemoryObj = ReturnData
        GetInf = True
        Me.Close()
    End Sub

    Private Sub FormScopeStr_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Any close other than OK, such as the title-bar button, marks MemoryObj with "exit" for
        ' the caller.
        If GetInf = False Then
            MemoryObj = "exit"
        End If
    End Sub

    ''' <summary>
    ''' The flag guards against re-entry while FormMath is shown. EnableFrom(True) first clears any
    ''' disabled state left by a previous mode.
    ''' </summary>
    Private Sub ComboFrom_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboFrom.SelectedIndexChanged
        If IsGettingInformation = False Then
            IsGettingInformation = True
            EnableFrom(True)
            Select Case ComboFrom.SelectedIndex
                Case 0  '自定义
                    EnableValueFrom(True)
                Case 1  '字符末端
                    EnableFrom(False)   '不用设置
                Case 2  '字符末端（运算）
                    EnableFrom(False)
                    ' MemoryObj carries the earlier value into FormMath, and after the modal
                    ' dialog closes it holds FormMath's reply. That reply is stored with the mode
                    ' index, so any value loaded from MemoryObj is gone by now.
                    MemoryObj = GetPreviousParameter(ComboFrom)
                    Dim FormMath As New FormMath
                    FormMath.ShowDialog(Me)
                    FormMath.Dispose()
                    ComboFrom.Tag = New ChooseData With {.Index = ComboFrom.SelectedIndex, .Data = MemoryObj}
                Case 3, 5  '第一个字符位置 ,最后一个字符位置
                    EnableValueFrom(False)
                Case 4, 6  '第一个字符位置（运算）,最后一个字符位置（运算）
                    EnableValueFrom(False)
                    MemoryObj = GetPreviousParameter(ComboFrom)
                    Dim FormMath As New FormMath
                    FormMath.ShowDialog(Me)
                    FormMath.Dispose()
                    ComboFrom.Tag = New ChooseData With {.Index = ComboFrom.SelectedIndex, .Data = MemoryObj}
            End Select
            IsGettingInformation = False
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the start handler, applied to the end controls and ComboTo.Tag.
    ''' </summary>
    Private Sub ComboTo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboTo.SelectedIndexChanged
        If IsGettingInformation = False Then
            IsGettingInformation = True
            EnableTo(True)
            Select Case ComboTo.SelectedIndex
                Case 0  '自定义
                    EnableValueTo(True)
                Case 1  '字符末端
                    EnableTo(False)   '不用设置
                Case 2  '字符末端（运算）
                    EnableTo(False)
                    MemoryObj = GetPreviousParameter(ComboTo)
                    Dim FormMath As New FormMath
                    FormMath.ShowDialog(Me)
                    FormMath.Dispose()
                    ComboTo.Tag = New ChooseData With {.Index = ComboTo.SelectedIndex, .Data = MemoryObj}
                Case 3, 5  '第一个字符位置 ,最后一个字符位置
                    EnableValueTo(False)
                Case 4, 6  '第一个字符位置（运算）,最后一个字符位置（运算）
                    EnableValueTo(False)
                    MemoryObj = GetPreviousParameter(ComboTo)
                    Dim FormMath As New FormMath
                    FormMath.ShowDialog(Me)
                    FormMath.Dispose()
                    ComboTo.Tag = New ChooseData With {.Index = ComboTo.SelectedIndex, .Data = MemoryObj}
            End Select
            IsGettingInformation = False
        End If
    End Sub

    ''' <summary>
    ''' The end's numeric lower bound follows the start, so a numeric end cannot be smaller than the
    ''' start. For example, moving the start to 10 while the end shows 4 raises the end to 10.
    ''' </summary>
    Private Sub UpDownFrom_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UpDownFrom.ValueChanged
        UpDownTo.Minimum = UpDownFrom.Value
    End Sub

    ''' <summary>
    ''' Applies the same enable and visibility rules as the two combo handlers, but never opens
    ''' FormMath. This makes it suitable after restoring saved data.
    ''' </summary>
    Private Sub MainControler()
        EnableFrom(True)
        EnableTo(True)
        Select Case ComboFrom.SelectedIndex
            Case 0  '自定义
                EnableValueFrom(True)
            Case 1  '字符末端
                EnableFrom(False)   '不用设置
            Case 2  '字符末端（运算）
                EnableFrom(False)
            Case 3, 5  '第一个字符位置 ,最后一个字符位置
                EnableValueFrom(False)
            Case 4, 6  '第一个字符位置（运算）,最后一个字符位置（运算）
                EnableValueFrom(False)
        End Select
        Select Case ComboTo.SelectedIndex
            Case 0  '自定义
                EnableValueTo(True)
            Case 1  '字符末端
                EnableTo(False)   '不用设置
            Case 2  '字符末端（运算）
                EnableTo(False)
            Case 3, 5  '第一个字符位置 ,最后一个字符位置
                EnableValueTo(False)
            Case 4, 6  '第一个字符位置（运算）,最后一个字符位置（运算）
                EnableValueTo(False)
        End Select
    End Sub
    ''' <summary>
    ''' Shows the up-down for numeric mode and the character box otherwise. Modes 1 and 2 leave
    ''' visibility as it was and only disable both controls.
    ''' </summary>
    Private Sub EnableValueFrom(ByVal Enable As Boolean)
        UpDownFrom.Visible = Enable
        TextFrom.Visible = Not Enable
    End Sub
    Private Sub EnableValueTo(ByVal Enable As Boolean)
        UpDownTo.Visible = Enable
        TextTo.Visible = Not Enable
    End Sub

    ''' <summary>
    ''' Only enables or disables the controls; which one is visible is set by EnableValueFrom.
    ''' </summary>
    Private Sub EnableFrom(ByVal Enable As Boolean)
        UpDownFrom.Enabled = Enable
        TextFrom.Enabled = Enable
    End Sub
    Private Sub EnableTo(ByVal Enable As Boolean)
        UpDownTo.Enabled = Enable
        TextTo.Enabled = Enable
    End Sub

End Class
