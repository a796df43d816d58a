' Three replace plugins share the same HandleType, HandleTarget and HandleOption and differ in
' name, priority (180, 200, 190) and helper. None takes parameters. Each hands only the first
' character of its text to an ExchangeLetter helper and returns that helper's result as the whole
' replacement.
Imports SLBasicFunction.BasicFunction
Public Class ExchangeLetterReplaceSLFunction
    Public Const FunctionName = "大小写转换"
    Public Const HandleType = 2 '类型:插入、删除、替换
    Public Const HandleTarget = 0 '操作对象:文件名、扩展名
    Public Const HandleOption = 3 '操作选项:文件、文件；排序、时间；文字、语句；数字、语句
    Public Const PriorityLevel = 180

    Public Sub New(ByVal Parameter As Object, ByVal OptionParameter As Object)
    End Sub

    Public Function HandlingFunction_Replace(ByVal ReplaceStr As String) As String
        ' ReplaceStr(0) is just the first Char, and the rest of the string is not passed on. An
        ' empty string throws IndexOutOfRangeException.
        HandlingFunction_Replace = ExchangeLetterAa(ReplaceStr(0))
    End Function

    Public Shared Function SetParameter(ByVal PreviosParameter As Object)
        Return Nothing
    End Function
End Class

Public Class SimplifyLetterReplaceSLFunction
    Public Const FunctionName = "转小写"
    Public Const HandleType = 2 '类型:插入、删除、替换
    Public Const HandleTarget = 0 '操作对象:文件名、扩展名
    Public Const HandleOption = 3 '操作选项:文件、文件；排序、时间；文字、语句；数字、语句
    Public Const PriorityLevel = 200

    Public Sub New(ByVal Parameter As Object, ByVal OptionParameter As Object)
    End Sub

    Public Function HandlingFunction_Replace(ByVal ReplaceStr As String) As String
        ' As above, only the first character reaches ExchangeLetterBig.
        HandlingFunction_Replace = ExchangeLetterBig(ReplaceStr(0))
    End Function

    Public Shared Function SetParameter(ByVal PreviosParameter As Object)
        Return Nothing
    End Function
End Class

Public Class TraditinalLetterReplaceSLFunction
    Public Const FunctionName = "转大写"
    Public Const HandleType = 2 '类型:插入、删除、替换
    Public Const HandleTarget = 0 '操作对象:文件名、扩展名
    Public Const HandleOption = 3 '操作选项:文件、文件；排序、时间；文字、语句；数字、语句
    Public Const PriorityLevel = 190

    Public Sub New(ByVal Parameter As Object, ByVal OptionParameter As Object)
    End Sub

    Public Function HandlingFunction_Replace(ByVal ReplaceStr As String) As String
        ' As above, only the first character reaches ExchangeLetterLit.
        HandlingFunction_Replace = ExchangeLetterLit(ReplaceStr(0))
    End Function

    Public Shared Function SetParameter(ByVal PreviosParameter As Object)
        Return Nothing
    End Function
End Class
