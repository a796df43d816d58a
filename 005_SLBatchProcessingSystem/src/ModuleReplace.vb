Imports SLBasicFunction

Module ModuleReplace

    ''' <summary>
    ''' Signatures used to start the Replace routines with BeginInvoke.
    ''' </summary>
    Private Delegate Sub DoReplaceStr(ByRef Owner As FormMain, ByRef FileNames() As String,
                                      ByVal OldString As String, ByVal NewString() As ModuleInitial.ChooseData,
                                      ByVal CompleteCallBack As ModuleCommon.DoTmpChangeName)
    ''' <summary>
    ''' Replace0 to Replace5 are started with this signature. They take only the output pieces,
    ''' because the routine chosen already fixes which text gets replaced.
    ''' </summary>
    Private Delegate Sub DoReplaceDatas(ByRef Owner As FormMain, ByRef FileNames() As String,
                                        ByVal NewData() As ModuleInitial.ChooseData,
                                        ByVal CompleteCallBack As ModuleCommon.DoTmpChangeName)
    ''' <summary>
    ''' The Object slot carries a FunctionWorker for ReplaceElse, or a ReplaceL3Format array for
    ''' Replace6 and Replace7.
    ''' </summary>
    Private Delegate Sub DoReplaceRangeDatas(ByRef Owner As FormMain, ByRef FileNames() As String,
                                             ByVal SelectRange As Object, ByVal NewData() As ModuleInitial.ChooseData,
                                             ByVal CompleteCallBack As ModuleCommon.DoTmpChangeName)

    ''' <summary>
    ''' StartPos is 1-based, for use with Mid, and Length counts characters.
    ''' </summary>
    Private Structure StrRange
        Dim StartPos As Integer
        Dim Length As Integer
    End Structure
    ''' <summary>
    ''' ComboIndex names the line-1 pattern element whose text feeds the function, or is -1 for
    ''' typed text held in Data, or -2 for a separator. SelectIndex is the position inside that
    ''' element's function table. Data holds the text or a FunctionWorker.
    ''' </summary>
    Friend Structure ReplaceL3Format
        Dim ComboIndex As Integer : Dim SelectIndex As Integer : Dim Data As Object
    End Structure
    ''' <summary>
    ''' The order of these lists is the index scheme used throughout. ReplaceRangeStr entries 0 to 5
    ''' select Replace0 to Replace5, ReplaceFunctions1 to ReplaceFunctions6, and the pattern cases 0
    ''' to 5. ReplaceRandomStr supplies pattern cases 6 and 7.
    ''' </summary>
    Private ReplaceRangeStr() As String = {"汉字", "数字", "字母", "句子", "数", "单词"},
        ReplaceFormatStr() As String = {"格式(包含)", "格式(符合)"},
        ReplaceRandomStr() As String = {"任意字符（位数）", "任意字符"}

    ''' <summary>
    ''' A piece's SelectedIndex is used directly as an index into one of these tables, so each
    ''' table's order must match the list that the SetComboLine1 methods build from it.
    ''' ReplaceFunctions0 serves every input that is not one of the six kinds: the typed-search
    ''' mode, the range-function mode, and typed-text or any-character pattern elements.
    ''' </summary>
    Friend ReplaceFunctions0() As FunctionData, ReplaceFunctions1() As FunctionData, ReplaceFunctions2() As FunctionData,
        ReplaceFunctions3() As FunctionData, ReplaceFunctions4() As FunctionData, ReplaceFunctions5() As FunctionData,
        ReplaceFunctions6() As FunctionData

    ''' <summary>
    ''' Set in GetFileNames and read again in TmpChanging to find the same range in each item.
    ''' </summary>
    Private ReplaceRangeWorker As FunctionWorker

    Friend Sub InitialReplace(ByRef Owner As FormMain)
        Owner.ComboListReplace.Lines.IntervalValue = 13
        Dim Line As ControlLibrary.ComboLine : Dim CB As ControlLibrary.LimitCombo
        Line = Owner.ComboListReplace.Lines.Add : Line.EnableContextMenu = False : Line.DefaultForbiddenString = ForbiddenString
        Line.AddCombo(-1).DropDownStyle = ComboBoxStyle.DropDownList : CB = Line.AddCombo(-1)
        Dim str As String
        For Each str In ReplaceRangeStr
            CB.Items.Add(str)
        Next
        Owner.ComboListReplace.Lines.Add() : Owner.ComboListReplace.Lines.Add()
        Owner.ComboListReplace.Lines(1).DefaultForbiddenString = ForbiddenString
        Owner.ComboListReplace.Lines(2).DefaultForbiddenString = ForbiddenString
    End Sub
    ''' <summary>
    ''' Folder mode and file mode offer different range functions. The item order built here in
    ''' Combos(1) is the index scheme ReplaceReplace relies on.
    ''' </summary>
    Friend Sub RefreshReplace(ByRef Owner As FormMain)
        With Owner
            ClearLines12Replace(Owner)
            ' Folder mode, when RadioFile is not checked, uses RangeFoldFunctions for both lists,
            ' and file mode uses RangeFileFunctions. The branches differ only in that table.
            ' GetFileNames and ReplaceReplace make the same RadioFile choice, so an index picked
            ' here is read back from the same table.
            If Not .RadioFile.Checked Then
                Dim CB As ControlLibrary.LimitCombo = .ComboListReplace.Lines(0).Combos(0)
                CB.Items.Clear()
                Dim Function0 As FunctionData
                ' Combos(0) lists the range functions in table order, so GetFileNames uses its
                ' SelectedIndex directly as the table index.
                For Each Function0 In RangeFoldFunctions : CB.Items.Add(Function0.FunctionName) : Next
                CB = .ComboListReplace.Lines(0).Combos(1) : CB.Items.Clear()
                Dim str, str2 As String
                ' Order matters here: six range kinds at 0 to 5, two format kinds at 6 and 7, then
                ' range functions from 8.
                For Each str In ReplaceRangeStr : CB.Items.Add(str & Chr(1)) : Next
                For Each str2 In ReplaceFormatStr : CB.Items.Add(str2 & Chr(1)) : Next
                ' The table is appended after the eight fixed entries, and ReplaceReplace
                ' subtracts 8 to get back to the table index. Example: picking the table's third
                ' function gives SelectedIndex 10, and 10 - 8 = 2.
                For Each Function0 In RangeFoldFunctions : CB.Items.Add(Function0.FunctionName & Chr(1)) : Next
            ElseIf .RadioFile.Checked = True Then
                Dim CB As ControlLibrary.LimitCombo = .ComboListReplace.Lines(0).Combos(0)
                CB.Items.Clear()
                Dim Function0 As FunctionData
                For Each Function0 In RangeFileFunctions : CB.Items.Add(Function0.FunctionName) : Next
                CB = .ComboListReplace.Lines(0).Combos(1) : CB.Items.Clear()
                Dim str, str2 As String
                For Each str In ReplaceRangeStr : CB.Items.Add(str & Chr(1)) : Next
                For Each str2 In ReplaceFormatStr : CB.Items.Add(str2 & Chr(1)) : Next
                For Each Function0 In RangeFileFunctions : CB.Items.Add(Function0.FunctionName & Chr(1)) : Next
            End If
            ' Selecting the first range function gives Combos(0) a valid SelectedIndex before
            ' GetFileNames reads it.
            .ComboListReplace.Lines(0).Combos(0).SelectedIndex = 0
            ' Assigning a space first makes the empty-string assignment a real change even when
            ' the box was already empty, so text-change handling runs every time.
            .ComboListReplace.Lines(0).Combos(1).Text = " " : .ComboListReplace.Lines(0).Combos(1).Text = ""
            ' TabCommon is redrawn so the rebuilt lines show at once.
            .TabCommon.Refresh()
        End With
    End Sub

    Friend Sub SetComboLine1_Str_Replace(ByRef Owner As FormMain)
        With Owner.ComboListReplace.Lines(1) : ClearLines12Replace(Owner)
            Dim Function0 As FunctionData
            ' The list is filled before the combo is added and index 0 is selected right after it,
            ' so the table needs at least one function for that selection to exist.
            For Each Function0 In ReplaceFunctions0 : .DefaultComboItems.Add(Function0.FunctionName & Chr(1)) : Next
            .AddCombo(-1).SelectedIndex = 0
        End With
    End Sub
    ''' <summary>
    ''' Chinese-character mode. Pieces index ReplaceFunctions1, which ReplaceReplace case 0 also
    ''' uses before starting Replace0.
    ''' </summary>
    Friend Sub SetComboLine1_Ch_Replace(ByRef Owner As FormMain)
        With Owner.ComboListReplace.Lines(1) : ClearLines12Replace(Owner)
            Dim Function0 As FunctionData
            For Each Function0 In ReplaceFunctions1 : .DefaultComboItems.Add(Function0.FunctionName & Chr(1)) : Next
            .AddCombo(-1).SelectedIndex = 0
        End With
    End Sub
    ''' <summary>
    ''' Digit mode. Pieces index ReplaceFunctions2, paired with ReplaceReplace case 1 and Replace1.
    ''' </summary>
    Friend Sub SetComboLine1_Num_Replace(ByRef Owner As FormMain)
        With Owner.ComboListReplace.Lines(1) : ClearLines12Replace(Owner)
            Dim Function0 As FunctionData
            For Each Function0 In ReplaceFunctions2 : .DefaultComboItems.Add(Function0.FunctionName & Chr(1)) : Next
            .AddCombo(-1).SelectedIndex = 0
        End With
    End Sub
    ''' <summary>
    ''' Letter mode. Pieces index ReplaceFunctions3, paired with ReplaceReplace case 2 and Replace2.
    ''' </summary>
    Friend Sub SetComboLine1_Letter_Replace(ByRef Owner As FormMain)
        With Owner.ComboListReplace.Lines(1) : ClearLines12Replace(Owner)
            Dim Function0 As FunctionData
            For Each Function0 In ReplaceFunctions3 : .DefaultComboItems.Add(Function0.FunctionName & Chr(1)) : Next
            .AddCombo(-1).SelectedIndex = 0
        End With
    End Sub
    ''' <summary>
    ''' Run mode handled by GetSentence. Pieces index ReplaceFunctions4, paired with ReplaceReplace
    ''' case 3 and Replace3.
    ''' </summary>
    Friend Sub SetComboLine1_Sentence_Replace(ByRef Owner As FormMain)
        With Owner.ComboListReplace.Lines(1) : ClearLines12Replace(Owner)
            Dim Function0 As FunctionData
            For Each Function0 In ReplaceFunctions4 : .DefaultComboItems.Add(Function0.FunctionName & Chr(1)) : Next
            .AddCombo(-1).SelectedIndex = 0
        End With
    End Sub
    ''' <summary>
    ''' Run mode handled by GetNum. Pieces index ReplaceFunctions5, paired with ReplaceReplace case
    ''' 4 and Replace4.
    ''' </summary>
    Friend Sub SetComboLine1_Number_Replace(ByRef Owner As FormMain)
        With Owner.ComboListReplace.Lines(1) : ClearLines12Replace(Owner)
            Dim Function0 As FunctionData
            For Each Function0 In ReplaceFunctions5 : .DefaultComboItems.Add(Function0.FunctionName & Chr(1)) : Next
            .AddCombo(-1).SelectedIndex = 0
        End With
    End Sub
    ''' <summary>
    ''' Run mode handled by GetLetters. Pieces index ReplaceFunctions6, paired with ReplaceReplace
    ''' case 5 and Replace5.
    ''' </summary>
    Friend Sub SetComboLine1_Letters_Replace(ByRef Owner As FormMain)
        With Owner.ComboListReplace.Lines(1) : ClearLines12Replace(Owner)
            Dim Function0 As FunctionData
            For Each Function0 In ReplaceFunctions6 : .DefaultComboItems.Add(Function0.FunctionName & Chr(1)) : Next
            .AddCombo(-1).SelectedIndex = 0
        End With
    End Sub
    Friend Sub SetComboLine1_Format_Replace(ByRef Owner As FormMain)
        With Owner.ComboListReplace.Lines(1) : ClearLines12Replace(Owner)
            Dim str, str2 As String
            For Each str In ReplaceRangeStr : .DefaultComboItems.Add(str & Chr(1)) : Next
            For Each str2 In ReplaceRandomStr : .DefaultComboItems.Add(str2 & Chr(1)) : Next
            ' The same space-then-empty assignment as in RefreshReplace, so the change is always
            ' seen.
            .AddCombo(-1).Text = " " : .Combos(0).Text = ""
        End With
    End Sub

    Friend Sub ClearLines12Replace(ByRef Owner As FormMain)
        Owner.ComboListReplace.Lines(1).DefaultComboItems.Clear() : Owner.ComboListReplace.Lines(1).Clear() : Owner.ComboListReplace.Lines(2).Clear()
    End Sub

    ''' <summary>
    ''' Maps the item picked in line-2 combo ComboIndex back to a line-1 pattern element and to a
    ''' function inside that element's table. SetComboLine2FormatReplace lays the flat item list out
    ''' as one group per line-1 combo, with one blank separator after every group except the last.
    ''' Both methods must agree on the group order and on which table each kind uses. With no pick
    ''' it returns ComboIndex -1 and the typed text. A separator returns -2, and an index past every
    ''' group returns Nothing.
    ''' </summary>
    Friend Function GetFormatTypeReplace(ByRef Owner As FormMain, ByVal ComboIndex As Integer, ByVal GetData As Boolean) As ReplaceL3Format
        Dim Index1 As Integer, Index2 As Integer, i As Integer
        ' Index1 is the flat position of the item picked in line-2 combo ComboIndex. With nothing
        ' picked, the typed text is returned as is, and an empty box yields an empty string that
        ' adds nothing to the output.
        With Owner.ComboListReplace : Index1 = .Lines(2).Combos(ComboIndex).SelectedIndex
            If Index1 = -1 Then Return New ReplaceL3Format With {.ComboIndex = -1, .Data = Owner.ComboListReplace.Lines(2).Combos(ComboIndex).Text}
            ' num holds the flat index of the separator slot that closes the current group. It
            ' starts at -1 and grows by the group size plus one. Example with groups of 3 and 2
            ' items: after group 0 num is 3, so index 1 gives SelectIndex 3 - 3 + 1 = 1 and index
            ' 3 is the separator. Index 4 falls in group 1, where num is 6, so SelectIndex is 2 -
            ' 6 + 4 = 0.
            Dim num As Integer = -1
            ' Index2 is reset for every group, so after the Select it holds only this group's
            ' size, which is then folded into num.
            For i = 0 To .Lines(1).ComboCount - 1 : Index2 = 0
                Select Case .Lines(1).Combos(i).SelectedIndex
                    ' Typed text (-1) and the two any-character entries (6, 7) use
                    ' ReplaceFunctions0. Pattern kinds 0 to 5 use ReplaceFunctions1 to
                    ' ReplaceFunctions6 in order. The same mapping is repeated in
                    ' SetComboLine2FormatReplace and must stay identical.
                    Case -1, 6, 7
                        Index2 += ReplaceFunctions0.Count
                    Case 0
                        Index2 += ReplaceFunctions1.Count
                    Case 1
                        Index2 += ReplaceFunctions2.Count
                    Case 2
                        Index2 += ReplaceFunctions3.Count
                    Case 3
                        Index2 += ReplaceFunctions4.Count
                    Case 4
                        Index2 += ReplaceFunctions5.Count
                    Case 5
                        Index2 += ReplaceFunctions6.Count
                End Select : num += (Index2 + 1)
                If num = Index1 Then Return New ReplaceL3Format With {.ComboIndex = -2}
                ' The first group whose closing slot lies past Index1 holds the pick. SelectIndex
                ' counts back from that slot: the group size minus the distance num - Index1.
                If num > Index1 Then
                    Dim ReplaceL3Format As New ReplaceL3Format With {.ComboIndex = i, .SelectIndex = Index2 - num + Index1}
                    ' With GetData False, or when the combo has no Tag, only the position is
                    ' returned and Data stays Nothing.
                    If GetData AndAlso .Lines(2).Combos(ComboIndex).Tag IsNot Nothing Then
                        Select Case .Lines(1).Combos(i).SelectedIndex
                            Case -1, 6, 7
                                ' The function's parameters come from the ChooseData kept in the
                                ' line-2 combo's Tag. The table indexed is chosen by the kind
                                ' selected in line-1 combo i, as in the counting Select above.
                                ReplaceL3Format.Data = New FunctionWorker(ReplaceFunctions0(ReplaceL3Format.SelectIndex), CType(.Lines(2).Combos(ComboIndex).Tag, ChooseData).Data, Nothing)
                            Case 0
                                ReplaceL3Format.Data = New FunctionWorker(ReplaceFunctions1(ReplaceL3Format.SelectIndex), CType(.Lines(2).Combos(ComboIndex).Tag, ChooseData).Data, Nothing)
                            Case 1
                                ReplaceL3Format.Data = New FunctionWorker(ReplaceFunctions2(ReplaceL3Format.SelectIndex), CType(.Lines(2).Combos(ComboIndex).Tag, ChooseData).Data, Nothing)
                            Case 2
                                ReplaceL3Format.Data = New FunctionWorker(ReplaceFunctions3(ReplaceL3Format.SelectIndex), CType(.Lines(2).Combos(ComboIndex).Tag, ChooseData).Data, Nothing)
                            Case 3
                                ReplaceL3Format.Data = New FunctionWorker(ReplaceFunctions4(ReplaceL3Format.SelectIndex), CType(.Lines(2).Combos(ComboIndex).Tag, ChooseData).Data, Nothing)
                            Case 4
                                ReplaceL3Format.Data = New FunctionWorker(ReplaceFunctions5(ReplaceL3Format.SelectIndex), CType(.Lines(2).Combos(ComboIndex).Tag, ChooseData).Data, Nothing)
                            Case 5
                                ReplaceL3Format.Data = New FunctionWorker(ReplaceFunctions6(ReplaceL3Format.SelectIndex), CType(.Lines(2).Combos(ComboIndex).Tag, ChooseData).Data, Nothing)
                        End Select
                    End If : Return ReplaceL3Format
                End If
            Next : End With : Return Nothing
    End Function
    Friend Sub SetComboLine2FormatReplace(ByRef Owner As FormMain)
        Dim i As Integer : Dim Function0, Function1, Function2 As FunctionData, Function3, Function4, Function5, Function6 As FunctionData
        ' The combos and the item list are both cleared, so picks made against the old pattern
        ' can't point into the new list.
        With Owner.ComboListReplace.Lines(2) : .Clear() : .DefaultComboItems.Clear()
            For i = 0 To Owner.ComboListReplace.Lines(1).ComboCount - 1
                Select Case Owner.ComboListReplace.Lines(1).Combos(i).SelectedIndex
                    Case -1, 6, 7
                        For Each Function0 In ReplaceFunctions0 : .DefaultComboItems.Add(Function0.FunctionName & " " & i.ToString) : Next
                    Case 0
                        For Each Function1 In ReplaceFunctions1 : .DefaultComboItems.Add(Function1.FunctionName & " " & i.ToString) : Next
                    Case 1
                        For Each Function2 In ReplaceFunctions2 : .DefaultComboItems.Add(Function2.FunctionName & " " & i.ToString) : Next
                    Case 2
                        For Each Function3 In ReplaceFunctions3 : .DefaultComboItems.Add(Function3.FunctionName & " " & i.ToString) : Next
                    Case 3
                        For Each Function4 In ReplaceFunctions4 : .DefaultComboItems.Add(Function4.FunctionName & " " & i.ToString) : Next
                    Case 4
                        For Each Function5 In ReplaceFunctions5 : .DefaultComboItems.Add(Function5.FunctionName & " " & i.ToString) : Next
                    Case 5
                        For Each Function6 In ReplaceFunctions6 : .DefaultComboItems.Add(Function6.FunctionName & " " & i.ToString) : Next
                End Select
                ' GetFormatTypeReplace counts this blank item as one slot per group. Removing it
                ' shifts every later index out of step.
                If i < Owner.ComboListReplace.Lines(1).ComboCount - 1 Then .DefaultComboItems.Add("")
            Next : .AddCombo(-1)
        End With
    End Sub

    ''' <summary>
    ''' For each checked item, or each selected item when Check is off, takes the part of its text
    ''' chosen by the line-0 range function, and keeps that worker in ReplaceRangeWorker. The array
    ''' follows the collection's order. TmpChanging later walks the same collection and pairs
    ''' results by position, so the item set and texts must not change in between. The four branches
    ''' differ only in collection and table.
    ''' </summary>
    Private Function GetFileNames(ByRef Owner As FormMain) As String()
        Dim RtNames() As String
        With Owner.ComboListReplace.Lines(0) : Dim count As Integer = 0
            If Owner.Check.Checked Then
                ' ReDim with Count - 1 gives an empty array when nothing is checked. The routine
                ' then loops over nothing and posts an empty result.
                ReDim RtNames(Owner.ListFiles.CheckedItems.Count - 1)
                If Owner.RadioFile.Checked Then
                    ' The Tag's stored parameters are used only when they were saved for the
                    ' function selected now. Otherwise the worker gets Nothing as its data.
                    If .Combos(0).Tag IsNot Nothing Then
                        If CType(.Combos(0).Tag, ChooseData).Index = .Combos(0).SelectedIndex Then GoTo CreateWorker
                    End If : ReplaceRangeWorker = New FunctionWorker(RangeFileFunctions(.Combos(0).SelectedIndex), Nothing, Nothing) : GoTo StartWork
