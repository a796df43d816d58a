Imports System.IO
Imports System.Reflection
Imports FunctionViewer
Imports Xunit

''' <summary>
''' These are shaped like plug-in classes, exposing their data as public shared fields, so that
''' GetFunctions reads them from this test assembly.
''' </summary>
Public Class LowSLFunction
    Public Shared FunctionName As String = "低", HandleType As Integer = 1, HandleTarget As Integer = 2, HandleOption As Integer = 0, PriorityLevel As Integer = 5
End Class
Public Class HighSLFunction
    Public Shared FunctionName As String = "高", HandleType As Integer = 2, HandleTarget As Integer = 0, HandleOption As Integer = 6, PriorityLevel As Integer = 20
End Class
''' <summary>
''' The name does not end in SLFunction, so GetFunctions skips it, as the two-item result below
''' confirms.
''' </summary>
Public Class HighSLFunctionHelper
    Public Shared FunctionName As String = "不是插件"
End Class

Public Class ViewerProviderTests
    <Fact>
    Public Sub GetFunctionsReadsPluginsAndSortsByPriority()
        Dim list = FunctionData.GetFunctions(GetType(LowSLFunction).Assembly).ToList
        ' Sorting puts the higher PriorityLevel first, so 20 comes before 5.
        list.Sort()
        Assert.Equal({"高", "低"}, list.Select(Function(f) f.FunctionName).ToArray)
        Dim high = list(0)
        Assert.Equal({2, 0, 6, 20}, {high.HandleType, high.HandleTarget, high.HandleOption, high.PriorityLevel})
        Assert.Same(GetType(HighSLFunction), high.FunctionType)
    End Sub

    <Fact>
    Public Sub ProviderCompilesAPluginBesideItself()
        Using form As New FunctionProvider.FormMain
            form.Show()
            form.TextDllName.Text = "ProbePlugin"
            form.TextTitle.Text = "探针"
            ' The code begins with the {0} format placeholder, which the provider fills before
            ' compiling.
            form.TextCode.Text = "{0}" & vbNewLine &
                "Public Class ProbeSLFunction" & vbNewLine &
                "    Public Shared FunctionName As String = ""探针"", HandleType As Integer = 1, HandleTarget As Integer = 0, HandleOption As Integer = 0, PriorityLevel As Integer = 3" & vbNewLine &
                "End Class"
            Dim texts = Messages(Sub() form.ButtonGenerate.PerformClick(), 1)
            Assert.Equal("编译成功！", texts(0))
            ' Loading from bytes leaves the file unlocked, which lets the later generation write
            ' to the same path.
            Dim dll = Assembly.Load(File.ReadAllBytes(Path.Combine(Application.StartupPath, "ProbePlugin.dll")))
            Assert.Equal("探针", dll.GetCustomAttribute(Of AssemblyTitleAttribute).Title)
            Assert.Equal("探针", FunctionData.GetFunctions(dll).Single.FunctionName)

            ' y is undefined, so compiling fails, and the message names it as a separate word.
            form.TextCode.Text = "{0}" & vbNewLine & "Public Class BrokenSLFunction" & vbNewLine & "    Public Shared X As Integer = y" & vbNewLine & "End Class"
            texts = Messages(Sub() form.ButtonGenerate.PerformClick(), 1)
            Assert.StartsWith("编译不成功", texts(0))
            Assert.Matches("\Wy\W", texts(0))
        End Using
    End Sub
End Class
