Imports ValvoNia.PluginShared
Imports SLBasicFunction.BasicFunction

''' <summary>
''' 选择类的函数,内容：全名中含有（并和）中指定的内容,必须的方法只有HandlingFunction_AFI和SetParameter
''' </summary>
Public Class Choose3SLFunction

    '8个共享变量，用于定义分类、名称、优先度、所截取、运用方式、马赛克序号等信息。必不可少

    ''' <summary>
    ''' 函数名称
    ''' </summary>
    Public Const FunctionName As String = "含有（并和）" '函数的名称。用于系统显示、序列化等。必不可少

    ''' <summary>
    ''' 作用类型，0为选择，1为普通，2为范围，3为组合，4为内容，5为替换。可复合。必不可少
    ''' </summary>
    Public Const HandleType As Integer = 0 '作用类型，用于系统显示、序列化。必不可少

    ''' <summary>
    ''' 作用目标，0为全名，1为文件，2为文件夹
    ''' </summary>
    Public Const HandleTarget As Integer = 0 '作用目标用于显示。必不可少

    ''' <summary>
    ''' 特殊选项，0为无，1为不保留
    ''' </summary>
    Public Const HandleOption As Integer = 0 '用于系统处理。必不可少

    ''' <summary>
    ''' 优先度，优先度越大会越先执行
    ''' </summary>
    Public Const PriorityLevel As Int32 = 180 '优先度，用于系统排列。可以忽略，默认30

    '存储用户所选择的关键词的数据
    Private DataC As List(Of ChooseData())
    ''' <summary>
    ''' Parameter must be a List(Of ChooseData()) or Nothing. If it is Nothing, the For Each in
    ''' HandlingFunction_Choose throws.
    ''' </summary>
    Public Sub New(ByVal Parameter As Object, ByVal OptionParameter As Object)
        'Parameter 存储用户所选择的关键词的数据
        DataC = Parameter '初始化参数。必要，无法则为空

    End Sub

    ''' <summary>
    ''' 选择文件所作处理.参数FileName为所需处理的文件名,返回Boolean值，为True时则此文件被选择
    ''' </summary>
    ''' <param name="FileName"></param>
    ''' <remarks></remarks>
    Public Function HandlingFunction_Choose(ByVal FileName As String) As Boolean '对文件所作的处理
        ' Every group must pass MatchConnect at some start position. One group that fails
        ' everywhere rejects the name.
        For Each TC In DataC
            Dim Index As Integer = 0
            While Not MatchConnect(FileName, Index, TC)
                ' The end check comes after a failed match at Index, so the last position is still
                ' tried before giving up.
                If Index >= FileName.Count - 1 Then
                    Return False
                End If
                Index += 1
            End While
            '遍历文件名的每一个字符，如果存在一个匹配的上的，那么跳出
            '如果所有的都匹配不上，则不符合并和关系，返回false
        Next

        ' This is reached only when every group matched somewhere, so an empty DataC selects every
        ' name.
        Return True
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
        Dim FormC As New IncludeChoose
        FormC.ShowDialog()
        Return MemoryObj
    End Function

End Class