' Both paths meet at StartWork with ReplaceRangeWorker set. Its data is either Nothing or the
' Tag's stored parameters.
CreateWorker: ReplaceRangeWorker = New FunctionWorker(RangeFileFunctions(.Combos(0).SelectedIndex), CType(.Combos(0).Tag, ChooseData).Data, Nothing)
StartWork:
                    Dim LVI As ListViewItem : Dim StartEndPos() As Integer
                    For Each LVI In Owner.ListFiles.CheckedItems
                        ' DoWork must return an Integer array; CType throws if it returns anything
                        ' else. Unlike TmpChanging, this code does not check here that the range
                        ' is non-empty or lies inside the text.
                        StartEndPos = CType(ReplaceRangeWorker.DoWork(LVI.Text), Integer())
                        ' StartEndPos holds 1-based inclusive start and end positions. Start 2 and
                        ' end 4 in "abcdef" give Mid(text, 2, 3) = "bcd".
                        RtNames(count) = Mid(LVI.Text, StartEndPos(0), StartEndPos(1) - StartEndPos(0) + 1) : count += 1
                    Next
                Else
                    If .Combos(0).Tag IsNot Nothing Then
                        If CType(.Combos(0).Tag, ChooseData).Index = .Combos(0).SelectedIndex Then GoTo CreateWorker2
                    End If : ReplaceRangeWorker = New FunctionWorker(RangeFoldFunctions(.Combos(0).SelectedIndex), Nothing, Nothing) : GoTo StartWork2
