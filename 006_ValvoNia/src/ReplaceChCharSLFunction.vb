Imports SLBasicFunction.BasicFunction
''' <summary>
''' The replacement step hands the whole string to ExchangeChSimpleComplex from the imported
''' BasicFunction module, and the constructor keeps neither of its arguments, so every instance
''' behaves the same.
''' </summary>
Public Class ExchangeChReplaceSLFunction
    Public Const FunctionName = "简繁转换"
    Public Const HandleType = 2 '类型:插入、删除、替换
    Public Const HandleTarget = 0 '操作对象:文件名、扩展名
    Public Const HandleOption = 1 '操作选项:文件、文件；排序、时间；文字、语句；数字、语句
    ''' <summary>
    ''' The four classes in this file share HandleType, HandleTarget and HandleOption. They differ
    ''' in FunctionName and in PriorityLevel, which runs from 170 to 200 with no two alike.
    ''' </summary>
    Public Const PriorityLevel = 180

    Public Sub New(ByVal Parameter As Object, ByVal OptionParameter As Object)
    End Sub

    Public Function HandlingFunction_Replace(ByVal ReplaceStr As String) As String
        HandlingFunction_Replace = ExchangeChSimpleComplex(ReplaceStr)
    End Function

    ''' <summary>
    ''' Declared without an As clause, so it returns Object; the argument is ignored and the result
    ''' is always Nothing.
    ''' </summary>
    Public Shared Function SetParameter(ByVal PreviosParameter As Object)
        Return Nothing
    End Function
End Class

Public Class PinyinChReplaceSLFunction
    Public Const FunctionName = "转换为拼音"
    Public Const HandleType = 2 '类型:插入、删除、替换
    Public Const HandleTarget = 0 '操作对象:文件名、扩展名
    Public Const HandleOption = 1 '操作选项:文件、文件；排序、时间；文字、语句；数字、语句
    Public Const PriorityLevel = 170

    ''' <summary>
    ''' Maps one character to a space-separated list of readings. It is filled only by the
    ''' constructor, so each instance reads the file again and holds its own copy.
    ''' </summary>
    Private dic As Generic.Dictionary(Of Char, String)
    Public Sub New(ByVal Parameter As Object, ByVal OptionParameter As Object)
        Dim bLast As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
        ' The path is relative to the current directory, not the executable folder. A missing file
        ' throws from the constructor.
        Using bFile As New IO.FileStream("Data\PinyinDictionary.bin", _
            IO.FileMode.Open, IO.FileAccess.Read)
            ' The stream must hold a serialized Dictionary(Of Char, String); any other object type
            ' makes CType throw.
            dic = CType(bLast.Deserialize(bFile), _
                    Generic.Dictionary(Of Char, String))
        End Using
    End Sub

    ''' <summary>
    ''' Looks up only the first character. When it is found, the first of its space-separated
    ''' readings replaces the whole string; otherwise the string comes back unchanged. An empty
    ''' string throws.
    ''' </summary>
    Public Function HandlingFunction_Replace(ByVal ReplaceStr As String) As String
        Dim pArry() As String

        If dic.ContainsKey(ReplaceStr(0)) Then
            ' Example: if the first character maps to "ab cd", Split gives {"ab", "cd"} and "ab"
            ' is returned for the whole input, however long. An entry beginning with a space
            ' yields an empty string.
            pArry = Split(dic.Item(ReplaceStr(0)), " ")
            Return pArry(0)
        End If

        Return ReplaceStr
    End Function

    Public Shared Function SetParameter(ByVal PreviosParameter As Object)
        Return Nothing
    End Function
End Class

Public Class SimplifyChReplaceSLFunction
    Public Const FunctionName = "转简体"
    Public Const HandleType = 2 '类型:插入、删除、替换
    Public Const HandleTarget = 0 '操作对象:文件名、扩展名
    Public Const HandleOption = 1 '操作选项:文件、文件；排序、时间；文字、语句；数字、语句
    Public Const PriorityLevel = 200

    Public Sub New(ByVal Parameter As Object, ByVal OptionParameter As Object)
    End Sub

    Public Function HandlingFunction_Replace(ByVal ReplaceStr As String) As String
        ' StrConv maps the entire string at once; this class and the next keep no state and differ
        ' only in the VbStrConv flag and their constants.
        HandlingFunction_Replace = StrConv(ReplaceStr, VbStrConv.SimplifiedChinese)
    End Function

    Public Shared Function SetParameter(ByVal PreviosParameter As Object)
        Return Nothing
    End Function
End Class

Public Class TraditinalChReplaceSLFunction
    Public Const FunctionName = "转繁体"
    Public Const HandleType = 2 '类型:插入、删除、替换
    Public Const HandleTarget = 0 '操作对象:文件名、扩展名
    Public Const HandleOption = 1 '操作选项:文件、文件；排序、时间；文字、语句；数字、语句
    Public Const PriorityLevel = 190

    Public Sub New(ByVal Parameter As Object, ByVal OptionParameter As Object)
    End Sub

    Public Function HandlingFunction_Replace(ByVal ReplaceStr As String) As String
        HandlingFunction_Replace = StrConv(ReplaceStr, VbStrConv.TraditionalChinese)
    End Function

    Public Shared Function SetParameter(ByVal PreviosParameter As Object)
        Return Nothing
    End Function
End Class
