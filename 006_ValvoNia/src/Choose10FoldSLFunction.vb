' Selects folders whose creation, last-write or last-access time lies inside an inclusive range,
' judging a batch of folder paths in one call. It works like the file version, but reads each path
' through DirectoryInfo. SetParameter fills the shared MemoryObj through FormScopeDate, the
' constructor keeps the parameter as DateData, and HandlingFunction_Choose compares each folder's
' time against it.
Imports ValvoNia.PluginShared
Imports System.IO

''' <summary>
''' 选择类的函数,内容：日期必须在区间内,必须的方法只有HandlingFunction_AFI和SetParameter
''' </summary>
Public Class Choose10FoldSLFunction

    '8个共享变量，用于定义分类、名称、优先度、所截取、运用方式、马赛克序号等信息。必不可少

    ''' <summary>
    ''' 函数名称
    ''' </summary>
    Public Const FunctionName As String = "日期" '函数的名称。用于系统显示、序列化等。必不可少

    ''' <summary>
    ''' 作用类型，0为选择，1为普通，2为范围，3为组合，4为内容，5为替换。可复合。必不可少
    ''' </summary>
    Public Const HandleType As Integer = 0 '作用类型，用于系统显示、序列化。必不可少

    ''' <summary>
    ''' 作用目标，0为全名，1为文件，2为文件夹
    ''' </summary>
    Public Const HandleTarget As Integer = 2 '作用目标用于显示。必不可少

    ''' <summary>
    ''' 特殊选项，0为无，1为不保留
    ''' </summary>
    Public Const HandleOption As Integer = 1 '用于系统处理。必不可少

    ''' <summary>
    ''' 优先度，优先度越大会越先执行
    ''' </summary>
    Public Const PriorityLevel As Int32 = 110 '优先度，用于系统排列。可以忽略，默认30

    ''' <summary>
    ''' Ticks of element 0 pick the timestamp (0 creation, 1 last write, 2 last access). Elements 1
    ''' and 2 are the inclusive lower and upper bounds, so three elements are needed whenever the
    ''' mode matches.
    ''' </summary>
    Private DateData() As DateTime

    Public Sub New(ByVal Parameter As Object, ByVal OptionParameter As Object)
        DateData = Parameter '初始化参数。必要，无法则为空

    End Sub

    ''' <summary>
    ''' 选择文件所作处理.参数FileName为所需处理的文件名,返回Boolean值，为True时则此文件被选择
    ''' </summary>
    ''' <param name="FileNames"></param>
    ''' <remarks></remarks>
    Public Function HandlingFunction_Choose(ByVal FileNames() As String) As Boolean() '对文件所作的处理
        ' Flags default to False, so a mode outside 0 to 2 selects no folder, and an empty path
        ' list returns an empty array.
        Dim ReturnA(FileNames.Count - 1) As Boolean
        Select Case DateData(0).Ticks
            Case 0
                For Index = 0 To FileNames.Count - 1
                    Dim FI As New DirectoryInfo(FileNames(Index))
                    ' A folder stamped exactly at either bound is selected, because both
                    ' comparisons include equality.
                    If FI.CreationTime >= DateData(1) AndAlso FI.CreationTime <= DateData(2) Then
                        ReturnA(Index) = True
                    End If
                Next
            Case 1
                For Index = 0 To FileNames.Count - 1
                    Dim FI As New DirectoryInfo(FileNames(Index))
                    If FI.LastWriteTime >= DateData(1) AndAlso FI.LastWriteTime <= DateData(2) Then
                        ReturnA(Index) = True
                    End If
                Next
            Case 2
                For Index = 0 To FileNames.Count - 1
                    Dim FI As New DirectoryInfo(FileNames(Index))
                    If FI.LastAccessTime >= DateData(1) AndAlso FI.LastAccessTime <= DateData(2) Then
                        ReturnA(Index) = True
                    End If
                Next
        End Select
        Return ReturnA

    End Function

    ''' <summary>
    ''' 显示窗体，并获取参数.前一种处理的结果，返回值存为Parameter
    ''' </summary>
    ''' <param name="PreviosParameter"></param>
    ''' <remarks></remarks>
    Public Shared Function SetParameter(ByVal PreviosParameter As Object) As Object
        ' The previous parameter is written to shared MemoryObj first, so it is returned unchanged
        ' if the dialog leaves MemoryObj alone.
        MemoryObj = PreviosParameter
        Dim FormC As New FormScopeDate
        FormC.ShowDialog()
        Return MemoryObj
    End Function

End Class