CreateWorker2: ReplaceRangeWorker = New FunctionWorker(RangeFoldFunctions(.Combos(0).SelectedIndex), CType(.Combos(0).Tag, ChooseData).Data, Nothing)
StartWork2:
                    Dim LVI As ListViewItem : Dim StartEndPos() As Integer
                    For Each LVI In Owner.ListFiles.CheckedItems
                        StartEndPos = CType(ReplaceRangeWorker.DoWork(LVI.Text), Integer())
                        RtNames(count) = Mid(LVI.Text, StartEndPos(0), StartEndPos(1) - StartEndPos(0) + 1) : count += 1
                    Next
                End If
            Else
                ' Without Check, SelectedItems is used in its own order, and TmpChanging must then
                ' read SelectedItems as well.
                ReDim RtNames(Owner.ListFiles.SelectedItems.Count - 1)
                If Owner.RadioFile.Checked Then
                    If .Combos(0).Tag IsNot Nothing Then
                        If CType(.Combos(0).Tag, ChooseData).Index = .Combos(0).SelectedIndex Then GoTo CreateWorker3
                    End If : ReplaceRangeWorker = New FunctionWorker(RangeFileFunctions(.Combos(0).SelectedIndex), Nothing, Nothing) : GoTo StartWork3
CreateWorker3: ReplaceRangeWorker = New FunctionWorker(RangeFileFunctions(.Combos(0).SelectedIndex), CType(.Combos(0).Tag, ChooseData).Data, Nothing)
StartWork3:
                    Dim LVI As ListViewItem : Dim StartEndPos() As Integer
                    For Each LVI In Owner.ListFiles.SelectedItems
                        StartEndPos = CType(ReplaceRangeWorker.DoWork(LVI.Text), Integer())
                        RtNames(count) = Mid(LVI.Text, StartEndPos(0), StartEndPos(1) - StartEndPos(0) + 1) : count += 1
                    Next
                Else
                    If .Combos(0).Tag IsNot Nothing Then
                        If CType(.Combos(0).Tag, ChooseData).Index = .Combos(0).SelectedIndex Then GoTo CreateWorker4
                    End If : ReplaceRangeWorker = New FunctionWorker(RangeFoldFunctions(.Combos(0).SelectedIndex), Nothing, Nothing) : GoTo StartWork4
