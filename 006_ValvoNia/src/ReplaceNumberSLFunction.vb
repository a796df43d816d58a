' Two number replace plugins for HandleOption 5. One passes the text with a count and content to
' CompleteString, set through FormComplement via MemoryObj. The other takes no parameters and
' rewrites a non-negative integer in Chinese numerals, one digit at a time.
Imports SLBasicFunction.BasicFunction
Imports ValvoNia.PluginShared
Public Class CompleteNumberReplaceSLFunction
    Public Const FunctionName = "补位"
    Public Const HandleType = 2 '类型：插入、删除、替换
    Public Const HandleTarget = 0 '操作对象：文件名、扩展名
    Public Const HandleOption = 5 '操作选项：文件、文件；排序、时间；文字、语句；数字、语句
    Public Const PriorityLevel = 190

    Private Fill As Integer
    Private Content As String

    Public Sub New(ByVal Parameter As Object, ByVal OptionParameter As Object)
        ' As in CompleteNumReplaceSLFunction, Parameter is a String array holding the count and
        ' the content.
        Fill = Integer.Parse(CType(Parameter, String())(0))
        Content = CType(Parameter, String())(1)
    End Sub

    Public Function HandlingFunction_Replace(ByVal ReplaceStr As String) As String
        Return CompleteString(ReplaceStr, Fill, Content)
    End Function

    Public Shared Function SetParameter(ByVal PreviosParameter As Object)
        MemoryObj = PreviosParameter
        Dim OpenForm As New FormComplement
        OpenForm.ShowDialog()
        Return MemoryObj
    End Function
End Class

Public Class ConvertSimpleNumberReplaceSLFunction
    Public Const FunctionName = "转简体中文数字"
    Public Const HandleType = 2 '类型：插入、删除、替换
    Public Const HandleTarget = 0 '操作对象：文件名、扩展名
    Public Const HandleOption = 5 '操作选项：文件、文件；排序、时间；文字、语句；数字、语句
    Public Const PriorityLevel = 170

    Public Sub New(ByVal Parameter As Object, ByVal OptionParameter As Object)

    End Sub

    Public Function HandlingFunction_Replace(ByVal ReplaceStr As String) As String
        Return CChinese(ReplaceStr)
    End Function

    Public Shared Function SetParameter(ByVal PreviosParameter As Object)
        Return Nothing
    End Function

    Private Function CChinese(ByVal StrEng As String) As String
        Dim Chin As String
        '数字部分
        If Not (IsNumeric(StrEng)) Or (StrEng Like "*.*") Or (StrEng Like "*-*") Then
            If Trim(StrEng) <> "" Then Err.Raise(513, Me.ToString, "无效数字")
            CChinese = "" : Exit Function
        End If '先检查是否数值

        Dim Chinese As String
        Dim ChinM = "零一二三四五六七八九", _
                Chin1 = " 十百千 十百千 十百千 十百千", _
                Chin2 = " 万亿兆" '中文关键部分
        StrEng = CStr(CDec(StrEng)) '把"1.30"和"1.7E+5"转成普通实数
        Dim L As Integer = Len(StrEng)
        For Q = 1 To L
            ' Each digit picks its numeral. Its position from the right, L - Q + 1, picks a unit
            ' from Chin1, and every fourth position also picks a group word from Chin2; the spaces
            ' in both tables trim away. For example, "105" becomes 一百零五 and "10" becomes 一十.
            Chin = Mid(ChinM, Val(Mid(StrEng, Q, 1)) + 1, 1)
            ' A zero is dropped when the next digit is also zero or when it ends a group, so a run
            ' of zeros inside a group leaves a single 零.
            If Chin = "零" And L <> 1 Then
                If Mid(StrEng, Q + 1, 1) = "0" Or (L - Q + 1) Mod 4 = 1 Then
                    Chin = ""
                End If
            Else
                Chin = Chin & Trim(Mid(Chin1, L - Q + 1, 1))
            End If '乱晕，代码太肮脏自己试验去吧
            If (L - Q + 1) Mod 4 = 1 Then
                Chin = Chin & Mid(Chin2, (L - Q + 1) \ 4 + 1, 1)
                ' If the group's four digits are "0000", its group word is removed, so "100000000"
                ' gives 一亿 rather than 一亿万.
                If Q > 3 AndAlso Mid(StrEng, Q - 3, 4) = "0000" Then
                    Chin = Left(Chin, Len(Chin) - 1)
                End If
            End If '"百万,千万"优化成"百万,千万"
            Chinese = Chinese & Trim(Chin)
        Next Q
        CChinese = Chinese
    End Function
End Class
