Imports System.IO

''' <summary>
''' 启动窗体：读取禁用字符和插件函数，然后打开主窗口；主窗口关闭时随之关闭，程序结束。
''' </summary>
Public Class FormInitial

    Private Sub FormInitial_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both loads run in Load, before Shown constructs FormMain, so the forbidden characters
        ' and every function table are already set when the main window is created.
        ForbiddenString = GetForbiddenString()
        InitialFunctions()
    End Sub

    Private Sub FormInitial_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim Main As New FormMain
        AddHandler Main.FormClosed, Sub() Me.Close()
        Main.Show()
        ' The form is hidden rather than closed, so it stays open behind FormMain until the
        ' handler added above closes it.
        Me.Hide()
    End Sub

    ''' <summary>
    ''' 每个字符一项，与 ValvoNia 的 GetForbiddenString 读同一个文件。
    ''' </summary>
    Private Function GetForbiddenString() As List(Of Char)
        ' Every character of the file becomes one entry, line breaks included, and repeated
        ' characters are kept. A missing file makes ReadAllText throw.
        Return New List(Of Char)(File.ReadAllText(Application.StartupPath & "\ForbiddenString.txt"))
    End Function

    ''' <summary>
    ''' 加载程序目录下每个 dll 中的函数；不能加载的 dll 跳过。范围、筛选、通配修改、逻辑替换函数组以空数据
    ''' （全名、全部、该文件名；逻辑替换为全名或其类别名）开头，序号 0 即表示全部。
    ''' </summary>
    Private Sub InitialFunctions()
        ' Files and folders get separate lists because AddByTarget can put one function into
        ' either list or into both, based on its HandleTarget.
        Dim TempRangeFileList As New List(Of FunctionData) From {FunctionData.GetNullRangeFunction}
        Dim TempRangeFoldList As New List(Of FunctionData) From {FunctionData.GetNullRangeFunction}      '范围限定函数存储组
        Dim TempChooseFileList As New List(Of FunctionData) From {FunctionData.GetNullChooseFunction}
        Dim TempChooseFoldList As New List(Of FunctionData) From {FunctionData.GetNullChooseFunction}     '筛选器存储组
        Dim TempCommonFileList As New List(Of FunctionData) From {FunctionData.GetNullCommonFunction}
        Dim TempCommonFoldList As New List(Of FunctionData) From {FunctionData.GetNullCommonFunction}     '通配修改函数存储组
        Dim TempReplaceLists() As List(Of FunctionData) = {"全名", "汉字", "数字", "字母", "句子", "数", "单词"}.Select(Function(Name) New List(Of FunctionData) From {FunctionData.GetNullReplaceFunction(Name)}).ToArray     '逻辑替换函数存储组
        ' ContentFunctions is filled in place, so it is emptied first. The other tables are
        ' rebuilt from the local lists and replaced at the end.
        ContentFunctions.Clear()
        ' Only the startup folder itself is searched, not its subfolders.
        For Each DllFilePath As String In Directory.GetFiles(Application.StartupPath)
            If GetM(DllFilePath, ".").ToLower <> "dll" Then Continue For
            Dim TempFileList() As FunctionData
            Try
                ' Loading and GetFunctions share one Try, so a dll that fails at either step is
                ' skipped whole and adds nothing. Functions already gathered from earlier files
                ' are kept.
                TempFileList = FunctionData.GetFunctions(System.Reflection.Assembly.LoadFile(DllFilePath))
            Catch ex As Exception
                Continue For
            End Try
            For Each OneFunctionData As FunctionData In TempFileList
                ' HandleType picks the group: -1 range, 0 filter, 1 common, 2 replace, 3 content.
                ' Any other value is dropped without notice.
                Select Case OneFunctionData.HandleType
                    Case -1
                        AddByTarget(OneFunctionData, TempRangeFileList, TempRangeFoldList)
                    Case 0
                        AddByTarget(OneFunctionData, TempChooseFileList, TempChooseFoldList)
                    Case 1
                        AddByTarget(OneFunctionData, TempCommonFileList, TempCommonFoldList)
                    Case 2
                        ' HandleOption indexes the seven replace lists in the order of the names
                        ' above, so values outside 0 to 6 are dropped.
                        If OneFunctionData.HandleOption >= 0 AndAlso OneFunctionData.HandleOption <= 6 Then
                            TempReplaceLists(OneFunctionData.HandleOption).Add(OneFunctionData)
                        End If
                    Case 3
                        Dim NewFunctionEXData As New FunctionEXData(OneFunctionData)
                        ' Content functions are grouped by their Group key, and the first function
                        ' of a group creates its list.
                        If Not ContentFunctions.ContainsKey(NewFunctionEXData.Group) Then
                            ContentFunctions.Add(NewFunctionEXData.Group, New List(Of FunctionEXData))
                        End If
                        ContentFunctions(NewFunctionEXData.Group).Add(NewFunctionEXData)
                End Select
            Next
        Next
        ' Sort orders by PriorityLevel from high to low, so the placeholders (10000) stay first.
        RangeFileFunctions = Sorted(TempRangeFileList)
        RangeFoldFunctions = Sorted(TempRangeFoldList)
        ChooseFileFunctions = Sorted(TempChooseFileList)
        ChooseFoldFunctions = Sorted(TempChooseFoldList)
        CommonFileFunctions = Sorted(TempCommonFileList)
        CommonFoldFunctions = Sorted(TempCommonFoldList)
        ReplaceFunctions0 = Sorted(TempReplaceLists(0))
        ReplaceFunctions1 = Sorted(TempReplaceLists(1))
        ReplaceFunctions2 = Sorted(TempReplaceLists(2))
        ReplaceFunctions3 = Sorted(TempReplaceLists(3))
        ReplaceFunctions4 = Sorted(TempReplaceLists(4))
        ReplaceFunctions5 = Sorted(TempReplaceLists(5))
        ReplaceFunctions6 = Sorted(TempReplaceLists(6))
        ' Each content group is sorted on its own, by FunctionEXData's own ordering.
        For Each OneList As KeyValuePair(Of String, List(Of FunctionEXData)) In ContentFunctions
            OneList.Value.Sort()
        Next
        ' This is built after sorting, so the file-only filters keep the sorted order of
        ' ChooseFileFunctions.
        StrChooseFunctions = ChooseFileFunctions.Where(Function(f) f.HandleOption = FunctionHandleOption.FileOnly).ToArray
    End Sub

    ''' <summary>
    ''' HandleTarget 0 goes into both groups, 1 into the file group, 2 into the folder group.
    ''' </summary>
    Private Sub AddByTarget(ByVal OneFunctionData As FunctionData, ByVal FileList As List(Of FunctionData), ByVal FoldList As List(Of FunctionData))
        ' A HandleTarget other than 0, 1 or 2 puts the function into neither list.
        If OneFunctionData.HandleTarget = 0 OrElse OneFunctionData.HandleTarget = 1 Then FileList.Add(OneFunctionData)
        If OneFunctionData.HandleTarget = 0 OrElse OneFunctionData.HandleTarget = 2 Then FoldList.Add(OneFunctionData)
    End Sub

    Private Function Sorted(ByVal List As List(Of FunctionData)) As FunctionData()
        ' Sorts in place by FunctionData's own comparison, then copies the result into a new
        ' array.
        List.Sort()
        Return List.ToArray
    End Function
End Class