CreateWorker4: ReplaceRangeWorker = New FunctionWorker(RangeFoldFunctions(.Combos(0).SelectedIndex), CType(.Combos(0).Tag, ChooseData).Data, Nothing)
StartWork4:
                    Dim LVI As ListViewItem : Dim StartEndPos() As Integer
                    For Each LVI In Owner.ListFiles.SelectedItems
                        StartEndPos = CType(ReplaceRangeWorker.DoWork(LVI.Text), Integer())
                        RtNames(count) = Mid(LVI.Text, StartEndPos(0), StartEndPos(1) - StartEndPos(0) + 1) : count += 1
                    Next
                End If
            End If
        End With : Return RtNames
    End Function
    Friend Sub ReplaceReplace(ByVal Owner As FormMain)
        With Owner.ComboListReplace.Lines(1)
            ' GetFileNames also sets ReplaceRangeWorker, which TmpChanging reuses, so it has to
            ' run before any routine starts.
            Dim FileNames() As String = GetFileNames(Owner)
            ' The mode follows the Combos(1) layout built in RefreshReplace: -1 is typed search
            ' text, 0 to 5 are the six kinds, 6 and 7 are the two format modes, and 8 and above is
            ' a range function.
            Select Case Owner.ComboListReplace.Lines(0).Combos(1).SelectedIndex
                Case -1
                    ' Each line-1 combo becomes one output piece, in combo order. With no pick the
                    ' piece is the typed text; otherwise it is a FunctionWorker from this kind's
                    ' table, built with the parameters stored in the combo's Tag.
                    Dim NewData(.ComboCount - 1) As ChooseData
                    Dim i As Integer
                    For i = 0 To .ComboCount - 1
                        NewData(i) = New ChooseData()
                        ' Index records whether the piece is typed text (-1) or a function. Every
                        ' routine switches on it to either append Data or call the worker.
                        NewData(i).Index = .Combos(i).SelectedIndex
                        Select Case NewData(i).Index
                            Case -1
                                NewData(i).Data = .Combos(i).Text
                            Case Else
                                Try
                                    ' The combo's SelectedIndex indexes ReplaceFunctions0, and its
                                    ' Tag must hold the ChooseData with the parameters for that
                                    ' function.
                                    NewData(i).Data = New FunctionWorker(ReplaceFunctions0(.Combos(i).SelectedIndex),
                                                                         CType(.Combos(i).Tag, ChooseData).Data, Nothing)
                                Catch ex As Exception
                                    ' The message shows the exception's Source and Message. Exit
                                    ' Sub returns before any delegate starts, so no names are
                                    ' computed and the list keeps its texts.
                                    MsgBox("执行应用模块：" & ex.Source & "时发生致命错误：" & vbCrLf & ex.Message & vbCrLf & "执行的工作即将中断！") : Exit Sub
                                End Try
                        End Select
                    Next : Dim DelDelMethod As New DoReplaceStr(AddressOf Replacef1)
                    Dim DelCompleteMethod As New ModuleCommon.DoTmpChangeName(AddressOf FinishChange)
                    ' The search text is the typed line-0 text. The two trailing Nothing arguments
                    ' are BeginInvoke's callback and state; completion is reported through
                    ' DelCompleteMethod instead.
                    DelDelMethod.BeginInvoke(Owner, FileNames, Owner.ComboListReplace.Lines(0).Combos(1).Text, NewData, DelCompleteMethod, Nothing, Nothing)
                Case 0
                    Dim NewData(.ComboCount - 1) As ChooseData
                    Dim i As Integer
                    For i = 0 To .ComboCount - 1
                        NewData(i) = New ChooseData()
                        NewData(i).Index = .Combos(i).SelectedIndex
                        Select Case NewData(i).Index
                            Case -1
                                NewData(i).Data = .Combos(i).Text
                            Case Else
                                Try
                                    ' Same building loop as case -1, but pieces index
                                    ' ReplaceFunctions1, the table SetComboLine1_Ch_Replace lists.
                                    ' Replace0 needs no search text, so none is passed.
                                    NewData(i).Data = New FunctionWorker(ReplaceFunctions1(.Combos(i).SelectedIndex),
                                                                         CType(.Combos(i).Tag, ChooseData).Data, Nothing)
                                Catch ex As Exception
                                    MsgBox("执行应用模块：" & ex.Source & "时发生致命错误：" & vbCrLf & ex.Message & vbCrLf & "执行的工作即将中断！") : Exit Sub
                                End Try
                        End Select
                    Next : Dim DelDelMethod As New DoReplaceDatas(AddressOf Replace0)
                    Dim DelCompleteMethod As New ModuleCommon.DoTmpChangeName(AddressOf FinishChange)
                    DelDelMethod.BeginInvoke(Owner, FileNames, NewData, DelCompleteMethod, Nothing, Nothing)
                Case 1
                    Dim NewData(.ComboCount - 1) As ChooseData
                    Dim i As Integer
                    For i = 0 To .ComboCount - 1
                        NewData(i) = New ChooseData()
                        NewData(i).Index = .Combos(i).SelectedIndex
                        Select Case NewData(i).Index
                            Case -1
                                NewData(i).Data = .Combos(i).Text
                            Case Else
                                Try
                                    ' Pieces index ReplaceFunctions2, the table
                                    ' SetComboLine1_Num_Replace lists.
                                    NewData(i).Data = New FunctionWorker(ReplaceFunctions2(.Combos(i).SelectedIndex),
                                                                         CType(.Combos(i).Tag, ChooseData).Data, Nothing)
                                Catch ex As Exception
                                    MsgBox("执行应用模块：" & ex.Source & "时发生致命错误：" & vbCrLf & ex.Message & vbCrLf & "执行的工作即将中断！") : Exit Sub
                                End Try
                        End Select
                    Next : Dim DelDelMethod As New DoReplaceDatas(AddressOf Replace1)
                    Dim DelCompleteMethod As New ModuleCommon.DoTmpChangeName(AddressOf FinishChange)
                    DelDelMethod.BeginInvoke(Owner, FileNames, NewData, DelCompleteMethod, Nothing, Nothing)
                Case 2
                    Dim NewData(.ComboCount - 1) As ChooseData
                    Dim i As Integer
                    For i = 0 To .ComboCount - 1
                        NewData(i) = New ChooseData()
                        NewData(i).Index = .Combos(i).SelectedIndex
                        Select Case NewData(i).Index
                            Case -1
                                NewData(i).Data = .Combos(i).Text
                            Case Else
                                Try
                                    ' Pieces index ReplaceFunctions3, the table
                                    ' SetComboLine1_Letter_Replace lists.
                                    NewData(i).Data = New FunctionWorker(ReplaceFunctions3(.Combos(i).SelectedIndex),
                                                                         CType(.Combos(i).Tag, ChooseData).Data, Nothing)
                                Catch ex As Exception
                                    MsgBox("执行应用模块：" & ex.Source & "时发生致命错误：" & vbCrLf & ex.Message & vbCrLf & "执行的工作即将中断！") : Exit Sub
                                End Try
                        End Select
                    Next : Dim DelDelMethod As New DoReplaceDatas(AddressOf Replace2)
                    Dim DelCompleteMethod As New ModuleCommon.DoTmpChangeName(AddressOf FinishChange)
                    DelDelMethod.BeginInvoke(Owner, FileNames, NewData, DelCompleteMethod, Nothing, Nothing)
                Case 3
                    Dim NewData(.ComboCount - 1) As ChooseData
                    Dim i As Integer
                    For i = 0 To .ComboCount - 1
                        NewData(i) = New ChooseData()
                        NewData(i).Index = .Combos(i).SelectedIndex
                        Select Case NewData(i).Index
                            Case -1
                                NewData(i).Data = .Combos(i).Text
                            Case Else
                                Try
                                    ' Pieces index ReplaceFunctions4, the table
                                    ' SetComboLine1_Sentence_Replace lists.
                                    NewData(i).Data = New FunctionWorker(ReplaceFunctions4(.Combos(i).SelectedIndex),
                                                                         CType(.Combos(i).Tag, ChooseData).Data, Nothing)
                                Catch ex As Exception
                                    MsgBox("执行应用模块：" & ex.Source & "时发生致命错误：" & vbCrLf & ex.Message & vbCrLf & "执行的工作即将中断！") : Exit Sub
                                End Try
                        End Select
                    Next : Dim DelDelMethod As New DoReplaceDatas(AddressOf Replace3)
                    Dim DelCompleteMethod As New ModuleCommon.DoTmpChangeName(AddressOf FinishChange)
                    DelDelMethod.BeginInvoke(Owner, FileNames, NewData, DelCompleteMethod, Nothing, Nothing)
                Case 4
                    Dim NewData(.ComboCount - 1) As ChooseData
                    Dim i As Integer
                    For i = 0 To .ComboCount - 1
                        NewData(i) = New ChooseData()
                        NewData(i).Index = .Combos(i).SelectedIndex
                        Select Case NewData(i).Index
                            Case -1
                                NewData(i).Data = .Combos(i).Text
                            Case Else
                                Try
                                    ' Pieces index ReplaceFunctions5, the table
                                    ' SetComboLine1_Number_Replace lists.
                                    NewData(i).Data = New FunctionWorker(ReplaceFunctions5(.Combos(i).SelectedIndex),
                                                                         CType(.Combos(i).Tag, ChooseData).Data, Nothing)
                                Catch ex As Exception
                                    MsgBox("执行应用模块：" & ex.Source & "时发生致命错误：" & vbCrLf & ex.Message & vbCrLf & "执行的工作即将中断！") : Exit Sub
                                End Try
                        End Select
                    Next : Dim DelDelMethod As New DoReplaceDatas(AddressOf Replace4)
                    Dim DelCompleteMethod As New ModuleCommon.DoTmpChangeName(AddressOf FinishChange)
                    DelDelMethod.BeginInvoke(Owner, FileNames, NewData, DelCompleteMethod, Nothing, Nothing)
                Case 5
                    Dim NewData(.ComboCount - 1) As ChooseData
                    Dim i As Integer
                    For i = 0 To .ComboCount - 1
                        NewData(i) = New ChooseData()
                        NewData(i).Index = .Combos(i).SelectedIndex
                        Select Case NewData(i).Index
                            Case -1
                                NewData(i).Data = .Combos(i).Text
                            Case Else
                                Try
                                    ' Pieces index ReplaceFunctions6, the table
                                    ' SetComboLine1_Letters_Replace lists.
                                    NewData(i).Data = New FunctionWorker(ReplaceFunctions6(.Combos(i).SelectedIndex),
                                                                         CType(.Combos(i).Tag, ChooseData).Data, Nothing)
                                Catch ex As Exception
                                    MsgBox("执行应用模块：" & ex.Source & "时发生致命错误：" & vbCrLf & ex.Message & vbCrLf & "执行的工作即将中断！") : Exit Sub
                                End Try
                        End Select
                    Next : Dim DelDelMethod As New DoReplaceDatas(AddressOf Replace5)
                    Dim DelCompleteMethod As New ModuleCommon.DoTmpChangeName(AddressOf FinishChange)
                    DelDelMethod.BeginInvoke(Owner, FileNames, NewData, DelCompleteMethod, Nothing, Nothing)
                Case 6
                    Dim NewData(.ComboCount - 1) As ChooseData
                    Dim i As Integer
                    For i = 0 To .ComboCount - 1
                        NewData(i) = New ChooseData()
                        NewData(i).Index = .Combos(i).SelectedIndex
                        Select Case NewData(i).Index
                            Case -1
                                NewData(i).Data = .Combos(i).Text
                            Case 6
                                NewData(i).Data = CType(.Combos(i).Tag, ChooseData).Data
                        End Select
                    Next : Dim SelectString(Owner.ComboListReplace.Lines(2).ComboCount - 1) As ReplaceL3Format
                    ' Each line-2 combo becomes one output piece. GetData True makes
                    ' GetFormatTypeReplace build the worker, so SelectString holds ready-to-call
                    ' workers in output order.
                    For i = 0 To Owner.ComboListReplace.Lines(2).ComboCount - 1 : SelectString(i) = GetFormatTypeReplace(Owner, i, True) : Next
                    Dim DelDelMethod As New DoReplaceRangeDatas(AddressOf Replace6)
                    Dim DelCompleteMethod As New ModuleCommon.DoTmpChangeName(AddressOf FinishChange)
                    ' SelectString goes into the Object slot and NewData into the ChooseData slot.
                    ' Inside Replace6 they arrive as NewData and FormatData, so the names swap
                    ' meaning across this call.
                    DelDelMethod.BeginInvoke(Owner, FileNames, SelectString, NewData, DelCompleteMethod, Nothing, Nothing)
                ' Same preparation as case 6; only the routine differs, since Replace7 requires
                ' the pattern to cover the whole part.
                Case 7
                    Dim NewData(.ComboCount - 1) As ChooseData
                    Dim i As Integer
                    For i = 0 To .ComboCount - 1
                        NewData(i) = New ChooseData()
                        NewData(i).Index = .Combos(i).SelectedIndex
                        Select Case NewData(i).Index
                            Case -1
                                NewData(i).Data = .Combos(i).Text
                            Case 6
                                NewData(i).Data = CType(.Combos(i).Tag, ChooseData).Data
                        End Select
                    Next : Dim SelectString(Owner.ComboListReplace.Lines(2).ComboCount - 1) As ReplaceL3Format
                    For i = 0 To Owner.ComboListReplace.Lines(2).ComboCount - 1 : SelectString(i) = GetFormatTypeReplace(Owner, i, True) : Next
                    Dim DelDelMethod As New DoReplaceRangeDatas(AddressOf Replace7)
                    Dim DelCompleteMethod As New ModuleCommon.DoTmpChangeName(AddressOf FinishChange)
                    DelDelMethod.BeginInvoke(Owner, FileNames, SelectString, NewData, DelCompleteMethod, Nothing, Nothing)
                Case Else
                    ' Range-function mode. The function picked in Combos(1) cuts a second range
                    ' out of each part, using the parameters kept in Combos(1)'s Tag.
                    Dim SelectRange As FunctionWorker
                    If Owner.RadioFile.Checked Then
                        ' The range functions come after eight fixed entries in Combos(1), hence
                        ' the offset of 8.
                        SelectRange = New FunctionWorker(RangeFileFunctions(Owner.ComboListReplace.Lines(0).Combos(1).SelectedIndex - 8), CType(Owner.ComboListReplace.Lines(0).Combos(1).Tag, ChooseData).Data, Nothing)
                    Else
                        SelectRange = New FunctionWorker(RangeFoldFunctions(Owner.ComboListReplace.Lines(0).Combos(1).SelectedIndex - 8), CType(Owner.ComboListReplace.Lines(0).Combos(1).Tag, ChooseData).Data, Nothing)
                    End If
                    Dim NewData(.ComboCount - 1) As ChooseData
                    Dim i As Integer
                    For i = 0 To .ComboCount - 1
                        NewData(i) = New ChooseData()
                        NewData(i).Index = .Combos(i).SelectedIndex
                        Select Case NewData(i).Index
                            Case -1
                                NewData(i).Data = .Combos(i).Text
                            Case Else
                                Try
                                    ' Line-1 pieces in this mode index ReplaceFunctions0, the same
                                    ' table as the typed-search mode.
                                    NewData(i).Data = New FunctionWorker(ReplaceFunctions0(.Combos(i).SelectedIndex),
                                                                         CType(.Combos(i).Tag, ChooseData).Data, Nothing)
                                Catch ex As Exception
                                    MsgBox("执行应用模块：" & ex.Source & "时发生致命错误：" & vbCrLf & ex.Message & vbCrLf & "执行的工作即将中断！") : Exit Sub
                                End Try
                        End Select
                    Next : Dim DelDelMethod As New DoReplaceRangeDatas(AddressOf ReplaceElse)
                    Dim DelCompleteMethod As New ModuleCommon.DoTmpChangeName(AddressOf FinishChange)
                    ' SelectRange passes through the Object slot of DoReplaceRangeDatas, and
                    ' ReplaceElse receives it as a FunctionWorker.
                    DelDelMethod.BeginInvoke(Owner, FileNames, SelectRange, NewData, DelCompleteMethod, Nothing, Nothing)
            End Select
            ' Disabled only once every worker is built: a Catch above that Exits Sub leaves the window
            ' usable. FinishChange, posted to this thread, runs after this and enables it again.
            SetFormState(Owner, False)
        End With
    End Sub
    ''' <summary>
    ''' Replaces every occurrence of OldString in each name. Function pieces receive OldString
    ''' itself as their input.
    ''' </summary>
    Private Sub Replacef1(ByRef Owner As FormMain, ByRef FileNames() As String, ByVal OldString As String,
                              ByVal NewString() As ChooseData, ByVal CompleteCallBack As ModuleCommon.DoTmpChangeName)
        ' Scans each part from left to right. Where OldString starts, all pieces are appended and
        ' the match is skipped; otherwise the character is copied. Example: part "aXXb", OldString
        ' "XX", one typed piece "Y" gives "aYb". RtNames(i) starts as Nothing, and & treats
        ' Nothing as an empty string. An empty part leaves its entry Nothing, which TmpChanging
        ' skips.
        Dim RtNames(FileNames.Count - 1) As String : Dim i, j As Integer
        For i = 0 To FileNames.Count - 1
            For j = 0 To FileNames(i).Count - 1
                If MatchString(FileNames(i), j, OldString) Then
                    For Each NewS As ChooseData In NewString
                        Select Case NewS.Index
                            Case -1
                                RtNames(i) &= DirectCast(NewS.Data, String)
                            Case Else
                                Try
                                    ' Every function piece is given OldString itself, so each
                                    ' match produces the same output, computed again at every
                                    ' match.
                                    RtNames(i) &= DirectCast(CType(NewS.Data, FunctionWorker).DoWork(OldString), String)
                                Catch ex As Exception
                                    MsgBox("执行应用模块：" & ex.Source & "时发生致命错误：" & vbCrLf & ex.Message & vbCrLf & "执行的工作即将中断！")
                                    ' A failing function ends the whole batch. The callback still
                                    ' runs with the names built so far; this name's part and names
                                    ' not yet reached stay Nothing.
                                    RtNames(i) = Nothing : GoTo Complete
                                End Try
                        End Select
                    Next : j += (OldString.Count - 1)
                Else
                    ' FileNames(i)(j) is a Char; & turns it into a one-character string.
                    RtNames(i) &= FileNames(i)(j)
                End If
            Next
        Next
