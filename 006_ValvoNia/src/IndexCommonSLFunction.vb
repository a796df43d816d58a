' Hands out a padded running number on each call. The constructor reads the start, the width and
' the fill text. Each HandlingFunction_Common call advances Ind and passes Ind + Num to
' BasicFunction.CompleteString. FileName is ignored, so the number depends only on how many calls
' came before on this instance.
Imports SLBasicFunction
Public Class IndexCommonSLFunction
    Public Const FunctionName As String = "序号" 'Name

    Public Const HandleType As Integer = 1

    Public Const HandleTarget As Integer = 0 '文件全路径

    Public Const HandleOption As Integer = 0

    Public Const PriorityLevel As Integer = 170

    Private Num As Integer
    Private Fill As Integer
    Private FillString As String
    Private Ind As Integer

    Public Sub New(ByVal Parameter As Object, ByVal OptionParameter As Object)
        ' Parameter is FormStartIndex's String array: start number, width and fill text.
        Num = Integer.Parse(CType(Parameter, String())(0))
        Fill = Integer.Parse(CType(Parameter, String())(1))
        FillString = CType(Parameter, String())(2)
        ' Starting at -1 makes the first call return Num itself, so start 5 gives 5, 6, 7 on
        ' successive calls.
        Ind = -1
    End Sub

    Public Function HandlingFunction_Common(ByVal FileName As String) As String

        Ind = Ind + 1
        Return BasicFunction.CompleteString((Ind + Num).ToString, Fill, FillString)

    End Function


#Region "设置默认参数"
    Public Shared Function SetParameter(ByVal PreviosParameter As Object) As Object

        MemoryObj = PreviosParameter

        Dim OptionForm As New FormStartIndex
        OptionForm.ShowDialog()

        Return MemoryObj

    End Function
#End Region

End Class
