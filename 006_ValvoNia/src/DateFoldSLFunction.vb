Imports ValvoNia.PluginShared
Imports System.IO

''' <summary>
''' 普通类函数,内容：文件夹的日期,单个目标，返回单个值,必须的方法只有HandlingFunction_Common和SetParameter
''' </summary>
Public Class DateFoldSLFunction

    '8个共享变量，用于定义分类、名称、优先度、所截取、运用方式、马赛克序号等信息。必不可少

    ''' <summary>
    ''' 函数名称
    ''' </summary>
    Public Const FunctionName As String = "日期" '函数的名称。用于系统显示、序列化等。必不可少

    ''' <summary>
    ''' 作用类型，0为选择，1为普通，2为范围，3为组合，4为内容，5为替换。可复合。必不可少
    ''' </summary>
    Public Const HandleType As Integer = 1 '作用类型，用于系统显示、序列化。必不可少

    ''' <summary>
    ''' 作用目标，0为全名，1为文件，2为文件夹
    ''' </summary>
    Public Const HandleTarget As Integer = 2 '作用目标用于显示。必不可少

    ''' <summary>
    ''' 特殊选项，0为无，1为不保留
    ''' </summary>
    Public Const HandleOption As Integer = 0 '用于系统处理。必不可少

    ''' <summary>
    ''' 优先度，优先度越大会越先执行
    ''' </summary>
    Public Const PriorityLevel As Int32 = 180 '优先度，用于系统排列。可以忽略，默认30

    ''' <summary>
    ''' Its ChangeType field picks the folder time stamp: 0 for creation, 1 for last write, 2 for
    ''' last access.
    ''' </summary>
    Private DateInf As PluginShared.DateType

    ''' <summary>
    ''' 生成时就赋值，必须存在，即使为空
    ''' </summary>
    Public Sub New(ByVal Parameter As Object, ByVal OptionParameter As Object)
        ' Parameter must convert to PluginShared.DateType.
        DateInf = Parameter '初始化参数。必要，无法则为空


    End Sub


    ''' <summary>
    ''' 处理普通文件的方法，获取FileName更改
    ''' </summary>
    ''' <param name="FileName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function HandlingFunction_Common(ByVal FileName As String) As String '对文件所作的处理
        '返回文件改为的名称
        Select Case DateInf.ChangeType
            ' Any value other than 0, 1 or 2 falls past End Select, and the function returns
            ' Nothing.
            Case 0
                Dim FI As New DirectoryInfo(FileName)
                Return FI.CreationTime.ToString(DateInf.DateFormat)
            Case 1
                Dim FI As New DirectoryInfo(FileName)
                Return FI.LastWriteTime.ToString(DateInf.DateFormat)
            Case 2
                Dim FI As New DirectoryInfo(FileName)
                Return FI.LastAccessTime.ToString(DateInf.DateFormat)
        End Select
    End Function

    ''' <summary>
    ''' SetParameter用于设置参数。前一种处理的结果，返回值存为Parameter。必要。不可缺少，无法则为空，
    ''' </summary>
    ''' <param name="PreviosParameter"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SetParameter(ByVal PreviosParameter As Object) As Object
        ' MemoryObj is set before ShowDialog and read after it. The return is the dialog's value,
        ' or PreviosParameter unchanged.
        MemoryObj = PreviosParameter
        Dim FormC As New ChooseDateType
        FormC.ShowDialog()
        Return MemoryObj
    End Function

End Class