' Owner.BeginInvoke passes the results to the form's thread, because this routine runs on a
' background thread.
Complete: Owner.BeginInvoke(CompleteCallBack, Owner, RtNames)
    End Sub
    ''' <summary>
    ''' Each Chinese character is replaced separately. Function pieces receive that single
    ''' character.
    ''' </summary>
    Private Sub Replace0(ByRef Owner As FormMain, ByRef FileNames() As String, ByVal NewData() As ChooseData,
                         ByVal CompleteCallBack As ModuleCommon.DoTmpChangeName)
        ' Same scan as Replacef1, with a one-character test by IsChinese. Each matching character
        ' gets the whole piece list. With pieces [typed "(", a function, typed ")"], every such
        ' character becomes "(" & function result & ")".
        Dim RtNames(FileNames.Count - 1) As String : Dim i, j As Integer
        For i = 0 To FileNames.Count - 1
            For j = 0 To FileNames(i).Count - 1
                If IsChinese(FileNames(i)(j)) Then
                    For Each NewS As ChooseData In NewData
                        Select Case NewS.Index
                            Case -1
                                RtNames(i) &= DirectCast(NewS.Data, String)
                            Case Else
                                Try
                                    RtNames(i) &= DirectCast(CType(NewS.Data, FunctionWorker).DoWork(FileNames(i)(j).ToString), String)
                                Catch ex As Exception
                                    MsgBox("执行应用模块：" & ex.Source & "时发生致命错误：" & vbCrLf & ex.Message & vbCrLf & "执行的工作即将中断！")
                                    RtNames(i) = Nothing : GoTo Complete
                                End Try
                        End Select
                    Next
                Else
                    RtNames(i) &= FileNames(i)(j)
                End If
            Next
        Next
' A normal finish and a failing function both end here, so FinishChange is posted in either case.
Complete: Owner.BeginInvoke(CompleteCallBack, Owner, RtNames)
    End Sub
    ''' <summary>
    ''' Each character from 0 to 9 is replaced separately.
    ''' </summary>
    Private Sub Replace1(ByRef Owner As FormMain, ByRef FileNames() As String, ByVal NewData() As ChooseData,
                         ByVal CompleteCallBack As ModuleCommon.DoTmpChangeName)
        ' Example: part "ab12" with one typed piece "#" gives "ab##". This copy walks NewData by
        ' index k instead of For Each, in the same order.
        Dim RtNames(FileNames.Count - 1) As String : Dim i, j, k As Integer
        For i = 0 To FileNames.Count - 1
            For j = 0 To FileNames(i).Count - 1
                If IsMatch(FileNames(i)(j), "0"c, "9"c) Then
                    For k = 0 To NewData.Count - 1
                        Select Case NewData(k).Index
                            Case -1
                                RtNames(i) &= DirectCast(NewData(k).Data, String)
                            Case Else
                                Try
                                    RtNames(i) &= DirectCast(CType(NewData(k).Data, FunctionWorker).DoWork(FileNames(i)(j).ToString), String)
                                Catch ex As Exception
                                    MsgBox("执行应用模块：" & ex.Source & "时发生致命错误：" & vbCrLf & ex.Message & vbCrLf & "执行的工作即将中断！") : RtNames(i) = Nothing : GoTo Complete
                                End Try
                        End Select
                    Next
                Else
                    RtNames(i) &= FileNames(i)(j)
                End If
            Next
        Next
Complete: Owner.BeginInvoke(CompleteCallBack, Owner, RtNames)
    End Sub
    ''' <summary>
    ''' Only A to Z and a to z count as letters, and each is replaced separately.
    ''' </summary>
    Private Sub Replace2(ByRef Owner As FormMain, ByRef FileNames() As String, ByVal NewData() As ChooseData,
                         ByVal CompleteCallBack As ModuleCommon.DoTmpChangeName)
        ' Example: part "x1y" with one typed piece "_" gives "_1_", because only x and y fall in
        ' the letter ranges.
        Dim RtNames(FileNames.Count - 1) As String : Dim i, j As Integer
        For i = 0 To FileNames.Count - 1
            For j = 0 To FileNames(i).Count - 1
                If IsMatch(FileNames(i)(j), "a"c, "z"c) OrElse IsMatch(FileNames(i)(j), "A"c, "Z"c) Then
                    For Each NewS As ChooseData In NewData
                        Select Case NewS.Index
                            Case -1
                                RtNames(i) &= DirectCast(NewS.Data, String)
                            Case Else
                                Try
                                    RtNames(i) &= DirectCast(CType(NewS.Data, FunctionWorker).DoWork(FileNames(i)(j).ToString), String)
                                Catch ex As Exception
                                    MsgBox("执行应用模块：" & ex.Source & "时发生致命错误：" & vbCrLf & ex.Message & vbCrLf & "执行的工作即将中断！")
                                    RtNames(i) = Nothing : GoTo Complete
                                End Try
                        End Select
                    Next
                Else
                    RtNames(i) &= FileNames(i)(j)
                End If
            Next
        Next
Complete: Owner.BeginInvoke(CompleteCallBack, Owner, RtNames)
    End Sub
    ''' <summary>
    ''' The text GetSentence returns is taken to start at j. It is replaced as one unit and then
    ''' skipped, so a run is rewritten once rather than once per character.
    ''' </summary>
    Private Sub Replace3(ByRef Owner As FormMain, ByRef FileNames() As String, ByVal NewData() As ChooseData,
                         ByVal CompleteCallBack As ModuleCommon.DoTmpChangeName)
        ' GetSentence is tried at every position not skipped. An empty string means no run starts
        ' there, and the character is copied unchanged.
        Dim RtNames(FileNames.Count - 1) As String : Dim i, j As Integer
        For i = 0 To FileNames.Count - 1
            For j = 0 To FileNames(i).Count - 1
                Dim str As String = GetSentence(FileNames(i), j)
                If str <> "" Then
                    For Each NewS As ChooseData In NewData
                        Select Case NewS.Index
                            Case -1
                                RtNames(i) &= DirectCast(NewS.Data, String)
                            Case Else
                                Try
                                    ' The whole run is given to each function piece, not a single
                                    ' character.
                                    RtNames(i) &= DirectCast(CType(NewS.Data, FunctionWorker).DoWork(str), String)
                                Catch ex As Exception
                                    MsgBox("执行应用模块：" & ex.Source & "时发生致命错误：" & vbCrLf & ex.Message & vbCrLf & "执行的工作即将中断！")
                                    RtNames(i) = Nothing : GoTo Complete
                                End Try
                        End Select
                    Next : j += (str.Count - 1)
                Else
                    ' Example for the skip: a run of length 3 found at j = 2 adds 2 to j, and Next
                    ' then moves to 5, the first position after the run.
                    RtNames(i) &= FileNames(i)(j)
                End If
            Next
        Next
