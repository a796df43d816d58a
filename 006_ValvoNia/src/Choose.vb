' Decides whether a file name satisfies a list of ChooseData checks, each chosen by its Index: -1
' literal text, 0 Chinese character, 1 letter a–z or A–Z, 2 digit, 3 custom character range, 4
' numeric value range. MatchAnd treats the checks as independent and unordered, and passes when
' each one succeeds at some position of the name. MatchConnect treats them as a sequence that must
' match back to back from a given position. The character tests and the text and number matching
' come from the imported BasicFunction helpers.
Imports SLBasicFunction.BasicFunction


Friend Module Choose

    ''' <summary>
    ''' 进行所有内置检查的匹配运行
    ''' </summary>
    ''' <param name="FileName">文件名</param>
    ''' <param name="Data">检查设置集合</param>
    ''' <returns>文件名符合所有检查标准时返回True，反之则返回False</returns>
    Friend Function MatchAnd(ByRef FileName As String, ByRef Data() As ChooseData) As Boolean
        ' Once a check is ticked it is skipped, so the order of the checks does not matter and
        ' each needs only one matching position.
        Dim TickedFlag(0 To Data.Count - 1) As Boolean      '匹配的检查已完成标志
        ' One flag per check, set at the first digit of a run and cleared by the next non-digit,
        ' so a number-range check calls MatchNum only at the start of a digit run, never in its
        ' middle.
        Dim ConnectNumPass(0 To Data.Count - 1) As Boolean
        ' Tries every still-unticked check at each position; e.g. checks {text "ab", digit} on
        ' "x1ab" tick the digit at i=1 and the text at i=2.
        For i As Integer = 0 To FileName.Count - 1
            For j As Integer = 0 To TickedFlag.Count - 1
                If TickedFlag(j) = False Then
                    Select Case Data(j).Index
                        Case -1 '文本
                            If MatchString(FileName, i, Data(j).Data) Then
                                TickedFlag(j) = True
                                ' Continue For moves on to the next check j at the same position,
                                ' not to the next character.
                                Continue For
                            End If
                        Case 0 '中文
                            If IsChinese(FileName(i)) Then
                                TickedFlag(j) = True
                                Continue For
                            End If
                        Case 1 '字母
                            If IsMatch(FileName(i), "a"c, "z"c) _
                               OrElse IsMatch(FileName(i), "A"c, "Z"c) Then
                                TickedFlag(j) = True
                                Continue For
                            End If
                        Case 2 '数字
                            If IsMatch(FileName(i), "0"c, "9"c) Then
                                TickedFlag(j) = True
                                Continue For
                            End If
                        Case 3 '自定义字符范围
                            If IsMatch(FileName(i), Data(j).Data.Data(0), Data(j).Data.Data(1)) Then
                                TickedFlag(j) = True
                                Continue For
                            End If


                        Case 4 '数值范围
                            If IsMatch(FileName(i), "0"c, "9"c) Then
                                ' If MatchNum rejects the run starting here, this check is tried
                                ' again only at the first digit of a later run.
                                If Not ConnectNumPass(j) Then
                                    ConnectNumPass(j) = True
                                    If MatchNum(FileName, i, Data(j).Data.Data(0), Data(j).Data.Data(1)) Then
                                        TickedFlag(j) = True
                                        Continue For
                                    End If
                                End If
                            Else
                                ConnectNumPass(j) = False
                            End If
                    End Select
                End If
            Next
        Next
        ' An empty name with at least one check fails, because no flag is ever set.
        If IsAllTick(TickedFlag) Then Return True
        Return False
    End Function


    ''' <summary>
    ''' 判断所有的检查是否都已通过
    ''' </summary>
    ''' <param name="Correct">通过标志集合</param>
    ''' <returns>当所有检查都已通过时，返回True；否则返回False</returns>
    Private Function IsAllTick(ByRef Correct() As Boolean) As Boolean
        ' Stops at the first unticked flag; an empty flag array, from an empty Data, yields True.
        For Each element As Boolean In Correct
            If element = False Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' 将所有检查标记为已通过
    ''' </summary>
    ''' <param name="Correct">通过标志集合</param>
    Private Sub AllTick(ByRef Correct() As Boolean)
        For i As Integer = 0 To Correct.Count - 1
            Correct(i) = True
        Next
    End Sub

    ''' <summary>
    ''' 进行所有内置检查的匹配运行
    ''' </summary>
    ''' <param name="FileName">文件名</param>
    ''' <param name="pos">运行检查的起始字索引</param>
    ''' <param name="Data">检查设置集合</param>
    ''' <returns>文件名符合所有检查标准时返回True，反之则返回False</returns>
    Friend Function MatchConnect(ByRef FileName As String, ByVal pos As Integer, ByRef Data() As ChooseData) As Boolean
        ' pos is ByVal, so advancing it across the checks never moves the caller's position.
        Dim NumRet As Decimal
        Dim NumStr As String
        Dim ProcessedPos As Integer
        Dim TextStartPos As Integer
        ' Each check starts where the previous one ended; characters after the last check are not
        ' examined, so this is a prefix match from pos.
        For j As Integer = 0 To Data.Count - 1
            ' A check that would start at the end of the name fails the whole match; an empty Data
            ' returns True.
            If FileName.Count = pos Then Return False
            Select Case Data(j).Index
                Case -1 '文本
                    TextStartPos = pos
                    ' A completed For leaves pos one past the last compared index, where the next
                    ' check starts; e.g. pos 3 with text "ab" compares indexes 3 and 4 and leaves
                    ' pos at 5.
                    For pos = TextStartPos To CStr(Data(j).Data).Count + TextStartPos - 1
                        If FileName.Count = pos Then Return False
                        If FileName(pos) <> Data(j).Data(pos - TextStartPos) Then Return False
                    Next
                Case 0 '中文
                    If Not IsChinese(FileName(pos)) Then Return False
                    pos += 1
                Case 1 '字母
                    If Not (IsMatch(FileName(pos), "a"c, "z"c) _
                               Or IsMatch(FileName(pos), "A"c, "Z"c)) Then Return False
                    pos += 1
                Case 2 '数字
                    If Not IsMatch(FileName(pos), "0"c, "9"c) Then Return False
                    pos += 1
                Case 3 '自定义字符范围
                    If Not IsMatch(FileName(pos), Data(j).Data.Data(0), Data(j).Data.Data(1)) Then Return False
                    pos += 1


                Case 4 '数值范围
                    NumStr = ""
                    ProcessedPos = pos
                    ' Exit For leaves pos on the first non-digit; reaching the end leaves pos
                    ' equal to the length, so any following check fails the end test.
                    For pos = ProcessedPos To FileName.Count - 1
                        If IsMatch(FileName(pos), "0"c, "9"c) Then
                            NumStr &= FileName(pos)
                        Else
                            Exit For
                        End If
                    Next
                    If NumStr = "" Then Return False
                    ' The implicit conversion drops leading zeros ("007" is 7), and a run too long
                    ' for Decimal raises an error; the bounds are inclusive.
                    NumRet = NumStr
                    If NumRet < Data(j).Data.Data(0) Then Return False
                    If NumRet > Data(j).Data.Data(1) Then Return False
            End Select
        Next
        Return True
    End Function

End Module
