' Turns a VB expression in x into a callable function. The expression is wrapped in source text
' for a class calculation with a Shared method calculate, compiled with VBCodeProvider into an
' in-memory assembly, and the method's MethodInfo is kept. Mode 0 makes x and the result Integer;
' mode 1 makes them Decimal. The constructor raises error 513 with the compiler messages when
' compilation fails, DoWork runs the stored method, and TryCompile runs the same compile only to
' report errors.
Imports System.CodeDom.Compiler
Imports System.Reflection

''' <summary>
''' StartLink代码块类
''' </summary>
''' <remarks></remarks>
Public Class CodeBlocks
    ''' <summary>
    ''' Assigned only by the constructor after a compile without errors; DoWork reads it.
    ''' </summary>
    Private ResultProgress As MethodInfo

    ''' <summary>
    ''' 生成代码块
    ''' </summary>
    ''' <param name="formula">代码块包含的计算字符串</param>
    ''' <param name="GenerateMode">代码生成方式，目前可以为0(整数)和1(带小数) 二种模式</param>
    ''' <remarks></remarks>
    Sub New(ByVal formula As String, ByVal GenerateMode As Integer)
        Dim CodeProvider As New VBCodeProvider
        Dim Parameter As New CompilerParameters
        Parameter.ReferencedAssemblies.Add("System.dll")
        Parameter.GenerateExecutable = False
        Parameter.GenerateInMemory = True
        Dim CompileCode As CompilerResults
        ' GenerateMode must be 0 or 1, the only values that produce a compile result.
        Select Case GenerateMode
            Case 0
                CompileCode = CodeProvider.CompileAssemblyFromSource(Parameter, New String() {GenerateCodeBlocks_xMath_int(formula)})
            Case 1
                CompileCode = CodeProvider.CompileAssemblyFromSource(Parameter, New String() {GenerateCodeBlocks_xMath_deci(formula)})
        End Select

        ' Every compiler message becomes part of the description of error 513, so a bad formula
        ' fails here rather than in DoWork.
        If CompileCode.Errors.Count > 0 Then Err.Raise(513, Me.ToString, CreateErrorDescription(CompileCode.Errors))
        ' These names must match the class and method written by the generator functions below.
        ResultProgress = CompileCode.CompiledAssembly.GetType("calculation").GetMethod("calculate")

    End Sub

    ''' <summary>
    ''' 创建一个代码运行的可能错误
    ''' </summary>
    ''' <param name="Errors">代码运行生成的错误集合</param>
    ''' <returns>可能的错误信息</returns>
    Private Shared Function CreateErrorDescription(ByRef Errors As CompilerErrorCollection) As String
        Dim i As Integer
        Dim Description As String = ""
        For i = 0 To Errors.Count - 1
            Description = Description & Errors.Item(i).ErrorText & vbCrLf
        Next
        Return Description
    End Function


    ''' <summary>运行代码</summary>
    Public Function DoWork(ByVal ParamArray parameters() As Object) As Object
        ' The target is Nothing because calculate is Shared. parameters must hold exactly one
        ' value of the mode's type; e.g. with mode 1 and formula "x*2+1", DoWork(3D) returns 7D.
        Return ResultProgress.Invoke(Nothing, parameters)
    End Function


    ''' <summary>
    ''' 生成一个整数模式代码段
    ''' </summary>
    ''' <param name="formula">完成度公式</param>
    ''' <returns>代码段</returns>
    ''' <remarks></remarks>
    Private Shared Function GenerateCodeBlocks_xMath_int(ByVal formula As String) As String
        Dim txt As String
        ' formula is spliced verbatim as the Return expression, so it must be a VB expression in x
        ' whose value converts to Integer.
        txt = "imports System" & vbCrLf & _
                "Public Class calculation" & vbCrLf & _
                "Public Shared Function calculate(ByVal x as Integer) as Integer" & vbCrLf & _
                "Return " & formula & vbCrLf & _
                "End Function" & vbCrLf & _
                "End Class" & vbCrLf
        Return txt
    End Function


    ''' <summary>
    ''' 生成一个小数模式代码段
    ''' </summary>
    ''' <param name="formula">完成度公式</param>
    ''' <returns>代码段</returns>
    ''' <remarks></remarks>
    Private Shared Function GenerateCodeBlocks_xMath_deci(ByVal formula As String) As String
        Dim txt As String
        ' Same template as the integer mode, with Decimal for both x and the result.
        txt = "imports System" & vbCrLf &
                "Public Class calculation" & vbCrLf &
                "Public Shared Function calculate(ByVal x as Decimal) as Decimal" & vbCrLf &
                "Return " & formula & vbCrLf &
                "End Function" & vbCrLf &
                "End Class" & vbCrLf
        Return txt
    End Function

    ''' <summary>
    ''' 测试代码公式的正确性
    ''' </summary>
    ''' <param name="formula">测试完成度公式</param>
    ''' <param name="GenerateMode">测试代码生成方式</param>
    ''' <returns>错误</returns>
    ''' <remarks></remarks>
    Public Shared Function TryCompile(ByVal formula As String, ByVal GenerateMode As Integer) As String
        Dim CodeProvider As New VBCodeProvider
        Dim Parameter As New CompilerParameters
        Parameter.ReferencedAssemblies.Add("System.dll")
        Parameter.GenerateExecutable = False
        Parameter.GenerateInMemory = True
        Dim CompileCode As CompilerResults
        Select Case GenerateMode
            Case 0
                CompileCode = CodeProvider.CompileAssemblyFromSource(Parameter, New String() {GenerateCodeBlocks_xMath_int(formula)})
            Case 1
                CompileCode = CodeProvider.CompileAssemblyFromSource(Parameter, New String() {GenerateCodeBlocks_xMath_deci(formula)})
        End Select
        ' An empty string means the formula compiled without errors.
        Return CreateErrorDescription(CompileCode.Errors)
    End Function
End Class