Complete: Owner.BeginInvoke(CompleteCallBack, Owner, RtNames)
    End Sub
    ''' <summary>
    ''' Same scheme as Replace3, with runs from GetNum.
    ''' </summary>
    Private Sub Replace4(ByRef Owner As FormMain, ByRef FileNames() As String, ByVal NewData() As ChooseData,
                         ByVal CompleteCallBack As ModuleCommon.DoTmpChangeName)
        ' Differs from Replace3 only in the finder called. An empty GetNum result copies the
        ' character.
        Dim RtNames(FileNames.Count - 1) As String : Dim i, j As Integer
        For i = 0 To FileNames.Count - 1
            For j = 0 To FileNames(i).Count - 1
                Dim str As String = GetNum(FileNames(i), j)
                If str <> "" Then
                    For Each NewS As ChooseData In NewData
                        Select Case NewS.Index
                            Case -1
                                RtNames(i) &= DirectCast(NewS.Data, String)
                            Case Else
                                Try
                                    RtNames(i) &= DirectCast(CType(NewS.Data, FunctionWorker).DoWork(str), String)
                                Catch ex As Exception
                                    MsgBox("执行应用模块：" & ex.Source & "时发生致命错误：" & vbCrLf & ex.Message & vbCrLf & "执行的工作即将中断！")
                                    RtNames(i) = Nothing : GoTo Complete
                                End Try
                        End Select
                    Next : j += (str.Count - 1)
                Else
                    RtNames(i) &= FileNames(i)(j)
                End If
            Next
        Next
Complete: Owner.BeginInvoke(CompleteCallBack, Owner, RtNames)
    End Sub
    ''' <summary>
    ''' Same scheme as Replace3, with runs from GetLetters.
    ''' </summary>
    Private Sub Replace5(ByRef Owner As FormMain, ByRef FileNames() As String, ByVal NewData() As ChooseData,
                         ByVal CompleteCallBack As ModuleCommon.DoTmpChangeName)
        ' Differs from Replace3 only in the finder called. An empty GetLetters result copies the
        ' character.
        Dim RtNames(FileNames.Count - 1) As String : Dim i, j As Integer
        For i = 0 To FileNames.Count - 1
            For j = 0 To FileNames(i).Count - 1
                Dim str As String = GetLetters(FileNames(i), j)
                If str <> "" Then
                    For Each NewS As ChooseData In NewData
                        Select Case NewS.Index
                            Case -1
                                RtNames(i) &= DirectCast(NewS.Data, String)
                            Case Else
                                Try
                                    RtNames(i) &= DirectCast(CType(NewS.Data, FunctionWorker).DoWork(str), String)
                                Catch ex As Exception
                                    MsgBox("执行应用模块：" & ex.Source & "时发生致命错误：" & vbCrLf & ex.Message & vbCrLf & "执行的工作即将中断！")
                                    RtNames(i) = Nothing : GoTo Complete
                                End Try
                        End Select
                    Next : j += (str.Count - 1)
                Else
                    RtNames(i) &= FileNames(i)(j)
                End If
            Next
        Next
