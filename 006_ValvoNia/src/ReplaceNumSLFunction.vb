' Two number replace plugins for HandleOption 2. One passes the text with a count and content to
' CompleteString. The other runs an expression compiled into CodeBlocks on the matched number.
' Each SetParameter puts the previous parameter in MemoryObj, opens its dialog modally and returns
' whatever MemoryObj holds after it closes.
Imports SLBasicFunction.BasicFunction
Imports ValvoNia.PluginShared
Public Class CompleteNumReplaceSLFunction
    Public Const FunctionName = "补位"
    Public Const HandleType = 2 '类型：插入、删除、替换
    Public Const HandleTarget = 0 '操作对象：文件名、扩展名
    Public Const HandleOption = 2 '操作选项：文件、文件；排序、时间；文字、语句；数字、语句
    Public Const PriorityLevel = 190

    Private Fill As Integer
    Private Content As String

    Public Sub New(ByVal Parameter As Object, ByVal OptionParameter As Object)
        ' Parameter must be a String array: element 0 is parsed as the Integer count and element 1
        ' is the content. Integer.Parse throws on non-numeric text.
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

Public Class MathNumReplaceSLFunction
    Public Const FunctionName = "计算"
    Public Const HandleType = 2 '类型：插入、删除、替换
    Public Const HandleTarget = 0 '操作对象：文件名、扩展名
    Public Const HandleOption = 2 '操作选项：文件、文件；排序、时间；文字、语句；数字、语句
    Public Const PriorityLevel = 200
    Private MathFunc As CodeBlocks
    Public Sub New(ByVal Parameter As Object, ByVal OptionParameter As Object)
        MathFunc = New CodeBlocks(DirectCast(Parameter, String), 1)
    End Sub

    Public Function HandlingFunction_Replace(ByVal ReplaceStr As String) As String
        ' The matched text must parse as a Decimal, or Decimal.Parse throws. DoWork's result is
        ' cast back to Decimal and returned as text.
        Return DirectCast(MathFunc.DoWork(Decimal.Parse(ReplaceStr)), Decimal).ToString
    End Function

    Public Shared Function SetParameter(ByVal PreviosParameter As Object)
        MemoryObj = PreviosParameter
        Dim OpenForm As New FormMath
        OpenForm.ShowDialog()
        Return MemoryObj
    End Function
End Class
