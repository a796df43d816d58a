' Loads every plugin DLL found in the startup folder, sorts the function descriptions they expose
' into categories, and shows one category at a time in a list view chosen from a combo box. At
' Load, InitialFunctions scans the folder and asks FunctionData.GetFunctions for each assembly's
' entries. It routes each entry by HandleType, HandleTarget and HandleOption into temporary lists,
' or into the grouped ContentFunctions dictionary. Each list is then sorted highest PriorityLevel
' first and stored in a field array. ComboFuncType_SelectedIndexChanged reads only those arrays
' and the dictionary, and rebuilds columns and rows from scratch on each change.
Imports System.IO
Imports SLBasicFunction.BasicFunction

Public Class FormMain
    ''' <summary>
    ''' 范围限定函数
    ''' </summary>	
    Private RangeFileFunctions() As FunctionData
    Private RangeFoldFunctions() As FunctionData
    ''' <summary>
    ''' 筛选器
    ''' </summary>	
    Private ChooseFileFunctions() As FunctionData
    Private ChooseFoldFunctions() As FunctionData
    ''' <summary>
    ''' This is the subset of ChooseFileFunctions whose HandleOption is 0, built after sorting so it
    ''' keeps the same descending priority order.
    ''' </summary>
    Private StrChooseFunctions() As FunctionData
    ''' <summary>
    ''' 通配修改器
    ''' </summary>	
    Private CommonFileFunctions() As FunctionData
    Private CommonFoldFunctions() As FunctionData
    ''' <summary>
    ''' 逻辑替换器
    ''' </summary>	
    Private ReplaceFunctions0() As FunctionData
    Private ReplaceFunctions1() As FunctionData
    Private ReplaceFunctions2() As FunctionData
    Private ReplaceFunctions3() As FunctionData
    Private ReplaceFunctions4() As FunctionData
    Private ReplaceFunctions5() As FunctionData
    Private ReplaceFunctions6() As FunctionData
    ''' <summary>
    ''' 函数字典,内容函数
    ''' </summary>	
    Private ContentFunctions As New SortedDictionary(Of String, List(Of FunctionEXData))

    ''' <summary>
    ''' 创建函数信息
    ''' </summary>	
    Private Sub InitialFunctions()
        ' Entries are collected into lists first and copied to the field arrays only after
        ' sorting, so the form never reads a half-filled or unsorted array.
        Dim TempRangeFileList As New List(Of FunctionData)
        Dim TempRangeFoldList As New List(Of FunctionData)      '范围限定函数存储组
        Dim TempChooseFileList As New List(Of FunctionData)
        Dim TempChooseFoldList As New List(Of FunctionData)     '筛选器存储组
        Dim TempCommonFileList As New List(Of FunctionData)
        Dim TempCommonFoldList As New List(Of FunctionData)     '通配修改函数存储组
        Dim TempReplaceOptionList0 As New List(Of FunctionData)
        Dim TempReplaceOptionList1 As New List(Of FunctionData)
        Dim TempReplaceOptionList2 As New List(Of FunctionData)
        Dim TempReplaceOptionList3 As New List(Of FunctionData)
        Dim TempReplaceOptionList4 As New List(Of FunctionData)
        Dim TempReplaceOptionList5 As New List(Of FunctionData)
        Dim TempReplaceOptionList6 As New List(Of FunctionData)     '逻辑替换函数存储组
        ' Only files directly in the startup folder are scanned, not subfolders. A file passes
        ' when GetM(path, ".") lowercased equals "dll", so letter case does not matter.
        For Each DllFilePath As String In Directory.GetFiles(Application.StartupPath)
            If GetM(DllFilePath, ".").ToLower = "dll" Then
                ' Load and reflection exceptions are not caught here, so they propagate out of
                ' InitialFunctions and through FormMain_Load.
                Dim TempFileList() As FunctionData = FunctionData.GetFunctions(System.Reflection.Assembly.LoadFile(DllFilePath))
                For Each OneFunctionData As FunctionData In TempFileList
                    ' HandleType picks the category, then HandleTarget (0 both, 1 file, 2 folder)
                    ' or HandleOption picks the bucket. A value that matches no Case leaves the
                    ' entry out of every list without error. For example, HandleType 1 with
                    ' HandleTarget 0 adds the entry to both the CommonFile and CommonFold lists.
                    Select Case OneFunctionData.HandleType
                        Case -1
                            Select Case OneFunctionData.HandleTarget
                                Case 0
                                    TempRangeFileList.Add(OneFunctionData)
                                    TempRangeFoldList.Add(OneFunctionData)
                                Case 1
                                    TempRangeFileList.Add(OneFunctionData)
                                Case 2
                                    TempRangeFoldList.Add(OneFunctionData)
                            End Select
                        Case 0
                            Select Case OneFunctionData.HandleTarget
                                Case 0
                                    TempChooseFileList.Add(OneFunctionData)
                                    TempChooseFoldList.Add(OneFunctionData)
                                Case 1
                                    TempChooseFileList.Add(OneFunctionData)
                                Case 2
                                    TempChooseFoldList.Add(OneFunctionData)
                            End Select
                        Case 1
                            Select Case OneFunctionData.HandleTarget
                                Case 0
                                    TempCommonFileList.Add(OneFunctionData)
                                    TempCommonFoldList.Add(OneFunctionData)
                                Case 1
                                    TempCommonFileList.Add(OneFunctionData)
                                Case 2
                                    TempCommonFoldList.Add(OneFunctionData)
                            End Select
                        Case 2
                            Select Case OneFunctionData.HandleOption
                                Case 0
                                    TempReplaceOptionList0.Add(OneFunctionData)
                                Case 1
                                    TempReplaceOptionList1.Add(OneFunctionData)
                                Case 2
                                    TempReplaceOptionList2.Add(OneFunctionData)
                                Case 3
                                    TempReplaceOptionList3.Add(OneFunctionData)
                                Case 4
                                    TempReplaceOptionList4.Add(OneFunctionData)
                                Case 5
                                    TempReplaceOptionList5.Add(OneFunctionData)
                                Case 6
                                    TempReplaceOptionList6.Add(OneFunctionData)
                            End Select
                        Case 3
                            ' The wrapper reads the extra shared fields from the entry's type. A
                            ' group's list is created the first time its Group value is seen, and
                            ' later entries of that group are appended to it.
                            Dim NewFunctionEXData As New FunctionEXData(OneFunctionData)
                            If Not ContentFunctions.ContainsKey(NewFunctionEXData.Group) Then
                                ContentFunctions.Add(NewFunctionEXData.Group, New List(Of FunctionEXData))
                            End If
                            ContentFunctions(NewFunctionEXData.Group).Add(NewFunctionEXData)
                    End Select
                Next
            End If
        Next
        ' Sort goes through FunctionData's CompareTo, which ranks higher PriorityLevel first:
        ' priorities 5, 20, 10 become 20, 10, 5. Equal priorities compare as 0 and List.Sort is
        ' not stable, so their relative order is not fixed.
        TempRangeFileList.Sort()
        TempRangeFoldList.Sort()
        TempChooseFileList.Sort()
        TempChooseFoldList.Sort()
        TempCommonFileList.Sort()
        TempCommonFoldList.Sort()
        TempReplaceOptionList0.Sort()
        TempReplaceOptionList1.Sort()
        TempReplaceOptionList2.Sort()
        TempReplaceOptionList3.Sort()
        TempReplaceOptionList4.Sort()
        TempReplaceOptionList5.Sort()
        TempReplaceOptionList6.Sort()
        ' Each group's list is sorted in place; the dictionary itself needs no sort because it
        ' keeps its keys ordered.
        For Each OneList As KeyValuePair(Of String, List(Of FunctionEXData)) In ContentFunctions
            OneList.Value.Sort()
        Next
        RangeFileFunctions = TempRangeFileList.ToArray
        RangeFoldFunctions = TempRangeFoldList.ToArray
        ChooseFileFunctions = TempChooseFileList.ToArray
        ChooseFoldFunctions = TempChooseFoldList.ToArray
        CommonFileFunctions = TempCommonFileList.ToArray
        CommonFoldFunctions = TempCommonFoldList.ToArray
        ReplaceFunctions0 = TempReplaceOptionList0.ToArray
        ReplaceFunctions1 = TempReplaceOptionList1.ToArray
        ReplaceFunctions2 = TempReplaceOptionList2.ToArray
        ReplaceFunctions3 = TempReplaceOptionList3.ToArray
        ReplaceFunctions4 = TempReplaceOptionList4.ToArray
        ReplaceFunctions5 = TempReplaceOptionList5.ToArray
        ReplaceFunctions6 = TempReplaceOptionList6.ToArray
        ' This is built from the already sorted array, so no second sort is needed.
        Dim TempOneList As New List(Of FunctionData)
        For Each OneFunctionData As FunctionData In ChooseFileFunctions
            If OneFunctionData.HandleOption = 0 Then
                TempOneList.Add(OneFunctionData)
            End If
        Next
        StrChooseFunctions = TempOneList.ToArray
    End Sub

    Private Sub FormMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' This must run before SelectedIndex is set. Assigning a new index raises
        ' SelectedIndexChanged, whose loops would fail on arrays that are still Nothing.
        InitialFunctions()      '加载函数档案
        ComboFuncType.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Indexes 0 to 3 use the four standard columns and index 4 the nine extended columns. Any
    ''' other index leaves the list empty with no columns.
    ''' </summary>
    Private Sub ComboFuncType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboFuncType.SelectedIndexChanged
        ' Columns are cleared too because index 4 uses a different column set. Each row must add
        ' exactly as many cells as its column set has.
        ListFunctions.Items.Clear() : ListFunctions.Columns.Clear()
        Select Case Me.ComboFuncType.SelectedIndex
            Case 0
                AddNormalColumn()
                ' File entries are listed before folder entries, each block in priority order; an
                ' entry with HandleTarget 0 appears once in each block. The option cell shows 无
                ' because this category has no option.
                For Each OneFunctionData As FunctionData In RangeFileFunctions
                    Dim NewListViewItem As ListViewItem = ListFunctions.Items.Add(OneFunctionData.FunctionName)
                    NewListViewItem.SubItems.Add("文件") : NewListViewItem.SubItems.Add("无") : NewListViewItem.SubItems.Add(OneFunctionData.PriorityLevel)
                Next
                For Each OneFunctionData As FunctionData In RangeFoldFunctions
                    Dim NewListViewItem As ListViewItem = ListFunctions.Items.Add(OneFunctionData.FunctionName)
                    NewListViewItem.SubItems.Add("文件夹") : NewListViewItem.SubItems.Add("无") : NewListViewItem.SubItems.Add(OneFunctionData.PriorityLevel)
                Next
            Case 1
                AddNormalColumn()
                For Each OneFunctionData As FunctionData In ChooseFileFunctions
                    Dim NewListViewItem As ListViewItem = ListFunctions.Items.Add(OneFunctionData.FunctionName)
                    NewListViewItem.SubItems.Add("文件")
                    ' HandleOption 0 labels a file-name filter and 1 a path filter; the 0 entries
                    ' are the ones copied into StrChooseFunctions.
                    Select Case OneFunctionData.HandleOption
                        Case 0 : NewListViewItem.SubItems.Add("文件名型筛选器")
                        Case 1 : NewListViewItem.SubItems.Add("路径型筛选器")
                    End Select
                    NewListViewItem.SubItems.Add(OneFunctionData.PriorityLevel)
                Next
                For Each OneFunctionData As FunctionData In ChooseFoldFunctions
                    Dim NewListViewItem As ListViewItem = ListFunctions.Items.Add(OneFunctionData.FunctionName)
                    NewListViewItem.SubItems.Add("文件夹")
                    Select Case OneFunctionData.HandleOption
                        Case 0 : NewListViewItem.SubItems.Add("文件名型筛选器")
                        Case 1 : NewListViewItem.SubItems.Add("路径型筛选器")
                    End Select
                    NewListViewItem.SubItems.Add(OneFunctionData.PriorityLevel)
                Next
            Case 2
                AddNormalColumn()
                For Each OneFunctionData As FunctionData In CommonFileFunctions
                    Dim NewListViewItem As ListViewItem = ListFunctions.Items.Add(OneFunctionData.FunctionName)
                    NewListViewItem.SubItems.Add("文件") : NewListViewItem.SubItems.Add("无") : NewListViewItem.SubItems.Add(OneFunctionData.PriorityLevel)
                Next
                For Each OneFunctionData As FunctionData In CommonFoldFunctions
                    Dim NewListViewItem As ListViewItem = ListFunctions.Items.Add(OneFunctionData.FunctionName)
                    NewListViewItem.SubItems.Add("文件夹") : NewListViewItem.SubItems.Add("无") : NewListViewItem.SubItems.Add(OneFunctionData.PriorityLevel)
                Next
            Case 3
                AddNormalColumn()
                ' The seven replace arrays are listed in HandleOption order 0 to 6. The second
                ' cell names what each option handles, in place of a file or folder target.
                For Each OneFunctionData As FunctionData In ReplaceFunctions0
                    Dim NewListViewItem As ListViewItem = ListFunctions.Items.Add(OneFunctionData.FunctionName)
                    NewListViewItem.SubItems.Add("字符串") : NewListViewItem.SubItems.Add("无") : NewListViewItem.SubItems.Add(OneFunctionData.PriorityLevel)
                Next
                For Each OneFunctionData As FunctionData In ReplaceFunctions1
                    Dim NewListViewItem As ListViewItem = ListFunctions.Items.Add(OneFunctionData.FunctionName)
                    NewListViewItem.SubItems.Add("汉字") : NewListViewItem.SubItems.Add("无") : NewListViewItem.SubItems.Add(OneFunctionData.PriorityLevel)
                Next
                For Each OneFunctionData As FunctionData In ReplaceFunctions2
                    Dim NewListViewItem As ListViewItem = ListFunctions.Items.Add(OneFunctionData.FunctionName)
                    NewListViewItem.SubItems.Add("数字") : NewListViewItem.SubItems.Add("无") : NewListViewItem.SubItems.Add(OneFunctionData.PriorityLevel)
                Next
                For Each OneFunctionData As FunctionData In ReplaceFunctions3
                    Dim NewListViewItem As ListViewItem = ListFunctions.Items.Add(OneFunctionData.FunctionName)
                    NewListViewItem.SubItems.Add("字母") : NewListViewItem.SubItems.Add("无") : NewListViewItem.SubItems.Add(OneFunctionData.PriorityLevel)
                Next
                For Each OneFunctionData As FunctionData In ReplaceFunctions4
                    Dim NewListViewItem As ListViewItem = ListFunctions.Items.Add(OneFunctionData.FunctionName)
                    NewListViewItem.SubItems.Add("句子") : NewListViewItem.SubItems.Add("无") : NewListViewItem.SubItems.Add(OneFunctionData.PriorityLevel)
                Next
                For Each OneFunctionData As FunctionData In ReplaceFunctions5
                    Dim NewListViewItem As ListViewItem = ListFunctions.Items.Add(OneFunctionData.FunctionName)
                    NewListViewItem.SubItems.Add("数") : NewListViewItem.SubItems.Add("无") : NewListViewItem.SubItems.Add(OneFunctionData.PriorityLevel)
                Next
                For Each OneFunctionData As FunctionData In ReplaceFunctions6
                    Dim NewListViewItem As ListViewItem = ListFunctions.Items.Add(OneFunctionData.FunctionName)
                    NewListViewItem.SubItems.Add("单词") : NewListViewItem.SubItems.Add("无") : NewListViewItem.SubItems.Add(OneFunctionData.PriorityLevel)
                Next
            Case 4
                AddEXColumn()
                ' Groups come out in dictionary key order and, within a group, by descending
                ' priority.
                For Each OneList As KeyValuePair(Of String, List(Of FunctionEXData)) In ContentFunctions
                    For Each OneFunctionEXData As FunctionEXData In OneList.Value
                        Dim NewListViewItem As ListViewItem = ListFunctions.Items.Add(OneFunctionEXData.FunctionName)
                        ' Content entries have no file or folder target, so the target cell always
                        ' shows 无.
                        NewListViewItem.SubItems.Add("无")
                        Select Case OneFunctionEXData.HandleOption
                            Case 0 : NewListViewItem.SubItems.Add("单层")
                            Case 1 : NewListViewItem.SubItems.Add("多层")
                        End Select
                        NewListViewItem.SubItems.Add(OneFunctionEXData.PriorityLevel)
                        NewListViewItem.SubItems.Add(OneList.Key)
                        ' ExtensionName is a lowercased set without duplicates, so "JPG png jpg"
                        ' in the plugin shows as two extensions. A HashSet's enumeration order is
                        ' not guaranteed, so the joined text may list them in a different order
                        ' than the source.
                        NewListViewItem.SubItems.Add(String.Join(" ", OneFunctionEXData.ExtensionName))
                        ' The Boolean is shown as its text, True or False.
                        NewListViewItem.SubItems.Add(OneFunctionEXData.RequireFileNames.ToString)
                        NewListViewItem.SubItems.Add(OneFunctionEXData.Description)
                        NewListViewItem.SubItems.Add(OneFunctionEXData.ImagePath)
                    Next
                Next
        End Select
    End Sub

    ''' <summary>
    ''' These four columns match the four cells added per row for combo indexes 0 to 3.
    ''' </summary>
    Private Sub AddNormalColumn()
        With ListFunctions
            .Columns.Add("函数名").Width = 100
            .Columns.Add("处理对象")
            .Columns.Add("处理选项").Width = 140
            .Columns.Add("优先级")
        End With
    End Sub

    ''' <summary>
    ''' These nine columns follow the order in which cells are added for index 4; the two long text
    ''' columns get 300 pixels each.
    ''' </summary>
    Private Sub AddEXColumn()
        With ListFunctions
            .Columns.Add("函数名").Width = 100
            .Columns.Add("处理对象") : .Columns.Add("处理选项") : .Columns.Add("优先级") : .Columns.Add("组别") : .Columns.Add("扩展名") : .Columns.Add("需求文件名") : .Columns.Add("介绍").Width = 300 : .Columns.Add("图像路径").Width = 300
        End With
    End Sub
End Class
