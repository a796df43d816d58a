''' <summary>
''' Returns the 1-based range of a file name's extension. The start is the last "." found by
''' InStrRev and the end is the name's length, so "a.txt" gives {2, 5} with the dot included.
''' Without a dot the start is length + 1, past the end. It takes no parameters.
''' </summary>
Public Class FileExtensionNameRangeSLFunction
    Public Const FunctionName = "扩展名"
    Public Const HandleType = -1 '类型：插入、删除、替换
    Public Const HandleTarget = 1 '操作对象：文件名、扩展名
    Public Const HandleOption = 0 '操作选项：文件、文件；排序、时间；文字、语句；数字、语句
    Public Const PriorityLevel = 100

    Public Sub New(ByVal Parameter As Object, ByVal OptionParameter As Object)
    End Sub

    Public Function HandlingFunction_Range(ByVal FileName As String) As Integer()
        Dim Re(1) As Integer
        Re(0) = InStrRev(FileName, ".", , CompareMethod.Binary)
        Re(1) = FileName.Count

        If Re(0) = 0 Then
            Re(0) = FileName.Count + 1
        End If

        HandlingFunction_Range = Re
    End Function

    Public Shared Function SetParameter(ByVal PreviosParameter As Object)
        Return Nothing
    End Function
End Class
