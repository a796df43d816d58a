' Two plugins share one configuration: a ChooseData array edited through FormScopeStr and wrapped
' in a StrExtract. The range variant (HandleType -1) returns GetExtractRange's result for the file
' name. The replace variant (HandleType 2) returns DoExtractStr's result for the text. Both run at
' priority 10 and pass their parameter through MemoryObj while the dialog is open.
Imports ValvoNia.PluginShared
Public Class ScopeStrRangeSLFunction
    Public Const FunctionName = "字符（范围）"
    Public Const HandleType = -1 '类型：插入、删除、替换
    Public Const HandleTarget = 0 '操作对象：文件名、扩展名
    Public Const HandleOption = 0 '操作选项：文件、文件；排序、时间；文字、语句；数字、语句
    Public Const PriorityLevel = 10

    Private EXInf As StrExtract
    Public Sub New(ByVal Parameter As Object, ByVal OptionParameter As Object)
        ' Parameter must be a ChooseData array, otherwise CType throws.
        EXInf = New StrExtract(CType(Parameter, ChooseData()))
    End Sub

    Public Function HandlingFunction_Range(ByVal FileName As String) As Integer()
        HandlingFunction_Range = EXInf.GetExtractRange(FileName)
    End Function

    Public Shared Function SetParameter(ByVal PreviosParameter As Object)
        MemoryObj = PreviosParameter
        Dim OpenForm As New FormScopeStr
        OpenForm.ShowDialog()
        Return MemoryObj
    End Function
End Class

Public Class ScopeStrReplaceSLFunction
    Public Const FunctionName = "字符（范围）"
    Public Const HandleType = 2 '类型：插入、删除、替换
    Public Const HandleTarget = 0 '操作对象：文件名、扩展名
    Public Const HandleOption = 0 '操作选项：文件、文件；排序、时间；文字、语句；数字、语句
    Public Const PriorityLevel = 10

    Private EXInf As StrExtract
    Public Sub New(ByVal Parameter As Object, ByVal OptionParameter As Object)
        EXInf = New StrExtract(CType(Parameter, ChooseData()))
    End Sub

    Public Function HandlingFunction_Replace(ByVal ReplaceStr As String) As String
        HandlingFunction_Replace = EXInf.DoExtractStr(ReplaceStr)
    End Function

    Public Shared Function SetParameter(ByVal PreviosParameter As Object)
        ' The previous parameter goes into MemoryObj before the modal dialog opens, and whatever
        ' it holds afterwards is returned.
        MemoryObj = PreviosParameter
        Dim OpenForm As New FormScopeStr
        OpenForm.ShowDialog()
        Return MemoryObj
    End Function
End Class
