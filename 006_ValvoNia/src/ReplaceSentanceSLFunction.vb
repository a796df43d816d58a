Imports SLBasicFunction.BasicFunction
''' <summary>
''' Same shape as the character-level classes, with HandleOption 4 instead of 1. The replacement
''' passes the whole string to ExchangeChSimpleComplex, and the constructor ignores its arguments.
''' </summary>
Public Class ExchangeSentenceReplaceSLFunction
    Public Const FunctionName = "简繁转换"
    Public Const HandleType = 2 '类型：插入、删除、替换
    Public Const HandleTarget = 0 '操作对象：文件名、扩展名
    Public Const HandleOption = 4 '操作选项：文件、文件；排序、时间；文字、语句；数字、语句
    Public Const PriorityLevel = 180

    Public Sub New(ByVal Parameter As Object, ByVal OptionParameter As Object)
    End Sub

    Public Function HandlingFunction_Replace(ByVal ReplaceStr As String) As String
        HandlingFunction_Replace = ExchangeChSimpleComplex(ReplaceStr)
    End Function

    Public Shared Function SetParameter(ByVal PreviosParameter As Object)
        Return Nothing
    End Function
End Class

Public Class PinyinSentenceReplaceSLFunction
    Public Const FunctionName = "转换为拼音"
    Public Const HandleType = 2 '类型：插入、删除、替换
    Public Const HandleTarget = 0 '操作对象：文件名、扩展名
    Public Const HandleOption = 4 '操作选项：文件、文件；排序、时间；文字、语句；数字、语句
    Public Const PriorityLevel = 170
    ''' <summary>
    ''' Character-to-readings map, loaded once per instance by the constructor and only read
    ''' afterwards.
    ''' </summary>
    Private dic As Generic.Dictionary(Of Char, String)
    Public Sub New(ByVal Parameter As Object, ByVal OptionParameter As Object)
        Dim bLast As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
        ' Each construction reopens the file from the current directory and deserializes the full
        ' dictionary, so creating many instances repeats that cost.
        Using bFile As New IO.FileStream("Data\PinyinDictionary.bin", _
            IO.FileMode.Open, IO.FileAccess.Read)
            dic = CType(bLast.Deserialize(bFile), _
                    Generic.Dictionary(Of Char, String))
        End Using
    End Sub

    ''' <summary>
    ''' Converts character by character. Characters missing from the dictionary are copied as they
    ''' are, and each found one takes its first space-separated reading.
    ''' </summary>
    Public Function HandlingFunction_Replace(ByVal ReplaceStr As String) As String
        Dim pArry() As String
        ' Starting from an empty result lets an empty input come back as an empty string instead
        ' of throwing; a Nothing input still fails when the loop enumerates it.
        Dim TempStr As String = ""

        For Each ch As Char In ReplaceStr
            If dic.ContainsKey(ch) Then
                pArry = Split(dic.Item(ch), " ")
                ' Readings join with no separator: if X maps to "ab cd", the input "Xy" becomes
                ' "aby". Each += builds a new string, so the cost grows with the square of the
                ' input length.
                TempStr += pArry(0)
            Else
                ' The Char is widened to a one-character String before it is appended.
                TempStr += ch
            End If
        Next
        Return TempStr
    End Function

    Public Shared Function SetParameter(ByVal PreviosParameter As Object)
        Return Nothing
    End Function
End Class

Public Class SimplifySentenceReplaceSLFunction
    Public Const FunctionName = "转简体"
    Public Const HandleType = 2 '类型：插入、删除、替换
    Public Const HandleTarget = 0 '操作对象：文件名、扩展名
    Public Const HandleOption = 4 '操作选项：文件、文件；排序、时间；文字、语句；数字、语句
    Public Const PriorityLevel = 200

    Public Sub New(ByVal Parameter As Object, ByVal OptionParameter As Object)
    End Sub

    Public Function HandlingFunction_Replace(ByVal ReplaceStr As String) As String
        ' StrConv converts the whole string in one call; unlike the pinyin class, nothing here
        ' depends on a data file.
        HandlingFunction_Replace = StrConv(ReplaceStr, VbStrConv.SimplifiedChinese)
    End Function

    Public Shared Function SetParameter(ByVal PreviosParameter As Object)
        Return Nothing
    End Function
End Class

Public Class TraditinalSentenceReplaceSLFunction
    Public Const FunctionName = "转繁体"
    Public Const HandleType = 2 '类型：插入、删除、替换
    Public Const HandleTarget = 0 '操作对象：文件名、扩展名
    Public Const HandleOption = 4 '操作选项：文件、文件；排序、时间；文字、语句；数字、语句
    Public Const PriorityLevel = 190

    Public Sub New(ByVal Parameter As Object, ByVal OptionParameter As Object)
    End Sub

    Public Function HandlingFunction_Replace(ByVal ReplaceStr As String) As String
        HandlingFunction_Replace = StrConv(ReplaceStr, VbStrConv.TraditionalChinese)
    End Function

    ''' <summary>
    ''' Returns Object since no As clause is given; the argument is ignored and the result is always
    ''' Nothing.
    ''' </summary>
    Public Shared Function SetParameter(ByVal PreviosParameter As Object)
        Return Nothing
    End Function
End Class
