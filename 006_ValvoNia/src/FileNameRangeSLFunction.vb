''' <summary>
''' Returns the 1-based range of a file name without its extension, from 1 to just before the last
''' ".", so "a.txt" gives {1, 1}. With no dot, or a dot as the first character as in ".cfg", the end
''' falls below 1 and the whole name {1, length} is used instead. It takes no parameters.
''' </summary>
Public Class FileNameRangeSLFunction
    Public Const FunctionName = "文件名"
    Public Const HandleType = -1 '类型：插入、删除、替换
    Public Const HandleTarget = 1 '操作对象：文件名、扩展名
    Public Const HandleOption = 0 '操作选项：文件、文件；排序、时间；文字、语句；数字、语句
    Public Const PriorityLevel = 100

    Public Sub New(ByVal Parameter As Object, ByVal OptionParameter As Object)
    End Sub

    Public Function HandlingFunction_Range(ByVal FileName As String) As Integer()
        Dim Re(1) As Integer
        Re(0) = 1
        Re(1) = InStrRev(FileName, ".", , CompareMethod.Binary) - 1

        If Re(1) < 1 Then
            Re(1) = FileName.Count
        End If

        HandlingFunction_Range = Re
    End Function

    Public Shared Function SetParameter(ByVal PreviosParameter As Object)
        Return Nothing
    End Function
End Class
