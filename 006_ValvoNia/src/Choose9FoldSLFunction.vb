Imports ValvoNia.PluginShared
Imports SLBasicFunction.BasicFunction

''' <summary>
''' 选择类的函数,内容：大小必须在区间内,必须的方法只有HandlingFunction_AFI和SetParameter
''' </summary>
Public Class Choose9FoldSLFunction

    '8个共享变量，用于定义分类、名称、优先度、所截取、运用方式、马赛克序号等信息。必不可少

    ''' <summary>
    ''' 函数名称
    ''' </summary>
    Public Const FunctionName As String = "文件夹大小" '函数的名称。用于系统显示、序列化等。必不可少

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
    Public Const PriorityLevel As Int32 = 120 '优先度，用于系统排列。可以忽略，默认30

    '存储用户所输入的字符
    Private LengthData() As Decimal

    ''' <summary>
    ''' LengthData(0) is the minimum and LengthData(1) the maximum. Both are inclusive and compared
    ''' with the value from MathFolderLength.
    ''' </summary>
    Public Sub New(ByVal Parameter As Object, ByVal OptionParameter As Object)
        'Parameter 包含两个比较的长度值
        LengthData = Parameter '初始化参数。必要，无法则为空

    End Sub

    ''' <summary>
    ''' 选择文件所作处理.参数FileName为所需处理的文件名,返回Boolean值，为True时则此文件被选择
    ''' </summary>
    ''' <param name="FileNames"></param>
    ''' <remarks></remarks>
    Public Function HandlingFunction_Choose(ByVal FileNames() As String) As Boolean() '对文件所作的处理
        ' There is one result per folder path, in the same order as FileNames.
        Dim ReturnA(FileNames.Count - 1) As Boolean
        For Index As Integer = 0 To FileNames.Count - 1
            Dim Length As Decimal = MathFolderLength(FileNames(Index))
            If Length >= LengthData(0) AndAlso Length <= LengthData(1) Then
                ReturnA(Index) = True
            Else
                ReturnA(Index) = False
            End If
        Next

        Return ReturnA

    End Function

    ''' <summary>
    ''' 显示窗体，并获取参数.前一种处理的结果，返回值存为Parameter
    ''' </summary>
    ''' <param name="PreviosParameter"></param>
    ''' <remarks></remarks>
    Public Shared Function SetParameter(ByVal PreviosParameter As Object) As Object
        ' MemoryObj is set before ShowDialog and read after it. The return is the dialog's value,
        ' or PreviosParameter unchanged.
        MemoryObj = PreviosParameter
        Dim FormC As New FormScopeFileLength
        FormC.ShowDialog()
        Return MemoryObj
    End Function

End Class
