' Extracts part of a string between a start position and an end position, each worked out from one
' of two ChooseData rules. A rule can be a fixed number, the string length, a formula applied to
' the length, or the first or last character matching a condition, optionally passed through a
' formula. The constructor builds a CodeBlocks formula for each rule that needs one. GetExtractPos
' turns a rule into a 1-based position, with 0 meaning not found. DoExtractStr and GetExtractRange
' both depend on it.
Imports SLBasicFunction.BasicFunction
Friend Class StrExtract
    ''' <summary>
    ''' Slot 0 serves the start rule and slot 1 the end rule; a slot is filled only for rule Index
    ''' 2, 4 or 6, the same cases in which GetExtractPos reads it.
    ''' </summary>
    Private MathFunction(1) As CodeBlocks
    ''' <summary>
    ''' GetExtractPos reads entries 0 and 1, so the array needs at least two entries.
    ''' </summary>
    Private SpInf() As PluginShared.ChooseData
    ''' <summary>
    ''' For Index 2 the whole Data is the formula source; for Index 4 and 6, Data(1) is the formula
    ''' and Data(0) is the search rule that GetExtractPos reads.
    ''' </summary>
    Friend Sub New(ByVal ExtractInf() As PluginShared.ChooseData)
        For Ind As Integer = 0 To 1
            If ExtractInf(Ind).Index = 2 Then
                MathFunction(Ind) = New CodeBlocks(ExtractInf(Ind).Data, 0)
            ElseIf ExtractInf(Ind).Index = 4 OrElse ExtractInf(Ind).Index = 6 Then
                MathFunction(Ind) = New CodeBlocks(ExtractInf(Ind).Data(1), 0)
            End If
        Next
        ' Array assignment keeps a reference to the caller's array, but MathFunction is not
        ' rebuilt if the caller changes it later.
        SpInf = ExtractInf
    End Sub
    ''' <summary>
    ''' Returns "" when either position is below 1, the end comes before the start, or the end is
    ''' past the string; for example, "abcdef" with positions 2 and 4 gives Mid("abcdef", 2, 3) =
    ''' "bcd".
    ''' </summary>
    Friend Function DoExtractStr(ByRef Str As String) As String
        Dim BPos As Integer = GetExtractPos(Str, 0), EPos As Integer = GetExtractPos(Str, 1)
        If BPos < 1 OrElse EPos < 1 Then Return ""
        Dim ExtractCount As Integer = EPos - BPos + 1
        If ExtractCount < 1 Then Return ""
        ' A start past the end of the string is caught here too, because the earlier check already
        ' forces EPos to be at least BPos.
        If Str.Count < EPos Then Return "" Else Return Mid(Str, BPos, ExtractCount)
    End Function
    ''' <summary>
    ''' Returns {start, end}; any invalid pair becomes {1, 0}, an empty range whose length end -
    ''' start + 1 is 0.
    ''' </summary>
    Friend Function GetExtractRange(ByRef Str As String) As Integer()
        Dim ExtractRange(1) As Integer
        ExtractRange(0) = GetExtractPos(Str, 0)
        ExtractRange(1) = GetExtractPos(Str, 1)
        If ExtractRange(0) < 1 OrElse ExtractRange(1) < 1 OrElse ExtractRange(1) - ExtractRange(0) + 1 < 1 OrElse _
           ExtractRange(0) > Str.Count OrElse ExtractRange(1) > Str.Count Then
            ExtractRange(0) = 1
            ExtractRange(1) = 0
        End If
        Return ExtractRange
    End Function
    ''' <summary>
    ''' Ind 0 resolves the start rule and Ind 1 the end rule; each search converts the 0-based loop
    ''' index A into a 1-based position with A + 1 so the result fits Mid.
    ''' </summary>
    Private Function GetExtractPos(ByRef Str As String, ByVal Ind As Integer) As Integer
        Select Case SpInf(Ind).Index
            Case 0
                ' Integer.Parse throws on text that is not a whole number.
                Return Integer.Parse(CStr(SpInf(Ind).Data))
            Case 1
                Return Str.Count
            Case 2
                ' The formula receives the string length as its input.
                Return MathFunction(Ind).DoWork(Str.Count)
            Case 3
                With SpInf(Ind).Data
                    Select Case .Index
                        ' Sub-index -1 checks a text pattern with MatchString at each offset, so
                        ' the position returned is where the match starts.
                        Case -1
                            For A As Integer = 0 To Str.Count - 1
                                If MatchString(Str, A, .Data) Then Return A + 1
                            Next
                        ' Sub-index 0 uses IsChinese, 1 the "0" to "9" range and 2 the ASCII
                        ' letter ranges; any other sub-index finds nothing.
                        Case 0
                            For A As Integer = 0 To Str.Count - 1
                                If IsChinese(Str(A)) Then Return A + 1
                            Next
                        Case 1
                            For A As Integer = 0 To Str.Count - 1
                                If IsMatch(Str(A), "0"c, "9"c) Then Return A + 1
                            Next
                        Case 2
                            For A As Integer = 0 To Str.Count - 1
                                If IsMatch(Str(A), "a"c, "z"c) OrElse IsMatch(Str(A), "A"c, "Z"c) Then Return A + 1
                            Next
                    End Select
                End With
            Case 4
                ' B stays 0 as a not-found marker, so the formula never runs on a search that
                ' failed.
                Dim B As Integer = 0
                Select Case SpInf(Ind).Data(0).Index
                    Case -1
                        For A As Integer = 0 To Str.Count - 1
                            If MatchString(Str, A, CType(SpInf(Ind).Data(0), PluginShared.ChooseData).Data) Then
                                B = A + 1
                                Exit For
                            End If
                        Next
                    Case 0
                        For A As Integer = 0 To Str.Count - 1
                            If IsChinese(Str(A)) Then
                                B = A + 1
                                Exit For
                            End If
                        Next
                    Case 1
                        For A As Integer = 0 To Str.Count - 1
                            If IsMatch(Str(A), "0"c, "9"c) Then
                                B = A + 1
                                Exit For
                            End If
                        Next
                    Case 2
                        For A As Integer = 0 To Str.Count - 1
                            If IsMatch(Str(A), "a"c, "z"c) OrElse IsMatch(Str(A), "A"c, "Z"c) Then
                                B = A + 1
                                Exit For
                            End If
                        Next
                End Select
                If B = 0 Then Return 0
                ' For example, a digit search on "ab12" first hits A = 2, so B = 3 and the result
                ' is DoWork(3).
                Return MathFunction(Ind).DoWork(B)
            Case 5
                With SpInf(Ind).Data
                    Select Case .Index
                        Case -1
                            ' Cases 5 and 6 repeat cases 3 and 4 but scan from the end, so they
                            ' find the last match instead of the first.
                            For A As Integer = Str.Count - 1 To 0 Step -1
                                If MatchString(Str, A, .Data) Then Return A + 1
                            Next
                        Case 0
                            For A As Integer = Str.Count - 1 To 0 Step -1
                                If IsChinese(Str(A)) Then Return A + 1
                            Next
                        Case 1
                            For A As Integer = Str.Count - 1 To 0 Step -1
                                If IsMatch(Str(A), "0"c, "9"c) Then Return A + 1
                            Next
                        Case 2
                            For A As Integer = Str.Count - 1 To 0 Step -1
                                If IsMatch(Str(A), "a"c, "z"c) OrElse IsMatch(Str(A), "A"c, "Z"c) Then Return A + 1
                            Next
                    End Select
                End With
            Case 6
                Dim B As Integer = 0
                Select Case SpInf(Ind).Data(0).Index
                    Case -1
                        For A As Integer = Str.Count - 1 To 0 Step -1
                            If MatchString(Str, A, CType(SpInf(Ind).Data(0), PluginShared.ChooseData).Data) Then
                                B = A + 1
                                Exit For
                            End If
                        Next
                    Case 0
                        For A As Integer = Str.Count - 1 To 0 Step -1
                            If IsChinese(Str(A)) Then
                                B = A + 1
                                Exit For
                            End If
                        Next
                    Case 1
                        For A As Integer = Str.Count - 1 To 0 Step -1
                            If IsMatch(Str(A), "0"c, "9"c) Then
                                B = A + 1
                                Exit For
                            End If
                        Next
                    Case 2
                        For A As Integer = Str.Count - 1 To 0 Step -1
                            If IsMatch(Str(A), "a"c, "z"c) OrElse IsMatch(Str(A), "A"c, "Z"c) Then
                                B = A + 1
                                Exit For
                            End If
                        Next
                End Select
                If B = 0 Then Return 0
                Return MathFunction(Ind).DoWork(B)
        End Select
        ' Reached for an unknown Index or a search that found nothing; callers treat any value
        ' below 1 as invalid.
        Return 0
    End Function
End Class
