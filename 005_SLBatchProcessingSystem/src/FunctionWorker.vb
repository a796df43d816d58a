Imports System.Reflection
Imports System.Runtime.ExceptionServices

''' <summary>
''' 函数执行器：创建插件类的一个实例并保留它（序号等函数在多次调用间计数），按 HandleType
''' 调用其处理函数。没有插件类的空数据（全名、全部、该文件名）自己给出结果。
''' </summary>
Public Class FunctionWorker
    ''' <summary>
    ''' Kept so that DoWork can give the built-in result when there is no plugin type.
    ''' </summary>
    Private Data As FunctionData
    ''' <summary>
    ''' The plugin instance is created once in the constructor and reused by every DoWork call, so
    ''' its state carries over from call to call. It stays Nothing when Data.FunctionType is
    ''' Nothing.
    ''' </summary>
    Private Worker As Object
    Private Handler As MethodInfo

    Public Sub New(ByVal Data As FunctionData, ByVal Parameter As Object, ByVal OptionParameter As Object)
        Me.Data = Data
        ' Without a plugin type, Worker and Handler stay Nothing and DoWork falls through to the
        ' built-in results.
        If Data.FunctionType Is Nothing Then Exit Sub
        Worker = CreateWorker(Data.FunctionType, Parameter, OptionParameter)
        ' HandleType -1 is range, 0 is choose, 1 is common and 2 is replace. GetMethod matches the
        ' overload by its exact parameter types, and any other HandleType leaves Handler as
        ' Nothing.
        Select Case Data.HandleType
            Case -1
                Handler = Data.FunctionType.GetMethod("HandlingFunction_Range", New Type() {GetType(String)})
            Case 0
                ' FileAndFold picks the String() overload, so one call judges the whole group of
                ' paths.
                If Data.HandleOption = FunctionHandleOption.FileAndFold Then
                    Handler = Data.FunctionType.GetMethod("HandlingFunction_Choose", New Type() {GetType(String())})
                Else
                    Handler = Data.FunctionType.GetMethod("HandlingFunction_Choose", New Type() {GetType(String)})
                End If
            Case 1
                Handler = Data.FunctionType.GetMethod("HandlingFunction_Common", New Type() {GetType(String)})
            Case 2
                Handler = Data.FunctionType.GetMethod("HandlingFunction_Replace", New Type() {GetType(String)})
        End Select
    End Sub

    '外部访问函数：获得全部选中的路径型筛选器
    Public Shared Function GetNullChoose1Worker() As FunctionWorker
        Dim NullData As FunctionData = FunctionData.GetNullChooseFunction
        ' FileAndFold makes DoWork return one True for each path rather than a single True.
        NullData.HandleOption = FunctionHandleOption.FileAndFold
        Return New FunctionWorker(NullData, Nothing, Nothing)
    End Function

    ''' <summary>
    ''' 返回处理函数的结果：范围 Integer()，筛选 Boolean 或 Boolean()，通配修改和逻辑替换 String。
    ''' </summary>
    Public Function DoWork(ByVal ParamArray args() As Object) As Object
        ' The args go through unchanged as the plugin method's arguments, so their number and
        ' types must fit Handler's signature.
        If Worker IsNot Nothing Then Return InvokeHandler(Handler, Worker, args)
        Select Case Data.HandleType
            Case -1
                ' The built-in range starts at 1 and spans the whole name: "abc.txt" gives {1, 7}.
                Return New Integer() {1, CStr(args(0)).Length}
            Case 0
                If Data.HandleOption = FunctionHandleOption.FileAndFold Then
                    ' One True for each path: three paths give {True, True, True}.
                    Return Enumerable.Repeat(True, CType(args(0), String()).Length).ToArray
                End If
                Return True
            Case 1
                Return SLBasicFunction.BasicFunction.GetM(args(0), "\")
            Case Else
                ' Replace, and any HandleType not listed above, returns the first argument
                ' unchanged.
                Return args(0)
        End Select
    End Function

    ''' <summary>
    ''' 插件构造函数的错误以插件自己的信息到达调用者。
    ''' </summary>
    Friend Shared Function CreateWorker(ByVal FunctionType As Type, ByVal Parameter As Object, ByVal OptionParameter As Object) As Object
        Try
            ' The plugin type needs a constructor that accepts the two arguments (Parameter,
            ' OptionParameter).
            Return Activator.CreateInstance(FunctionType, New Object() {Parameter, OptionParameter})
        Catch ex As TargetInvocationException
            ' Rethrows the plugin's own exception and keeps its original stack trace. The Return
            ' is there only so that every path returns a value.
            ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
            Return Nothing
        End Try
    End Function

    Friend Shared Function InvokeHandler(ByVal Handler As MethodInfo, ByVal Worker As Object, ByVal args() As Object) As Object
        Try
            ' Invoke wraps exceptions thrown by the plugin in TargetInvocationException, so they
            ' are unwrapped the same way as in CreateWorker.
            Return Handler.Invoke(Worker, args)
        Catch ex As TargetInvocationException
            ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
            Return Nothing
        End Try
    End Function
End Class

''' <summary>
''' 内容函数执行器：运行 HandlingFunction_Content，并把插件的 ReportProgress 交给窗口线程。
''' </summary>
Public Class FunctionExWorker
    Public Delegate Sub ReportProgressCallBack(ByRef Owner As FormMain, ByVal Progress As Integer, ByVal ProgressInf As String)

    Private Worker As Object
    Private Handler As MethodInfo
    Private Owner As FormMain
    Private Report As ReportProgressCallBack

    Public Sub New(ByVal Data As FunctionEXData, ByVal Parameter As Object, ByVal OptionParameter As Object, ByVal Owner As FormMain, ByVal Report As ReportProgressCallBack)
        Me.Owner = Owner
        Me.Report = Report
        Worker = FunctionWorker.CreateWorker(Data.FunctionType, Parameter, OptionParameter)
        ' The content handler takes one String() argument.
        Handler = Data.FunctionType.GetMethod("HandlingFunction_Content", New Type() {GetType(String())})
        Dim ReportEvent As EventInfo = Data.FunctionType.GetEvent("ReportProgress")
        ' Plugins without a ReportProgress event still run; they just send no progress.
        If ReportEvent IsNot Nothing Then
            Dim OnReport As MethodInfo = GetType(FunctionExWorker).GetMethod("OnReportProgress", BindingFlags.NonPublic Or BindingFlags.Instance)
            ' Binds the private OnReportProgress of this instance to the plugin's event.
            ' CreateDelegate throws if the event's handler type does not fit an (Integer, String)
            ' signature.
            ReportEvent.AddEventHandler(Worker, [Delegate].CreateDelegate(ReportEvent.EventHandlerType, Me, OnReport))
        End If
    End Sub

    Private Sub OnReportProgress(ByVal Progress As Integer, ByVal ProgressInfo As String)
        ' BeginInvoke posts the callback to the form's thread and returns at once, so the plugin's
        ' thread does not wait for the UI.
        Owner.BeginInvoke(Report, Owner, Progress, ProgressInfo)
    End Sub

    ''' <summary>
    ''' DoWork(Nothing) 把 Nothing 作为唯一的参数交给插件。
    ''' </summary>
    Public Function DoWork(ByVal ParamArray args() As Object) As Object
        ' With a ParamArray, DoWork(Nothing) arrives as args = Nothing rather than as an array
        ' holding Nothing. It is rebuilt here so that Invoke receives exactly one argument.
        If args Is Nothing Then args = New Object() {Nothing}
        Return FunctionWorker.InvokeHandler(Handler, Worker, args)
    End Function
End Class