Complete: Owner.BeginInvoke(CompleteCallBack, Owner, RtNames)
    End Sub
    ''' <summary>
    ''' Format-contain replacement. It finds the first place in each part where the line-1 pattern
    ''' matches, builds the output from the line-2 pieces, and puts that output in place of the
    ''' matched span, keeping the text before and after. NewData carries the ReplaceL3Format array
    ''' and FormatData the pattern, as ReplaceReplace passes them. ReplaceArea holds one 1-based
    ''' span per pattern element and is reused for every part.
    ''' </summary>
    Private Sub Replace6(ByRef Owner As FormMain, ByRef FileNames() As String, ByVal NewData As Object,
                         ByVal FormatData() As ChooseData, ByVal CompleteCallBack As ModuleCommon.DoTmpChangeName)
        Dim RtNames(FileNames.Count - 1) As String : Dim i As Integer : Dim ReplaceArea(FormatData.Count - 1) As StrRange
        Dim RepeatFirst As Boolean = False : Dim MatchStr As String : Dim Strs() As ReplaceL3Format
        Dim j, k, v, EndPos As Integer
        For i = 0 To FileNames.Count - 1
            ' j is the 0-based scan position. RepeatFirst is cleared so an open element left from
            ' the previous part has no effect.
            j = 0 : RepeatFirst = False
' If the end of the name is reached without a complete match, the name is returned unchanged.
check:      If j = FileNames(i).Count Then
                RtNames(i) = FileNames(i)
            Else
                ' k walks the pattern elements in order. Each matched element records its span in
                ' ReplaceArea(k) and moves j past it.
                For k = 0 To FormatData.Count - 1
                    If Not RepeatFirst Then
                        Select Case FormatData(k).Index
                            Case -1
                                MatchStr = DirectCast(FormatData(k).Data, String)
                                ' A failed element restarts the whole pattern from element 0, at
                                ' the position just after the character that failed.
                                If Not MatchString(FileNames(i), j, MatchStr) Then j += 1 : GoTo check
                                ' Example: part "aab" with the single literal "ab". At j = 0 the
                                ' literal fails, j becomes 1 and the pattern restarts there,
                                ' matching at StartPos 2 with Length 2.
                                ReplaceArea(k) = New StrRange With {.StartPos = j + 1, .Length = MatchStr.Count}
                                j += MatchStr.Count
                            Case 0
                                ' The single-character kinds 0 to 2 each cover exactly one
                                ' character; failing moves j on by one and restarts the pattern.
                                If IsChinese(FileNames(i)(j)) Then
                                    ReplaceArea(k) = New StrRange With {.StartPos = j + 1, .Length = 1}
                                Else
                                    j += 1 : GoTo check
                                End If : j += 1
                            Case 1
                                If IsMatch(FileNames(i)(j), "0"c, "9"c) Then
                                    ReplaceArea(k) = New StrRange With {.StartPos = j + 1, .Length = 1}
                                Else
                                    j += 1 : GoTo check
                                End If : j += 1
                            Case 2
                                If Not (IsMatch(FileNames(i)(j), "a"c, "z"c) OrElse IsMatch(FileNames(i)(j), "A"c, "Z"c)) Then j += 1 : GoTo check
                                ReplaceArea(k) = New StrRange With {.StartPos = j + 1, .Length = 1}
                                j += 1
                            Case 3
                                ' The run kinds 3 to 5 cover the whole run the finder returns
                                ' starting at j.
                                MatchStr = GetSentence(FileNames(i), j)
                                If MatchStr <> "" Then
                                    ReplaceArea(k) = New StrRange With {.StartPos = j + 1, .Length = MatchStr.Count}
                                    j += MatchStr.Count
                                Else
                                    j += 1 : GoTo check
                                End If
                            Case 4
                                MatchStr = GetNum(FileNames(i), j)
                                If MatchStr <> "" Then
                                    ReplaceArea(k) = New StrRange With {.StartPos = j + 1, .Length = MatchStr.Count}
                                    j += MatchStr.Count
                                Else
                                    j += 1 : GoTo check
                                End If
                            Case 5
                                MatchStr = GetLetters(FileNames(i), j)
                                If MatchStr <> "" Then
                                    ReplaceArea(k) = New StrRange With {.StartPos = j + 1, .Length = MatchStr.Count}
                                    j += MatchStr.Count
                                Else
                                    j += 1 : GoTo check
                                End If
                            Case 6
                                ' Fixed-count element. Data is the count stored in the combo's Tag
                                ' and must be a boxed Integer. That many characters are taken with
                                ' no kind check.
                                ReplaceArea(k) = New StrRange With {.StartPos = j + 1, .Length = DirectCast(FormatData(k).Data, Integer)}
                                j += ReplaceArea(k).Length
                            ' Open-length element. It takes at least one character and sets
                            ' RepeatFirst, so the next element is searched for ahead instead of
                            ' being required at j. The gap up to that match then becomes this
                            ' element's length.
                            Case 7
                                ' The open element's Length stays 0 here. It is filled in at
                                ' SetLength once the next element is found, or after the loop if
                                ' it is the last element.
                                ReplaceArea(k) = New StrRange With {.StartPos = j + 1}
                                j += 1 : RepeatFirst = True
                        End Select
                    Else
                        ' Scans forward until the element after an open one matches. The open
                        ' element's length is fixed only at that point. Running off the end leaves
                        ' the name unchanged.
                        Do
                            If j = FileNames(i).Count Then RtNames(i) = FileNames(i) : GoTo NextFile
                            ' The element after an open one is tried at each position from j
                            ' onward. A non-match only moves j on by one, and the open element
                            ' keeps growing.
                            Select Case FormatData(k).Index
                                ' A fixed-count element after an open one accepts the current
                                ' position at once, so the open element gets length 1.
                                Case 6
                                    ReplaceArea(k) = New StrRange With {.StartPos = j + 1, .Length = DirectCast(FormatData(k).Data, Integer)}
                                    j += ReplaceArea(k).Length : Exit Do
                                Case 7
                                    ReplaceArea(k) = New StrRange With {.StartPos = j + 1}
                                    ' For two open elements in a row, the first gets length 1 at
                                    ' SetLength. RepeatFirst stays set, so the element after the
                                    ' second one is searched for in turn.
                                    j += 1 : GoTo SetLength
                                ' A literal after an open element is searched for character by
                                ' character. The first position where it matches ends the open
                                ' element.
                                Case -1
                                    MatchStr = DirectCast(FormatData(k).Data, String)
                                    If MatchString(FileNames(i), j, MatchStr) Then
                                        ReplaceArea(k) = New StrRange With {.StartPos = j + 1, .Length = MatchStr.Count}
                                        j += MatchStr.Count : Exit Do
                                    Else
                                        j += 1
                                    End If
                                Case 0
                                    If IsChinese(FileNames(i)(j)) Then
                                        ReplaceArea(k) = New StrRange With {.StartPos = j + 1, .Length = 1}
                                        j += 1 : Exit Do
                                    Else
                                        j += 1
                                    End If
                                Case 1
                                    If IsMatch(FileNames(i)(j), "0"c, "9"c) Then
                                        ReplaceArea(k) = New StrRange With {.StartPos = j + 1, .Length = 1}
                                        j += 1 : Exit Do
                                    Else
                                        j += 1
                                    End If
                                Case 2
                                    If IsMatch(FileNames(i)(j), "a"c, "z"c) OrElse IsMatch(FileNames(i)(j), "A"c, "Z"c) Then
                                        ReplaceArea(k) = New StrRange With {.StartPos = j + 1, .Length = 1}
                                        j += 1 : Exit Do
                                    Else
                                        j += 1
                                    End If
                                Case 3
                                    MatchStr = GetSentence(FileNames(i), j)
                                    If MatchStr <> "" Then
                                        ReplaceArea(k) = New StrRange With {.StartPos = j + 1, .Length = MatchStr.Count}
                                        j += MatchStr.Count : Exit Do
                                    Else
                                        j += 1
                                    End If
                                Case 4
                                    MatchStr = GetNum(FileNames(i), j)
                                    If MatchStr <> "" Then
                                        ReplaceArea(k) = New StrRange With {.StartPos = j + 1, .Length = MatchStr.Count}
                                        j += MatchStr.Count : Exit Do
                                    Else
                                        j += 1
                                    End If
                                Case 5
                                    MatchStr = GetLetters(FileNames(i), j)
                                    If MatchStr <> "" Then
                                        ReplaceArea(k) = New StrRange With {.StartPos = j + 1, .Length = MatchStr.Count}
                                        j += MatchStr.Count : Exit Do
                                    Else
                                        j += 1
                                    End If
                                Case Else
                                    Exit Do
                            End Select
                        Loop
                        ' Once the following element has matched, RepeatFirst is cleared, so the
                        ' next element must match right at j again.
                        RepeatFirst = False
' Example: name "ab12cd" with pattern [any, digit]. Element 0 starts at 1 and j becomes 1. The
' scan skips "b" and matches "1" at StartPos 3, so element 0 gets length 3 - 1 = 2 and covers
' "ab".
SetLength:              ReplaceArea(k - 1).Length = ReplaceArea(k).StartPos - ReplaceArea(k - 1).StartPos
                    End If
                    ' Running out of characters before the last element leaves the name unchanged.
                    If j >= FileNames(i).Count AndAlso k <> FormatData.Count - 1 Then RtNames(i) = FileNames(i) : GoTo NextFile
                Next
                ' An open element at the end of the pattern runs to the end of the name. Its
                ' length is Count - StartPos + 1, so StartPos 3 in a 6-character name gives 4.
                If RepeatFirst Then
                    ReplaceArea(FormatData.Count - 1).Length = FileNames(i).Count - ReplaceArea(FormatData.Count - 1).StartPos + 1
                End If
                ' The output pieces are the ReplaceL3Format array built by GetFormatTypeReplace,
                ' in line-2 combo order.
                Strs = CType(NewData, ReplaceL3Format())
                For v = 0 To Strs.Count - 1
                    ' ComboIndex -1 appends the typed text. A separator (-2) has no Data and adds
                    ' nothing.
                    If Strs(v).ComboIndex < 0 Then
                        RtNames(i) &= DirectCast(Strs(v).Data, String)
                    Else
                        ' The function receives the text matched by the pattern element this
                        ' line-2 entry was listed under. One element can therefore feed several
                        ' outputs or none.
                        MatchStr = Mid(FileNames(i), ReplaceArea(Strs(v).ComboIndex).StartPos, ReplaceArea(Strs(v).ComboIndex).Length)
                        Try
                            RtNames(i) += CType(Strs(v).Data, FunctionWorker).DoWork(MatchStr)
                        Catch ex As Exception
                            MsgBox("执行应用模块：" & ex.Source & "时发生致命错误：" & vbCrLf & ex.Message & vbCrLf & "执行的工作即将中断！") : RtNames(i) = Nothing : GoTo Complete
                        End Try
                    End If
                Next : EndPos = ReplaceArea(ReplaceArea.Count - 1).StartPos + ReplaceArea(ReplaceArea.Count - 1).Length
                ' EndPos is the 1-based position just after the last element's span. Example: part
                ' "ab12cd", pattern [digit, digit], output typed "N". The scan fails at "a" and
                ' "b", then matches "1" at 3 and "2" at 4, so EndPos is 5. The result is "ab" &
                ' "N" & Mid(part, 5, 2) = "abNcd".
                RtNames(i) = Mid(FileNames(i), 1, ReplaceArea(0).StartPos - 1) & RtNames(i) & Mid(FileNames(i), EndPos, FileNames(i).Count - EndPos + 1)
            End If
' Only the first match in a part is replaced. After it, or after giving up, the scan moves to the
' next part.
NextFile:
        Next
' A normal finish and a failing function both arrive here, so FinishChange runs with whatever was
' built.
Complete: Owner.BeginInvoke(CompleteCallBack, Owner, RtNames)
    End Sub
    ''' <summary>
    ''' Format-match replacement, with the same arguments as Replace6. The pattern must match from
    ''' the first character and, unless it ends with an open element, must use up the whole name. A
    ''' failing element leaves the name unchanged instead of retrying further on. On success the
    ''' whole name is replaced by the output.
    ''' </summary>
    Private Sub Replace7(ByRef Owner As FormMain, ByRef FileNames() As String, ByVal NewData As Object,
                         ByVal FormatData() As ChooseData, ByVal CompleteCallBack As ModuleCommon.DoTmpChangeName)
        ' ReplaceArea, RtNames and the output step use the same layout as in Replace6.
        Dim RtNames(FileNames.Count - 1) As String : Dim i As Integer : Dim ReplaceArea(FormatData.Count - 1) As StrRange
        Dim RepeatFirst As Boolean = False : Dim MatchStr As String : Dim Strs() As ReplaceL3Format
        Dim j, count, v As Integer
        For i = 0 To FileNames.Count - 1
            ' Matching always starts at position 0 and is never restarted further on.
            j = 0 : RepeatFirst = False
            ' count plays the role that k has in Replace6.
            For count = 0 To FormatData.Count - 1
                If Not RepeatFirst Then
                    Select Case FormatData(count).Index
                        Case -1
                            MatchStr = DirectCast(FormatData(count).Data, String)
                            If MatchString(FileNames(i), j, MatchStr) Then
                                ReplaceArea(count) = New StrRange With {.StartPos = j + 1, .Length = MatchStr.Count}
                                j += MatchStr.Count
                            Else
                                ' Unlike Replace6, a failed literal keeps the part as it is
                                ' instead of retrying one character later.
                                RtNames(i) = FileNames(i) : GoTo NextFile
                            End If
                        Case 0
                            If IsChinese(FileNames(i)(j)) Then
                                ReplaceArea(count) = New StrRange With {.StartPos = j + 1, .Length = 1}
                            Else
                                RtNames(i) = FileNames(i) : GoTo NextFile
                            End If : j += 1
                        Case 1
                            If IsMatch(FileNames(i)(j), "0"c, "9"c) Then
                                ReplaceArea(count) = New StrRange With {.StartPos = j + 1, .Length = 1}
                            Else
                                RtNames(i) = FileNames(i) : GoTo NextFile
                            End If : j += 1
                        Case 2
                            If Not (IsMatch(FileNames(i)(j), "a"c, "z"c) OrElse IsMatch(FileNames(i)(j), "A"c, "Z"c)) Then RtNames(i) = FileNames(i) : GoTo NextFile
                            ReplaceArea(count) = New StrRange With {.StartPos = j + 1, .Length = 1} : j += 1
                        Case 3
                            MatchStr = GetSentence(FileNames(i), j)
                            If MatchStr <> "" Then
                                ReplaceArea(count) = New StrRange With {.StartPos = j + 1, .Length = MatchStr.Count}
                                j += MatchStr.Count
                            Else
                                RtNames(i) = FileNames(i) : GoTo NextFile
                            End If
                        Case 4
                            MatchStr = GetNum(FileNames(i), j)
                            If MatchStr <> "" Then
                                ReplaceArea(count) = New StrRange With {.StartPos = j + 1, .Length = MatchStr.Count}
                                j += MatchStr.Count
                            Else
                                RtNames(i) = FileNames(i) : GoTo NextFile
                            End If
                        Case 5
                            MatchStr = GetLetters(FileNames(i), j)
                            If MatchStr <> "" Then
                                ReplaceArea(count) = New StrRange With {.StartPos = j + 1, .Length = MatchStr.Count}
                                j += MatchStr.Count
                            Else
                                RtNames(i) = FileNames(i) : GoTo NextFile
                            End If
                        Case 6
                            ' The fixed count is taken without checking the characters. If it runs
                            ' past the end, the end-of-pattern checks below keep the part
                            ' unchanged.
                            ReplaceArea(count) = New StrRange With {.StartPos = j + 1, .Length = DirectCast(FormatData(count).Data, Integer)}
                            j += ReplaceArea(count).Length
                        Case 7
                            ReplaceArea(count) = New StrRange With {.StartPos = j + 1}
                            ' The open element takes at least one character, and the next element
                            ' is then searched for ahead, as in Replace6.
                            j += 1 : RepeatFirst = True
                    End Select
                Else
                    Do
                        ' Example: pattern [digit, any] on "1abc" puts element 0 at 1 and the open
                        ' element at StartPos 2. As the last element, the open one then gets
                        ' length 4 - 2 + 1 = 3 and covers "abc".
                        If j = FileNames(i).Count Then RtNames(i) = FileNames(i) : GoTo NextFile
                        Select Case FormatData(count).Index
                            Case 6
                                ReplaceArea(count) = New StrRange With {.StartPos = j + 1, .Length = DirectCast(FormatData(count).Data, Integer)}
                                j += ReplaceArea(count).Length : Exit Do
                            Case 7
                                ReplaceArea(count) = New StrRange With {.StartPos = j + 1}
                                ' Two open elements in a row give the first one length 1, as in
                                ' Replace6.
                                j += 1 : GoTo SetLength
                            Case -1
                                MatchStr = DirectCast(FormatData(count).Data, String)
                                If MatchString(FileNames(i), j, MatchStr) Then
                                    ReplaceArea(count) = New StrRange With {.StartPos = j + 1, .Length = MatchStr.Count}
                                    j += MatchStr.Count : Exit Do
                                Else
                                    j += 1
                                End If
                            Case 0
                                If IsChinese(FileNames(i)(j)) Then
                                    ReplaceArea(count) = New StrRange With {.StartPos = j + 1, .Length = 1}
                                    j += 1 : Exit Do
                                Else
                                    j += 1
                                End If
                            Case 1
                                If IsMatch(FileNames(i)(j), "0"c, "9"c) Then
                                    ReplaceArea(count) = New StrRange With {.StartPos = j + 1, .Length = 1}
                                    j += 1 : Exit Do
                                Else
                                    j += 1
                                End If
                            Case 2
                                If IsMatch(FileNames(i)(j), "a"c, "z"c) OrElse IsMatch(FileNames(i)(j), "A"c, "Z"c) Then
                                    ReplaceArea(count) = New StrRange With {.StartPos = j + 1, .Length = 1}
                                    j += 1 : Exit Do
                                Else
                                    j += 1
                                End If
                            Case 3
                                MatchStr = GetSentence(FileNames(i), j)
                                If MatchStr <> "" Then
                                    ReplaceArea(count) = New StrRange With {.StartPos = j + 1, .Length = MatchStr.Count}
                                    j += MatchStr.Count : Exit Do
                                Else
                                    j += 1
                                End If
                            Case 4
                                MatchStr = GetNum(FileNames(i), j)
                                If MatchStr <> "" Then
                                    ReplaceArea(count) = New StrRange With {.StartPos = j + 1, .Length = MatchStr.Count}
                                    j += MatchStr.Count : Exit Do
                                Else
                                    j += 1
                                End If
                            Case 5
                                MatchStr = GetLetters(FileNames(i), j)
                                If MatchStr <> "" Then
                                    ReplaceArea(count) = New StrRange With {.StartPos = j + 1, .Length = MatchStr.Count}
                                    j += MatchStr.Count : Exit Do
                                Else
                                    j += 1
                                End If
                            Case Else
                                Exit Do
                        End Select
                    Loop
                    ' Once the element after the open one has matched, RepeatFirst is cleared and
                    ' the following element must match right at j.
                    RepeatFirst = False
' The open element's length is the gap between its start and the start of the element just found.
SetLength:          ReplaceArea(count - 1).Length = ReplaceArea(count).StartPos - ReplaceArea(count - 1).StartPos
                End If
                ' Running out of characters before the last element leaves the name unchanged.
                If j >= FileNames(i).Count AndAlso count <> FormatData.Count - 1 Then RtNames(i) = FileNames(i) : GoTo NextFile
            Next
            ' A pattern that stops before the end keeps the part unchanged, while an open last
            ' element stretches to the end. Example: pattern [digit] on "12" matches "1" but
            ' leaves j at 1, not 2, so "12" is kept.
            If RepeatFirst Then
                ReplaceArea(FormatData.Count - 1).Length = FileNames(i).Count - ReplaceArea(FormatData.Count - 1).StartPos + 1
            ElseIf Not j = FileNames(i).Count Then
                RtNames(i) = FileNames(i) : GoTo NextFile
            End If
            ' No prefix or suffix is added back, because the match always starts at 1 and reaches
            ' the end of the name.
            Strs = CType(NewData, ReplaceL3Format())
            For v = 0 To Strs.Count - 1
                If Strs(v).ComboIndex < 0 Then
                    RtNames(i) &= DirectCast(Strs(v).Data, String)
                Else
                    ' Each function piece gets the span of the element it was listed under. Since
                    ' the match covers the whole part, these outputs alone form the new part.
                    MatchStr = Mid(FileNames(i), ReplaceArea(Strs(v).ComboIndex).StartPos, ReplaceArea(Strs(v).ComboIndex).Length)
                    Try
                        RtNames(i) += CType(Strs(v).Data, FunctionWorker).DoWork(MatchStr)
                    Catch ex As Exception
                        MsgBox("执行应用模块：" & ex.Source & "时发生致命错误：" & vbCrLf & ex.Message & vbCrLf & "执行的工作即将中断！") : RtNames(i) = Nothing : GoTo Complete
                    End Try
                End If
            Next
NextFile:
        Next
Complete: Owner.BeginInvoke(CompleteCallBack, Owner, RtNames)
    End Sub
    ''' <summary>
    ''' Replaces the part chosen by a range function. The output pieces are built from that part and
    ''' placed between the untouched prefix and suffix. Names where either position is below 1 are
    ''' skipped and their entry stays Nothing.
    ''' </summary>
    Private Sub ReplaceElse(ByRef Owner As FormMain, ByRef FileNames() As String, ByVal SelectRange As FunctionWorker,
                            ByVal NewData() As ChooseData, ByVal CompleteCallBack As ModuleCommon.DoTmpChangeName)
        ' FileNames here are already the parts cut by ReplaceRangeWorker. SelectRange cuts a
        ' second range inside each part, and TmpChanging later puts the result back into the item
        ' text, so two nested ranges are involved.
        Dim RtNames(FileNames.Count - 1) As String : Dim NowName As String : Dim i As Integer : Dim StartEndPos() As Integer
        For i = 0 To FileNames.Count - 1 : StartEndPos = CType(SelectRange.DoWork(FileNames(i)), Integer())
            If StartEndPos(0) >= 1 AndAlso StartEndPos(1) >= 1 Then
                ' Example: part "abcdef", range {2, 4}, one typed piece "X". The middle is "bcd",
                ' the prefix is "a" and the suffix is Mid(part, 5, 2) = "ef", giving "aXef".
                NowName = Mid(FileNames(i), StartEndPos(0), StartEndPos(1) - StartEndPos(0) + 1)
                For Each NewF As ChooseData In NewData
                    Select Case NewF.Index
                        Case -1
                            RtNames(i) &= DirectCast(NewF.Data, String)
                        Case Else
                            Try
                                ' Every function piece receives the same middle text, NowName, and
                                ' results are joined in piece order.
                                RtNames(i) &= DirectCast(CType(NewF.Data, FunctionWorker).DoWork(NowName), String)
                            Catch ex As Exception
                                ' The batch ends here; this name's part built so far is dropped.
                                MsgBox("执行应用模块：" & ex.Source & "时发生致命错误：" & vbCrLf & ex.Message & vbCrLf & "执行的工作即将中断！") : RtNames(i) = Nothing : GoTo Complete
                            End Try
                    End Select
                Next : RtNames(i) = Mid(FileNames(i), 1, StartEndPos(0) - 1) & RtNames(i) & Mid(FileNames(i), StartEndPos(1) + 1, FileNames(i).Count - StartEndPos(1))
            End If
        Next
