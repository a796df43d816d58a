Imports SLBasicFunction.BasicFunction

''' <summary>
''' Declares every handling member a rule may expose. Only HandlingFunction_Common has a body, so
''' the others return their type's default: Nothing for arrays and strings, False for Boolean.
''' </summary>
Public Class FullName


    ''' <summary>
    ''' 函数名称
    ''' </summary>
    Public Const FunctionName As String = "全名" '函数的名称。用于系统显示、序列化等。必不可少

    ''' <summary>
    ''' 作用类型，0为选择，1为普通，2为范围，3为组合，4为内容，5为替换。可复合。必不可少
    ''' </summary>
    Public Const HandleType As Integer = 1 '作用类型，用于系统显示、序列化。必不可少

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
    Public Const PriorityLevel As Int32 = 30 '优先度，用于系统排列。可以忽略，默认30

    ''' <summary>
    ''' These five constants appear only in this class among the rules here. They have no effect on
    ''' how it handles names.
    ''' </summary>
    Public Const ImagePath As String = "FunctionImages\"     '自定义图片文件的地址
    Public Const Group As String = ""                        '所属的分类
    Public Const ExtensionName As String = ""                '支持的扩展名
    Public Const Description As String = ""                  '函数的简介
    Public Const RequireFileNames As Boolean = True          '需要文件名的函数
    ''' <summary>
    ''' Both parameters are ignored, since this rule keeps no state.
    ''' </summary>
    Public Sub New(ByVal Parameter As Object, ByVal OptionParameter As Object)
    End Sub


    ''' <summary>
    ''' 范围类的方法，FileName单个文件的全路径，用户返回该文件所截取的范围
    ''' </summary>
    ''' <param name="FileName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function HandlingFunction_Range(ByVal FileName As String) As Integer()
    End Function

    ''' <summary>
    ''' 筛选类的方法，FileName单个文件的全路径，当返回True时为所筛选到文件
    ''' </summary>
    ''' <param name="FileName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function HandlingFunction_Choose(ByVal FileName As String) As Boolean
    End Function

    ''' <summary>
    ''' 筛选类的方法，FileName一组文件的全路径，当返回True时为所筛选到文件
    ''' </summary>
    ''' <param name="FileNames"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function HandlingFunction_Choose(ByVal FileNames() As String) As Boolean()
    End Function

    ''' <summary>
    ''' 普通类的方法，FileName单个文件更改前的名称，返回值该文件更改为的名称
    ''' </summary>
    ''' <param name="FileName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function HandlingFunction_Common(ByVal FileName As String) As String
        ' This is the only handler that does work: the GetM result, split on "\", becomes the name
        ' part.
        Return GetM(FileName, "\")
    End Function

    ''' <summary>
    ''' 替换类的方法，ReplaceStr未替换的通用表达式，返回值为替换的表达式
    ''' </summary>
    ''' <param name="ReplaceStr"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function HandlingFunction_Replace(ByVal ReplaceStr As String) As String
    End Function

    Public Event ReportProgress(ByVal Progress As Integer, ByVal ProgressInfo As String)
    ''' <summary>
    ''' The body is empty, so calling it changes nothing and raises no ReportProgress.
    ''' </summary>
    Public Sub HandlingFunction_Content(ByVal FileNames() As String)

    End Sub

    ''' <summary>
    ''' 弹出窗体，并返回参数
    ''' </summary>
    ''' <param name="PreviosParameter"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SetParameter(ByVal PreviosParameter As Object) As Object

    End Function
End Class
