' Provides four batch operations on text files: merging several files into one, compressing text
' by removing characters in code ranges, format or regular-expression matches and surplus spaces
' or blank lines, converting to another encoding, and splitting into parts. All four classes share
' the same shape: descriptive constants, a ReportProgress event raised once per file with a
' percentage, a two-argument constructor, HandlingFunction_Content taking the file paths, and a
' shared SetParameter that obtains settings. The compress, convert and split constructors cast
' Parameter to their settings object, which every later step reads. Each file is read whole into a
' string, changed in memory and written to a path from GetNewName, and the settings decide whether
' the source is then deleted or replaced. Compression runs its passes in a fixed order, removal
' first and spaces second, each pass handing its result to the next through TheTxt and TheLen.
Imports SLBasicFunction

Public Class TXTCombineSLFunction

#Region "函数基本框架部分"

    Public Const FunctionName As String = "文本合并"
    Public Const HandleType As Integer = 3
    Public Const HandleTarget As Integer = 1
    Public Const HandleOption As Integer = 0
    Public Const PriorityLevel As Integer = 180
    Public Const ImagePath As String = "FunctionImages\SLTXTCombine.png"
    Public Const Group As String = "文字处理"
    Public Const ExtensionName As String = "txt"
    Public Const Description As String = "对制定目录进行文本合并操作，以便于浏览"
    Public Const RequireFileNames As Boolean = True
    Public Event ReportProgress(ByVal Progress As Integer, ByVal ProgressInfo As String)

    ''' <summary>
    ''' Merging takes no settings, so both arguments are ignored and SetParameter returns Nothing.
    ''' </summary>
    Public Sub New(ByVal Parameter As Object, ByVal OptionParameter As Object)
    End Sub

#End Region

    Public Sub HandlingFunction_Content(ByVal FileNames() As String)
        Dim Count As Integer = 0 ''计数，用于显示转换进度

        Dim Strr As String = "" ''储存待写入的所有字符串

        '开始遍历所有的文件
        For Each i As String In FileNames
            Count += 1 '计数加一
            ' Count is raised before reporting, so three files report 33, 67 and 100; an empty
            ' array skips the loop, so the division by a zero count never runs.
            RaiseEvent ReportProgress(CInt(Count / FileNames.Count * 100), "正在处理：" & i)
            ' Files are joined in array order with nothing inserted between them, each decoded
            ' with Encoding.Default whatever its actual encoding.
            Strr &= System.IO.File.ReadAllText(i, System.Text.Encoding.Default) '将文件内容读取且附加到 Strr 上
        Next

        ' With no files there is no path to build a name from, so nothing is written, though the
        ' delete prompt below still appears.
        If FileNames.Count > 0 Then
            '获取 Txt 文件名
            Dim OP As String = BasicFunction.GetP(FileNames(0), "\") & "\" & BasicFunction.GetM(BasicFunction.GetP(FileNames(0), "\"), "\") & ".txt"
            ' The output name comes from the first file's path through BasicFunction.GetP and GetM
            ' plus a .txt extension, then passes through GetNewName.
            System.IO.File.WriteAllText(GetNewName(OP), Strr, System.Text.Encoding.Default) '修改 Txt 文件
        End If

        ' The prompt blocks until answered; Yes deletes every source file and keeps the merged
        ' file.
        If MsgBox("操作已完成，是否删除原文件？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            For Each i As String In FileNames
                System.IO.File.Delete(i)
            Next
        End If
    End Sub

    Public Shared Function SetParameter(ByVal PreviosParameter As Object) As Object
        Return Nothing
    End Function
End Class

Public Class TXTCompressSLFunction

#Region "函数基本框架部分"

    Public Const FunctionName As String = "文本压缩"
    Public Const HandleType As Integer = 3
    Public Const HandleTarget As Integer = 1
    Public Const HandleOption As Integer = 1
    Public Const PriorityLevel As Integer = 200
    Public Const ImagePath As String = "FunctionImages\SLTXTCompress.png"
    Public Const Group As String = "文字处理"
    Public Const ExtensionName As String = "txt"
    Public Const Description As String = "对文本进行去空格处理，方便在移动设备上存放和查看"
    Public Const RequireFileNames As Boolean = True
    Public Event ReportProgress(ByVal Progress As Integer, ByVal ProgressInfo As String)

    ''' <summary>
    ''' Set once in the constructor and read for every file; Parameter must be a TXTCompressInf, or
    ''' CType throws.
    ''' </summary>
    Private CompressInf As TXTCompressInf

    Public Sub New(ByVal Parameter As Object, ByVal OptionParameter As Object)
        CompressInf = CType(Parameter, TXTCompressInf)
    End Sub

#End Region
    Public Sub HandlingFunction_Content(ByVal FileNames() As String)
        Dim Count As Integer = 0 ''计数，用于显示转换进度
        ' Pos is the read index shared by every pass; when a pass skips a matched span it adds the
        ' span length minus one, because For adds one more.
        Dim Pos As Integer ''内存变量，其作用下文叙述
        Count = 0

        '开始遍历所有的文件
        For Each i As String In FileNames
            ' Count is raised only after the file is saved, so the first file reports 0% and the
            ' last (n-1)/n, e.g. 75% for four files.
            RaiseEvent ReportProgress(CInt(Count / FileNames.Count * 100), "正在处理：" & i)

            Dim TheTxt As String = System.IO.File.ReadAllText(i, System.Text.Encoding.Default) '提取 Txt 的全部内容
            ' TheLen is reset after each pass, because later passes size their buffers and bound
            ' their loops with it.
            Dim TheLen As Integer = TheTxt.Count

            '判断是否为去除冗余
            If CompressInf.CheckRedundance Then
                Select Case CompressInf.RedundanceInfo.Index
                    Case 0

                        ' Each filter pass copies kept characters into C, sized to the input since
                        ' output can only shrink, with J counting them; ReDim Preserve C(J - 1)
                        ' then trims it, leaving an empty array when J is 0.
                        Dim C(TheLen - 1) As Char, J As Integer = 0

                        '遍历所有的字符串进行处理
                        For Pos = 0 To TheLen - 1
                            ' A character is copied only when AscMatch is False for all four
                            ' ranges; the ranges leave out 10 and 13, the line feed and carriage
                            ' return codes.
                            If AscMatch(TheTxt(Pos), 0, 9) = False Then
                                If AscMatch(TheTxt(Pos), 11, 12) = False Then
                                    If AscMatch(TheTxt(Pos), 14, 31) = False Then
                                        If AscMatch(TheTxt(Pos), 127, 255) = False Then
                                            C(J) = TheTxt(Pos)
                                            J += 1
                                        End If
                                    End If
                                End If
                            End If
                        Next

                        ReDim Preserve C(J - 1)
                        TheTxt = New String(C)
                        TheLen = J

                    Case 1 '为 1 数值的话，表示是字符串格式

                        Dim C(TheLen - 1) As Char, J As Integer = 0

                        '遍历所有的字符串进行处理
                        If CompressInf.SearchLimit > -1 Then
                            For Pos = 0 To TheLen - 1
                                ' RedundanceInfo.Data must hold a ChooseData array in this mode,
                                ' or CType throws.
                                Dim Data() As ChooseData = CType(CompressInf.RedundanceInfo.Data, ChooseData())
                                Dim CombineLen As Integer = GetFormatLength(TheTxt, TheLen, Pos, Data, CompressInf.SearchLimit)
                                If CombineLen > 0 Then
                                    Pos += CombineLen - 1 'While 循环最终i还会加1，所以要减1
                                Else
                                    C(J) = TheTxt(Pos)
                                    J += 1
                                End If
                            Next
                        Else
                            For Pos = 0 To TheLen - 1
                                Dim Data() As ChooseData = CType(CompressInf.RedundanceInfo.Data, ChooseData())
                                Dim CombineLen As Integer = GetFormatLength(TheTxt, TheLen, Pos, Data)
                                If CombineLen > 0 Then
                                    Pos += CombineLen - 1 'While 循环最终i还会加1，所以要减1
                                Else
                                    C(J) = TheTxt(Pos)
                                    J += 1
                                End If
                            Next
                        End If
                        ReDim Preserve C(J - 1)
                        TheTxt = New String(C)
                        TheLen = J

                    Case 2 '为 2 数值的话，表示是正则表达式

                        ' In this mode RedundanceInfo.Data holds the pattern string, and every
                        ' match is removed from the text.
                        Dim Reg As New System.Text.RegularExpressions.Regex(CType(CompressInf.RedundanceInfo.Data, String))

                        Dim ResultC As System.Text.RegularExpressions.MatchCollection = Reg.Matches(TheTxt)

                        ' With no match the text and TheLen are left unchanged.
                        If ResultC.Count > 0 Then
                            Dim TheOne As String = ""

                            ' Mid is 1-based: this takes the text before the first match, and each
                            ' later piece starts just after a match. For "ab12cd34ef" and \d+,
                            ' matches at 2 and 6 of length 2 give "ab", Mid(5, 2) = "cd" and
                            ' Mid(9, 2) = "ef", so "abcdef".
                            TheOne &= Mid(TheTxt, 1, ResultC(0).Index)

                            For Pos = 0 To ResultC.Count - 2
                                TheOne &= Mid(TheTxt, ResultC(Pos).Index + ResultC(Pos).Length + 1, ResultC(Pos + 1).Index - ResultC(Pos).Index - ResultC(Pos).Length)
                            Next

                            TheOne &= Mid(TheTxt, ResultC(ResultC.Count - 1).Index + ResultC(ResultC.Count - 1).Length + 1, TheLen - ResultC(ResultC.Count - 1).Index - ResultC(ResultC.Count - 1).Length)

                            TheTxt = TheOne
                            TheOne = New String("")
                            TheLen = TheTxt.Count
                        End If

                End Select
            End If

            '判断是否去掉空格
            If CompressInf.CheckSpace Then
                '空格处理部分~~~~~~~~~~~~~
                If CompressInf.OnlyCheckEnd Then
                    '如果只处理末尾，则只判断前面是否是 Space 字符，是则直接进行删除
                    Dim C(TheLen - 1) As Char, J As Integer = 0
                    ' MathEndParagraph sorts each position: positive means that many spaces run to
                    ' a carriage return or the end and are dropped, negative means spaces followed
                    ' by other text, copied back, and zero means an ordinary character.
                    Dim Flag As Integer
                    For Pos = 0 To TheLen - 1
                        '遍历字符串的每一个元素，顺带判断是否有回车换行符
                        Flag = MathEndParagraph(TheTxt, TheLen, Pos)
                        If Flag > 0 Then
                            ' For "ab  " followed by CrLf, Flag at Pos 2 is 2, so Pos becomes 3
                            ' and Next lands on the carriage return.
                            Pos += Flag - 1
                        ElseIf Flag < 0 Then
                            ' After the loop J sits one past the last space written, so it has
                            ' advanced by -Flag; for "a  b" at Pos 1 Flag is -2, two spaces are
                            ' written and Pos moves to 2, then to "b".
                            For J = J To J - Flag - 1
                                C(J) = " "
                            Next
                            Pos += -Flag - 1
                        Else
                            C(J) = TheTxt(Pos)
                            J += 1
                        End If
                    Next
                    ReDim Preserve C(J - 1)
                    TheTxt = New String(C)
                    TheLen = J
                Else
                    ' C starts at the input length; only the branches that pad indentation to
                    ' SpaceCount can outgrow it, so only they enlarge C and track its size in
                    ' LimitLen.
                    Dim C(TheLen - 1) As Char, J As Integer = 0
                    Dim LimitLen As Integer = TheLen
                    Dim isIncAuto As Boolean = False
                    Dim Flag As Integer
                    If CompressInf.HandleSpaceLine Then
                        '合并多余空行
                        If CompressInf.HandleStartSpace Then
                            '填充起始空行
                            For Pos = 0 To TheTxt.Count - 1

                                ' MathStartParagraph returns 0 unless Pos is a carriage return;
                                ' otherwise 2 for a break followed by text, 2 plus the indentation
                                ' when spaces precede text, and minus the span length for a line
                                ' that is blank or only spaces up to the next carriage return or
                                ' the end.
                                Flag = MathStartParagraph(TheTxt, TheLen, Pos)

                                ' Indentation is replaced by exactly SpaceCount spaces whatever
                                ' its original width, and Pos skips the break and the old spaces.
                                If Flag > 2 Then

                                    ' SpaceCount can exceed the indentation it replaces. C and
                                    ' LimitLen grow together by SpaceCount + 300 when the break,
                                    ' the spaces and the rest of the text might not fit.
                                    If J + CompressInf.SpaceCount + TheLen - Pos > LimitLen Then
                                        ReDim Preserve C(LimitLen + CompressInf.SpaceCount + 299)
                                        LimitLen += CompressInf.SpaceCount + 300
                                    End If

                                    C(J) = ControlChars.Cr
                                    C(J + 1) = ControlChars.Lf
                                    J += 2

                                    ' J ends one past the last space, so it advances by
                                    ' SpaceCount.
                                    For J = J To J + CompressInf.SpaceCount - 1
                                        C(J) = " "
                                    Next
                                    Pos += Flag - 1

                                ElseIf Flag = 2 Then

                                    C(J) = ControlChars.Cr
                                    C(J + 1) = ControlChars.Lf

                                    J += 2
                                    ' Pos += 1 steps over the line feed, since MathStartParagraph
                                    ' also treats the break as two characters.
                                    Pos += 1
                                ElseIf Flag < 0 Then
                                    ' A blank line's break and spaces are dropped with no output,
                                    ' so the next carriage return is examined next; "A" CrLf CrLf
                                    ' "B" becomes "A" CrLf "B".
                                    Pos += -Flag - 1
                                Else
                                    ' In these modes every space not at the start of a line is
                                    ' dropped, spaces between words included.
                                    If TheTxt(Pos) <> " " Then
                                        C(J) = TheTxt(Pos)
                                        J += 1
                                    End If
                                End If

                            Next

                        Else
                            '不填充起始空行
                            For Pos = 0 To TheTxt.Count - 1
                                Flag = MathStartParagraph(TheTxt, TheLen, Pos)
                                If Flag > 2 Then

                                    C(J) = ControlChars.Cr
                                    C(J + 1) = ControlChars.Lf
                                    J += 2

                                    ' Here the original indentation is kept: Flag - 2 spaces are
                                    ' written, which never needs more room than the input had.
                                    For J = J To J + Flag - 3
                                        C(J) = " "
                                    Next

                                    Pos += Flag - 1

                                ElseIf Flag = 2 Then

                                    C(J) = ControlChars.Cr
                                    C(J + 1) = ControlChars.Lf

                                    J += 2
                                    Pos += 1
                                ElseIf Flag < 0 Then
                                    Pos += -Flag - 1
                                Else
                                    If TheTxt(Pos) <> " " Then
                                        C(J) = TheTxt(Pos)
                                        J += 1
                                    End If
                                End If
                            Next
                        End If
                    Else
                        If CompressInf.HandleStartSpace Then
                            '填充起始空行
                            For Pos = 0 To TheTxt.Count - 1
                                Flag = MathStartParagraph(TheTxt, TheLen, Pos)
                                If Flag > 2 Then

                                    ' Same growth check as in the merging branch; without it a
                                    ' SpaceCount wider than the old indentation could write past
                                    ' the end of C.
                                    If J + CompressInf.SpaceCount + TheLen - Pos > LimitLen Then
                                        ReDim Preserve C(LimitLen + CompressInf.SpaceCount + 299)
                                        LimitLen += CompressInf.SpaceCount + 300
                                    End If

                                    C(J) = ControlChars.Cr
                                    C(J + 1) = ControlChars.Lf
                                    J += 2

                                    For J = J To J + CompressInf.SpaceCount - 1
                                        C(J) = " "
                                    Next
                                    Pos += Flag - 1
                                ElseIf Flag = 2 Then
                                    C(J) = ControlChars.Cr
                                    C(J + 1) = ControlChars.Lf
                                    J += 2
                                    Pos += 1
                                ElseIf Flag < 0 Then
                                    ' Without merging, a blank line keeps its break but loses its
                                    ' spaces, and Pos lands just before the next carriage return.
                                    C(J) = ControlChars.Cr
                                    C(J + 1) = ControlChars.Lf
                                    J += 2
                                    Pos += -Flag - 1
                                Else
                                    If TheTxt(Pos) <> " " Then
                                        C(J) = TheTxt(Pos)
                                        J += 1
                                    End If
                                End If
                            Next

                        Else
                            '不填充起始空行
                            For Pos = 0 To TheTxt.Count - 1
                                Flag = MathStartParagraph(TheTxt, TheLen, Pos)
                                If Flag > 2 Then

                                    C(J) = ControlChars.Cr
                                    C(J + 1) = ControlChars.Lf
                                    J += 2

                                    For J = J To J + Flag - 3
                                        C(J) = " "
                                    Next

                                    Pos += Flag - 1

                                ElseIf Flag = 2 Then

                                    C(J) = ControlChars.Cr
                                    C(J + 1) = ControlChars.Lf

                                    J += 2
                                    Pos += 1
                                ElseIf Flag < 0 Then
                                    C(J) = ControlChars.Cr
                                    C(J + 1) = ControlChars.Lf

                                    J += 2
                                    Pos += -Flag - 1
                                Else
                                    If TheTxt(Pos) <> " " Then
                                        C(J) = TheTxt(Pos)
                                        J += 1
                                    End If
                                End If
                            Next
                        End If
                    End If

                    ReDim Preserve C(J - 1)
                    TheTxt = New String(C)
                    TheLen = J
                End If
                '空格处理部分~~~~~~~~~
            End If
            '处理完毕后保存
            Dim REN As String = GetNewName(i)
            ' The result goes to the name from GetNewName, in the encoding
            ' BasicFunction.GetEncoding reports for the source; the read above used
            ' Encoding.Default.
            System.IO.File.WriteAllText(REN, TheTxt, BasicFunction.GetEncoding(i))

            '如果设置了删除原文件
            If CompressInf.KillMySelf Then
                ' The delete must come first, because File.Move fails when the target exists; the
                ' new file then takes the original's path.
                System.IO.File.Delete(i)
                System.IO.File.Move(REN, i)
            End If
            Count = Count + 1
        Next
    End Sub

    '判断一个段落的结尾有多少的空格，或者后面紧跟多少行空行
    Private Function MathEndParagraph(ByRef Str As String, ByRef StrCount As Integer, ByRef Pos As Integer) As Integer
        Dim I As Integer
        I = Pos
        While True
            If I > StrCount - 1 Then Exit While
            If Str(I) = " " Then
                I += 1
            ElseIf Str(I) = ControlChars.Cr Then
                Exit While
            Else
                ' A non-space character directly at Pos yields 0, which the caller treats as an
                ' ordinary character.
                Dim J As Integer = Pos - I
                Return J
            End If
        End While
        Return I - Pos
    End Function

    '判断一个段落的开始有多少空格，或者是先前紧跟多少行空行
    Private Function MathStartParagraph(ByRef Str As String, ByRef StrCount As Integer, ByRef Pos As Integer) As Integer
        ' A carriage return is taken to open a two-character CrLf break, so the scan for
        ' indentation starts two characters on.
        If Str(Pos) <> ControlChars.Cr Then
            Return 0
        End If
        Dim I As Integer
        I = Pos + 2
        While True
            If I > StrCount - 1 Then Exit While
            If Str(I) = " " Then
                I += 1
            ElseIf Str(I) = ControlChars.Cr Then
                Exit While
            Else
                Dim J As Integer = I - Pos
                Return J
            End If
        End While
        ' Reaching the end or another carriage return means the line is blank; the result is minus
        ' the break plus its spaces, e.g. -2 for an empty line, which lets the caller jump to the
        ' next carriage return.
        Return Pos - I
    End Function

    Public Shared Function SetParameter(ByVal PreviosParameter As Object) As Object

        ' MemoryObj carries the settings across the modal dialog: it is seeded with the previous
        ' settings, and what it holds once ShowDialog returns is the result.
        MemoryObj = PreviosParameter
        Dim Form As New FormTXTCompressInf
        Form.ShowDialog()
        Return MemoryObj
    End Function

End Class

Public Class TXTConvertSLFunction

#Region "函数基本框架部分"

    Public Const FunctionName As String = "文本编码转换"
    Public Const HandleType As Integer = 3
    Public Const HandleTarget As Integer = 1
    Public Const HandleOption As Integer = 1
    Public Const PriorityLevel As Integer = 170
    Public Const ImagePath As String = "FunctionImages\SLTXTConvert.png"
    Public Const Group As String = "文字处理"
    Public Const ExtensionName As String = "txt"
    Public Const Description As String = "对文本进行编码转换处理，以适应特定设备"
    Public Const RequireFileNames As Boolean = True
    Public Event ReportProgress(ByVal Progress As Integer, ByVal ProgressInfo As String)

    Private ConvertInf As TXTConvertInf

    Public Sub New(ByVal Parameter As Object, ByVal OptionParameter As Object)
        ' Parameter must be a TXTConvertInf; its ConvertInf member picks the target encoding for
        ' every file.
        ConvertInf = CType(Parameter, TXTConvertInf)
    End Sub

#End Region
    Public Sub HandlingFunction_Content(ByVal FileNames() As String)
        Dim Count As Integer = 0 ''计数，用于显示转换进度

        '开始遍历所有的文件
        For Each i As String In FileNames
            Count += 1 '计数加一
            RaiseEvent ReportProgress(CInt(Count / FileNames.Count * 100), "正在处理：" & i)

            ' Each source is decoded with Encoding.Default; only the output encoding is chosen.
            Dim TheTxt As String = System.IO.File.ReadAllText(i, System.Text.Encoding.Default) '提取 Txt 的全部内容

            Dim NewName As String = GetNewName(i)

            '开始判断编码转换属性
            Select Case ConvertInf.ConvertInf '为序号 0 的话、视为目标编码为 ANSI
                ' Indices 0 to 3 pick Encoding.Default, UTF-16 little-endian, UTF-16 big-endian
                ' and UTF-8; any other value writes no file.
                Case 0
                    System.IO.File.WriteAllText(NewName, TheTxt, System.Text.Encoding.Default)
                Case 1
                    System.IO.File.WriteAllText(NewName, TheTxt, System.Text.Encoding.Unicode)
                Case 2
                    System.IO.File.WriteAllText(NewName, TheTxt, System.Text.Encoding.BigEndianUnicode)
                Case 3
                    System.IO.File.WriteAllText(NewName, TheTxt, System.Text.Encoding.UTF8)
            End Select

            If ConvertInf.KillMySelf Then
                ' As in compression, deleting first lets File.Move put the converted file on the
                ' original path.
                System.IO.File.Delete(i)
                System.IO.File.Move(NewName, i)
            End If

        Next
    End Sub

    Public Shared Function SetParameter(ByVal PreviosParameter As Object) As Object

        ' Same dialog round trip through MemoryObj as for compression, with FormTXTConvert.
        MemoryObj = PreviosParameter
        Dim Form As New FormTXTConvert
        Form.ShowDialog()
        Return MemoryObj
    End Function

End Class

''' <summary>
''' Splits each file into parts by size, by character count or at the headings that match a format
''' or a regular expression, and writes the parts beside the source in its encoding.
''' </summary>
Public Class TXTSplitSLFunction

#Region "函数基本框架部分"

    Public Const FunctionName As String = "文本分割"
    Public Const HandleType As Integer = 3
    Public Const HandleTarget As Integer = 1
    Public Const HandleOption As Integer = 1
    Public Const PriorityLevel As Integer = 190
    Public Const ImagePath As String = "FunctionImages\SLTXTSplit.png"
    Public Const Group As String = "文字处理"
    Public Const ExtensionName As String = "txt"
    Public Const Description As String = "按大小、字数或章节格式将文本分割为多个文件，以便于浏览"
    Public Const RequireFileNames As Boolean = True
    Public Event ReportProgress(ByVal Progress As Integer, ByVal ProgressInfo As String)

    Private SplitInf As TXTSplitInf

    Public Sub New(ByVal Parameter As Object, ByVal OptionParameter As Object)
        ' Parameter must be a TXTSplitInf; HandleType picks the split mode and RenameType the
        ' naming of format-split parts.
        SplitInf = CType(Parameter, TXTSplitInf)
    End Sub

#End Region
    Public Sub HandlingFunction_Content(ByVal FileNames() As String)
        Dim Count As Integer = 0 ''计数，用于显示转换进度
        Dim Pos As Integer

        '开始遍历所有的文件
        For Each i As String In FileNames
            Count += 1 '计数加一
            RaiseEvent ReportProgress(CInt(Count / FileNames.Count * 100), "正在处理：" & i)

            ' The detected encoding both reads the source and writes every part, so parts keep the
            ' source's encoding.
            Dim Enc As System.Text.Encoding = BasicFunction.GetEncoding(i)
            Dim TheTxt As String = System.IO.File.ReadAllText(i, Enc) '提取 Txt 的全部内容
            Dim TheLen As Integer = TheTxt.Count
            ' Each part runs from its start to the next one's; Heads holds the heading it starts with.
            Dim Starts As New List(Of Integer), Heads As New List(Of String)

            Select Case SplitInf.HandleType
                Case 0 '按大小分割，大小包括编码的文件头
                    Dim C() As Char = TheTxt.ToCharArray
                    ' Each part gets FCount bytes less the preamble; a new part starts at the
                    ' first character that would pass Limit. With FCount 10, a 3-byte preamble and
                    ' 3-byte characters, Limit is 7 and parts hold two characters; a character
                    ' larger than Limit stands alone.
                    Dim Limit As Long = SplitInf.FCount - Enc.GetPreamble.Count, Size As Long = 0
                    For Pos = 0 To TheLen - 1
                        Dim CharSize As Integer = Enc.GetByteCount(C, Pos, 1)
                        If Pos = 0 OrElse Size + CharSize > Limit Then
                            Starts.Add(Pos)
                            Heads.Add("")
                            Size = 0
                        End If
                        Size += CharSize
                    Next
                Case 1 '按字数分割
                    ' Parts start every Count characters: 2500 characters with Count 1000 give
                    ' starts 0, 1000 and 2000. Empty text gives no start here or in the size mode,
                    ' so no part is written.
                    For Pos = 0 To TheLen - 1 Step SplitInf.Count
                        Starts.Add(Pos)
                        Heads.Add("")
                    Next
                Case 2 '按格式分割
                    If SplitInf.FormatType = 0 Then
                        ' A heading on the first line must match a format that starts with a line
                        ' break too, so the search runs on the text behind one more line break.
                        Dim Src As String = vbCrLf & TheTxt
                        Dim SrcLen As Integer = Src.Count
                        ' Pos indexes Src, two characters ahead of TheTxt; AddHead's Shift of 2
                        ' maps each start back, and a match skips its span.
                        For Pos = 0 To SrcLen - 1
                            Dim HeadLen As Integer
                            If SplitInf.SearchLimit > -1 Then
                                ' As in compression, a SearchLimit of -1 or less drops the limit
                                ' argument.
                                HeadLen = GetFormatLength(Src, SrcLen, Pos, SplitInf.FormatInfo, SplitInf.SearchLimit)
                            Else
                                HeadLen = GetFormatLength(Src, SrcLen, Pos, SplitInf.FormatInfo)
                            End If
                            If HeadLen > 0 Then
                                AddHead(Src, Pos, HeadLen, 2, Starts, Heads)
                                Pos += HeadLen - 1
                            End If
                        Next
                    Else
                        For Each M As System.Text.RegularExpressions.Match In New System.Text.RegularExpressions.Regex(SplitInf.RegexInfo).Matches(TheTxt)
                            ' A regular-expression match is recorded at its own index in TheTxt,
                            ' so Shift is 0.
                            AddHead(TheTxt, M.Index, M.Length, 0, Starts, Heads)
                        Next
                    End If
                    ' Text before the first heading is a part of its own unless it is blank.
                    Dim FirstStart As Integer = If(Starts.Count > 0, Starts(0), TheLen)
                    ' With no heading FirstStart is TheLen, so nonblank text becomes one part and
                    ' blank text none; blank text before the first heading goes into no part.
                    If FirstStart > 0 AndAlso TheTxt.Substring(0, FirstStart).Trim <> "" Then
                        Starts.Insert(0, 0)
                        Heads.Insert(0, "")
                    End If
            End Select

            '逐个写入分割后的文件
            Dim Folder As String = System.IO.Path.GetDirectoryName(i)
            For Index As Integer = 0 To Starts.Count - 1
                ' Each part ends where the next begins and the last at the text's end, so text
                ' from the first start onward is written exactly once.
                Dim PartEnd As Integer = If(Index < Starts.Count - 1, Starts(Index + 1), TheLen)
                Dim Part As String = TheTxt.Substring(Starts(Index), PartEnd - Starts(Index))
                Dim PartName As String = ""
                If SplitInf.HandleType = 2 Then
                    Select Case SplitInf.RenameType
                        Case 0 '按格式命名
                            PartName = GetCorrectString(Heads(Index)).Trim
                        Case 1 '按行命名
                            ' The part's first line, after leading whitespace is removed, becomes
                            ' the name; both naming modes pass the text through GetCorrectString
                            ' before trimming.
                            PartName = GetCorrectString(Part.TrimStart.Split(ControlChars.Cr, ControlChars.Lf)(0)).Trim
                    End Select
                End If
                ' Size and count splits, index naming and parts without a usable name are numbered.
                If PartName = "" Then PartName = System.IO.Path.GetFileNameWithoutExtension(i) & "_" & (Index + 1).ToString
                ' For a source named book.txt, the third unnamed part is book_3.txt in the
                ' source's folder, passed through GetNewName before writing.
                System.IO.File.WriteAllText(GetNewName(System.IO.Path.Combine(Folder, PartName & ".txt")), Part, Enc)
            Next

            '如果设置了删除原文件
            If SplitInf.KillMySelf Then
                ' The source is deleted after all its parts are written; unlike compression and
                ' conversion, nothing is moved onto its path.
                System.IO.File.Delete(i)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Records a part at a heading found at Start in Text, the text behind Shift more characters.
    ''' Line breaks that end the heading stay in its part, and the part starts on the line where the
    ''' heading ends, so a short line that 任意字符 runs over stays in the part before.
    ''' </summary>
    Private Sub AddHead(ByRef Text As String, ByVal Start As Integer, ByVal Length As Integer, ByVal Shift As Integer, ByRef Starts As List(Of Integer), ByRef Heads As List(Of String))
        ' HeadEnd moves back over trailing carriage returns and line feeds so the heading excludes
        ' them. For Src = CrLf + "Chapter 1" + CrLf + text with a 13-character match at 0, HeadEnd
        ' becomes 11, the line feed at 1 gives LineStart 2, the recorded start is 0 and the
        ' heading is "Chapter 1".
        Dim HeadEnd As Integer = Start + Length
        Do While HeadEnd > Start AndAlso vbCrLf.Contains(Text(HeadEnd - 1))
            HeadEnd -= 1
        Loop
        ' LastIndexOfAny searches back from HeadEnd - 1 over the heading only; when it finds no
        ' break it returns -1, so LineStart falls back to Start. A match made only of line breaks
        ' starts its part after the whole match and records an empty heading.
        Dim LineStart As Integer = If(HeadEnd > Start, Math.Max(Start, Text.LastIndexOfAny({ControlChars.Cr, ControlChars.Lf}, HeadEnd - 1, HeadEnd - Start) + 1), Start + Length)
        Starts.Add(LineStart - Shift)
        Heads.Add(Text.Substring(LineStart, Math.Max(HeadEnd - LineStart, 0)))
    End Sub

    Public Shared Function SetParameter(ByVal PreviosParameter As Object) As Object

        ' Same dialog round trip through MemoryObj, with FormTXTSplit.
        MemoryObj = PreviosParameter
        Dim Form As New FormTXTSplit
        Form.ShowDialog()
        Return MemoryObj
    End Function

End Class