Complete: Owner.BeginInvoke(CompleteCallBack, Owner, RtNames)
    End Sub

    ''' <summary>
    ''' Runs on the form's thread through Owner.BeginInvoke. The names are only shown in the list at
    ''' this point; enabling ButtonSaveChange lets them be saved afterwards.
    ''' </summary>
    Private Sub FinishChange(ByRef Owner As FormMain, ByRef RtNames() As String)
        ' TmpChanging runs before the form is enabled again, so the list already shows the new
        ' names when the user can act.
        TmpChanging(Owner, RtNames) : SetFormState(Owner, True) : Owner.ButtonSaveChange.Enabled = True
    End Sub
    ''' <summary>
    ''' Writes the preview back into the list. Each result replaces only the part the range worker
    ''' selects in the item's current text. Example: a 13-character text with range {1, 9} becomes
    ''' the result &amp; Mid(text, 10, 4).
    ''' </summary>
    Private Sub TmpChanging(ByRef Owner As FormMain, ByRef RtNames() As String)
        With Owner.ListFiles : Dim count As New Integer : Dim StartEndPos() As Integer
            ' The RadioFile branches run identical code with ReplaceRangeWorker. Only Check
            ' matters here, choosing CheckedItems or SelectedItems, and it must pick the same
            ' collection GetFileNames used so that RtNames lines up.
            If Owner.Check.Checked Then
                If Owner.RadioFile.Checked Then
                    Dim LVI As ListViewItem
                    For Each LVI In .CheckedItems
                        ' The range is worked out again from the current text with the stored
                        ' worker. It gives the span used by GetFileNames as long as the text has
                        ' not changed since.
                        StartEndPos = CType(ReplaceRangeWorker.DoWork(LVI.Text), Integer())
                        ' Items whose range is empty or runs past the text, or whose result is
                        ' Nothing (skipped or not reached), keep their text. count still advances,
                        ' so later results stay paired with their items.
                        If StartEndPos(1) - StartEndPos(0) + 1 >= 1 AndAlso LVI.Text.Count >= StartEndPos(1) AndAlso RtNames(count) IsNot Nothing Then
                            ' The result may be longer or shorter than the span it replaces. The
                            ' prefix and suffix are both taken from the old text before the
                            ' assignment.
                            LVI.Text = Mid(LVI.Text, 1, StartEndPos(0) - 1) & RtNames(count) & Mid(LVI.Text, StartEndPos(1) + 1, LVI.Text.Count - StartEndPos(1))
                        End If : count += 1
                    Next
                Else
                    Dim LVI As ListViewItem
                    For Each LVI In .CheckedItems
                        StartEndPos = CType(ReplaceRangeWorker.DoWork(LVI.Text), Integer())
                        ' Same splice as the file branch; count advances in step with
                        ' CheckedItems.
                        If StartEndPos(1) - StartEndPos(0) + 1 >= 1 AndAlso LVI.Text.Count >= StartEndPos(1) AndAlso RtNames(count) IsNot Nothing Then
                            LVI.Text = Mid(LVI.Text, 1, StartEndPos(0) - 1) & RtNames(count) & Mid(LVI.Text, StartEndPos(1) + 1, LVI.Text.Count - StartEndPos(1))
                        End If : count += 1
                    Next
                End If
            Else
                If Owner.RadioFile.Checked Then
                    Dim LVI As ListViewItem
                    For Each LVI In .SelectedItems
                        StartEndPos = CType(ReplaceRangeWorker.DoWork(LVI.Text), Integer())
                        ' Selected-items branch; the pairing depends on SelectedItems having the
                        ' same order as when GetFileNames ran.
                        If StartEndPos(1) - StartEndPos(0) + 1 >= 1 AndAlso LVI.Text.Count >= StartEndPos(1) AndAlso RtNames(count) IsNot Nothing Then
                            LVI.Text = Mid(LVI.Text, 1, StartEndPos(0) - 1) & RtNames(count) & Mid(LVI.Text, StartEndPos(1) + 1, LVI.Text.Count - StartEndPos(1))
                        End If : count += 1
                    Next
                Else
                    Dim LVI As ListViewItem
                    For Each LVI In .SelectedItems
                        StartEndPos = CType(ReplaceRangeWorker.DoWork(LVI.Text), Integer())
                        ' Same splice for the selected items in folder mode.
                        If StartEndPos(1) - StartEndPos(0) + 1 >= 1 AndAlso LVI.Text.Count >= StartEndPos(1) AndAlso RtNames(count) IsNot Nothing Then
                            LVI.Text = Mid(LVI.Text, 1, StartEndPos(0) - 1) & RtNames(count) & Mid(LVI.Text, StartEndPos(1) + 1, LVI.Text.Count - StartEndPos(1))
                        End If : count += 1
                    Next
                End If
            End If
        End With
    End Sub
End Module
