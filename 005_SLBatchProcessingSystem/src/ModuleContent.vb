' Drives the content-function tab of FormMain: ContentFunctions groups FunctionEXData entries by
' name, InitialContent and RefreshContent fill the combos from the selected entry's HandleTarget
' and HandleOption, and DoWork_Content starts a run. A run takes its paths from one of two
' sources. If IsFirstCheckRange_Content finds that the chosen range is the first level matching
' the file/folder radio, the paths come from the checked or selected ListFiles items. Otherwise
' the code walks TextPath with the depth helpers and filters by extension and a choose worker. The
' work runs through Delegate.BeginInvoke off the calling thread, and Working_Content always posts
' CompleteContentAction back through Owner.BeginInvoke to restore the form and the list sorters.
Imports SLBasicFunction

Module ModuleContent

    ''' <summary>
    ''' Keyed by the group name shown in ComboContentFunctions; each list's order must match the
    ''' rows of ListContentFuntions, because the selected row's Index picks the entry in
    ''' RefreshContent, DoWork_Content and IsFirstCheckRange_Content.
    ''' </summary>
    Friend ContentFunctions As New SortedDictionary(Of String, List(Of FunctionEXData))

    ''' <summary>
    ''' Position in these tables carries the meaning: RefreshContent fills ComboContentRange from
    ''' one of them, and its SelectedIndex reaches GetFileNames as CData2, so reordering an entry
    ''' changes which walk runs. Index 4 here and index 2 in the file table expect a two-element
    ''' Decimal array as range data.
    ''' </summary>
    Private ContentRangeStrAll As String() = {"第_层文件", "第_层文件夹", "全部层文件", "第_层文件和文件夹", "从_层到_层文件"}
    Private ContentRangeStrFile As String() = {"第_层文件", "全部层文件", "从_层到_层文件"}
    Private ContentRangeStrFold As String() = {"第_层文件夹"}
    ''' <summary>
    ''' These tables back Regular functions; DoWork_Content maps them to CData1 3, 4 and 5, whose
    ''' branches walk only level 1 and never read the range data.
    ''' </summary>
    Private ContentRangeStrAllFirst As String() = {"首层文件", "首层文件夹", "首层文件和文件夹"}
    Private ContentRangeStrFileFirst As String() = {"首层文件"}
    Private ContentRangeStrFoldFirst As String() = {"首层文件夹"}

    ''' <summary>
    ''' RefreshContent sets this True while it rebuilds the controls and resets it to False on each
    ''' of its exit paths.
    ''' </summary>
    Friend ContentCheck As Boolean = False



    ''' <summary>
    ''' Adds the dictionary keys in sorted order and the StrChooseFunctions names in list order,
    ''' selecting the first of each; the choose combo's index later selects the same
    ''' StrChooseFunctions entry in DoWork_Content.
    ''' </summary>
    Friend Sub InitialContent(ByRef Owner As FormMain)
        With Owner
            For Each va In ContentFunctions
                .ComboContentFunctions.Items.Add(va.Key)
            Next
            If .ComboContentFunctions.Items.Count > 0 Then
                .ComboContentFunctions.SelectedIndex = 0
            End If
            For Each Fc In StrChooseFunctions
                .ComboContentChoose.Items.Add(Fc.FunctionName)
            Next
            .ComboContentChoose.SelectedIndex = 0
        End With
    End Sub
    Friend Sub RefreshContent(ByRef Owner As FormMain)
        ContentCheck = True
        With Owner
            ' With no row selected, the range, choose and run controls are disabled and the
            ' description cleared before leaving.
            If .ListContentFuntions.SelectedItems.Count = 0 Then SetContentState(Owner, False) : ContentCheck = False : Exit Sub
            SetContentState(Owner, True)
            .ComboContentRange.Items.Clear()
            Dim FM = ContentFunctions(.ComboContentFunctions.Text)(.ListContentFuntions.SelectedItems(0).Index)
            ' HandleTarget picks the table family: 0 the mixed file and folder tables, 1 the file
            ' tables, 2 the folder tables; -1 disables the controls the same way as having no
            ' selection.
            Select Case FM.HandleTarget
                Case -1
                    SetContentState(Owner, False) : ContentCheck = False : Exit Sub
                Case 0
                    Select Case FM.HandleOption
                        Case FunctionCanRename.Regular
                            For Each cva In ContentRangeStrAllFirst
                                .ComboContentRange.Items.Add(cva)
                            Next
                        Case FunctionCanRename.Order
                            For Each cva In ContentRangeStrAll
                                .ComboContentRange.Items.Add(cva)
                            Next
                            ' Order tables start with range data 1 in the Tag;
                            ' IsFirstCheckRange_Content reads this Tag and treats 1 at index 0 or
                            ' 1 as the first level.
                            .ComboContentRange.Tag = New ChooseData With {.Index = 0, .Data = CDec(1)}
                    End Select
                Case 1
                    Select Case FM.HandleOption
                        Case FunctionCanRename.Regular
                            For Each cva In ContentRangeStrFileFirst
                                .ComboContentRange.Items.Add(cva)
                            Next
                        Case FunctionCanRename.Order
                            For Each cva In ContentRangeStrFile
                                .ComboContentRange.Items.Add(cva)
                            Next
                            .ComboContentRange.Tag = New ChooseData With {.Index = 0, .Data = CDec(1)}
                    End Select
                Case 2
                    Select Case FM.HandleOption
                        Case FunctionCanRename.Regular
                            For Each cva In ContentRangeStrFoldFirst
                                .ComboContentRange.Items.Add(cva)
                            Next
                        Case FunctionCanRename.Order
                            For Each cva In ContentRangeStrFold
                                .ComboContentRange.Items.Add(cva)
                            Next
                            .ComboContentRange.Tag = New ChooseData With {.Index = 0, .Data = CDec(1)}
                    End Select
            End Select
            .ComboContentRange.SelectedIndex = 0
            ' When the range resolves to list view items the choose filter is disabled, because
            ' GetFileNames(Owner, …) does not apply it.
            .ComboContentChoose.Enabled = Not IsFirstCheckRange_Content(Owner)

            .TextContentDescription.Text = FM.Description & vbNewLine & "支持的文件格式："
            ' An empty ExtensionName set means no extension filter, shown as the all-files text;
            ' otherwise each extension is appended followed by a space.
            If FM.ExtensionName.Count > 0 Then
                For Each va In FM.ExtensionName
                    .TextContentDescription.Text &= va & " "
                Next
            Else
                .TextContentDescription.Text &= "全部文件"
            End If

        End With
        ContentCheck = False
    End Sub

#Region "工作线程"
    ''' <summary>
    ''' Runs the choose function at CData.Index with CData.Data on GetM(path, "\") for each path and
    ''' returns one Boolean per input in the same order; an empty list gives an empty array.
    ''' </summary>
    Private Function GetChooseTicks(ByRef FileNames As List(Of String), ByVal CData As ChooseData) As Boolean()
        Dim R1(FileNames.Count - 1) As Boolean
        Dim Ic1 As Integer = 0
        Dim CWorker As New FunctionWorker(StrChooseFunctions(CData.Index), CData.Data, Nothing)
        Dim Nt As String
        For Each Nt In FileNames
            R1(Ic1) = CWorker.DoWork(BasicFunction.GetM(Nt, "\"))
            Ic1 += 1
        Next
        Return R1
    End Function
    '获取一级目录下所有文件（不包括文件夹）。
    Private Function GetFiles(ByVal Root As String) As List(Of String)
        Dim Names As New List(Of String)
        Dim nt1 As String
        For Each nt1 In IO.Directory.GetFiles(Root)
            Names.Add(nt1)
        Next
        Dim nt2 As String
        For Each nt2 In IO.Directory.GetDirectories(Root)
            Names.AddRange(GetFiles(nt2))
        Next
        Return Names
    End Function
    '获取限定深度的所有文件（不包括文件夹）。
    Private Function GetFiles(ByVal Root As String, ByVal FromDeep As Decimal, ByVal ToDeep As Decimal) As List(Of String)
        Dim Names As New List(Of String)
        If FromDeep < 2 Then
            Dim nt1 As String
            For Each nt1 In IO.Directory.GetFiles(Root)
                Names.Add(nt1)
            Next
        End If
        If ToDeep > 1 Then
            Dim nt2 As String
            For Each nt2 In IO.Directory.GetDirectories(Root)
                Names.AddRange(GetFiles(nt2, FromDeep - 1, ToDeep - 1))
            Next
        End If
        Return Names
    End Function
    '获取指定深度的文件夹。
    Private Function GetFolders(ByVal Root As String, ByVal Deep As Decimal) As List(Of String)
        Dim Names As New List(Of String)
        If Deep = 1 Then
            Dim nt1 As String
            For Each nt1 In IO.Directory.GetDirectories(Root)
                Names.Add(nt1)
            Next
        Else
            Dim nt2 As String
            For Each nt2 In IO.Directory.GetDirectories(Root)
                Names.AddRange(GetFolders(nt2, Deep - 1))
            Next
        End If
        Return Names
    End Function

#Region "读取文件名"
    ''' <summary>
    ''' Paths come from the ListViewItem Tags: checked items when Owner.Check is checked, selected
    ''' items otherwise. The extension is taken with GetM(path, ".") and lowercased, so
    ''' ExtensionNames entries must be lowercase to match; an empty set accepts every path.
    ''' </summary>
    Private Function GetFileNames(ByRef Owner As FormMain, ByVal ExtensionNames As HashSet(Of String)) As String()
        Dim Names As New List(Of String)
        If ExtensionNames.Count > 0 Then
            If Owner.Check.Checked Then
                For Each Litem As ListViewItem In Owner.ListFiles.CheckedItems
                    Dim Vpth As String = Litem.Tag
                    If ExtensionNames.Contains(BasicFunction.GetM(Vpth, ".").ToLower) Then
                        Names.Add(Vpth)
                    End If
                Next
            Else
                For Each Litem As ListViewItem In Owner.ListFiles.SelectedItems
                    Dim Vpth As String = Litem.Tag
                    If ExtensionNames.Contains(BasicFunction.GetM(Vpth, ".").ToLower) Then
                        Names.Add(Vpth)
                    End If
                Next
            End If
        Else
            If Owner.Check.Checked Then
                For Each Litem As ListViewItem In Owner.ListFiles.CheckedItems
                    Dim Vpth As String = Litem.Tag
                    Names.Add(Vpth)
                Next
            Else
                For Each Litem As ListViewItem In Owner.ListFiles.SelectedItems
                    Dim Vpth As String = Litem.Tag
                    Names.Add(Vpth)
                Next
            End If
        End If
        Return Names.ToArray
    End Function
    ''' <summary>
    ''' CData1 names the range table: 0, 1 and 2 are the mixed, file and folder tables for Order
    ''' functions, and 3, 4 and 5 the same for Regular ones. CData2 is the selected index in that
    ''' table. Example: CData1 1, CData2 2 reads DataInf.Data as a Decimal pair, so {2, 3} collects
    ''' files two and three levels down.
    ''' </summary>
    Private Function GetFileNames(ByVal Root As String, ByVal ExtensionNames As HashSet(Of String), ByVal CData1 As Integer, ByVal CData2 As Integer, ByVal DataInf As ChooseData, ByVal ChooseWorker As FunctionWorker) As String()
        Dim Files1 As List(Of String)
        Select Case CData1
            Case 0
                Select Case CData2
                    Case 0
                        ' Single-level entries pass the same depth as both bounds, so GetFiles
                        ' keeps exactly that level.
                        Files1 = GetFiles(Root, DataInf.Data, DataInf.Data)
                    Case 1
                        Files1 = GetFolders(Root, DataInf.Data)
                    Case 2
                        Files1 = GetFiles(Root)
                    Case 3
                        Files1 = GetFiles(Root, DataInf.Data, DataInf.Data)
                        ' Files at the chosen level come first in the list, then folders at that
                        ' level.
                        Files1.AddRange(GetFolders(Root, DataInf.Data))
                    Case 4
                        Files1 = GetFiles(Root, CType(DataInf.Data, Decimal())(0), CType(DataInf.Data, Decimal())(1))
                End Select
            Case 1
                Select Case CData2
                    Case 0
                        Files1 = GetFiles(Root, DataInf.Data, DataInf.Data)
                    Case 1
                        Files1 = GetFiles(Root)
                    Case 2
                        Files1 = GetFiles(Root, CType(DataInf.Data, Decimal())(0), CType(DataInf.Data, Decimal())(1))
                End Select
            Case 2
                Select Case CData2
                    Case 0
                        Files1 = GetFolders(Root, DataInf.Data)
                End Select
            Case 3
                Select Case CData2
                    Case 0
                        ' Regular ranges are fixed at level 1: Root's own files, its immediate
                        ' subfolders, or both.
                        Files1 = GetFiles(Root, 1, 1)
                    Case 1
                        Files1 = GetFolders(Root, 1)
                    Case 2
                        Files1 = GetFiles(Root, 1, 1)
                        Files1.AddRange(GetFolders(Root, 1))
                End Select
            Case 4
                Select Case CData2
                    Case 0
                        Files1 = GetFiles(Root, 1, 1)
                End Select
            Case 5
                Select Case CData2
                    Case 0
                        Files1 = GetFolders(Root, 1)
                End Select
        End Select
        Dim Names As New List(Of String)

#Region "文本筛选"
        ' Folder paths go through the same extension test as files. Each path that passes is kept
        ' only if the choose worker returns True for GetM(path, "\").
        If ExtensionNames.Count > 0 Then
            For Each Spt As String In Files1
                Dim Vpth As String = BasicFunction.GetM(Spt, "\")
                If ExtensionNames.Contains(BasicFunction.GetM(Spt, ".").ToLower) Then
                    '再用的判断筛选
                    If ChooseWorker.DoWork(Vpth) = True Then Names.Add(Spt)
                End If
            Next
        Else
            For Each Spt As String In Files1
                Dim Vpth As String = BasicFunction.GetM(Spt, "\")
                If ChooseWorker.DoWork(Vpth) = True Then Names.Add(Spt)
            Next
        End If
#End Region
        Return Names.ToArray
    End Function
#End Region


    ''' <summary>
    ''' All control values are read here, on the calling thread, and passed as plain arguments to
    ''' the background delegate.
    ''' </summary>
    Friend Sub DoWork_Content(ByRef Owner As FormMain)

        With Owner
            SetFormState(Owner, False)
            ' Sorting stays off for the whole run and is set back to TextSorter only in
            ' CompleteContentAction, so these two steps must stay paired.
            .ListFolder.ListViewItemSorter = Nothing
            .ListFiles.ListViewItemSorter = Nothing
            Dim CRoot As String = .TextPath.Text
            Dim Cfm As FunctionEXData = ContentFunctions(.ComboContentFunctions.Text)(.ListContentFuntions.SelectedItems(0).Index)
            Dim CWorker As FunctionExWorker
            Try
                ' The selected row's Tag must hold a ChooseData whose Data is the function's
                ' argument. If construction throws, the message is shown and CompleteContentAction
                ' reverses SetFormState and the sorter change before returning.
                CWorker = New FunctionExWorker(Cfm, CType(.ListContentFuntions.SelectedItems(0).Tag, ChooseData).Data, Nothing, Owner, AddressOf ReportProgress)
            Catch ex As Exception
                MsgBox("执行应用模块：" & ex.Source & "时发生致命错误：" & vbNewLine & ex.Message & vbNewLine & "执行的工作即将中断！")
                CompleteContentAction(Owner)
                Exit Sub
            End Try
            Dim CallBack As New ContentRTAction(AddressOf CompleteContentAction)
            ' When the range resolves to first-level items matching the radio, paths are collected
            ' now from ListFiles instead of walking CRoot.
            If IsFirstCheckRange_Content(Owner) = True Then
                Dim CFNames As String() = GetFileNames(Owner, Cfm.ExtensionName)
                Dim StartDelegate As New ContentWorkDelegateNames(AddressOf Working_Content)
                ' Delegate.BeginInvoke runs Working_Content on a thread-pool thread; the
                ' AsyncCallback and state arguments are Nothing.
                StartDelegate.BeginInvoke(Owner, CWorker, Cfm.RequireFileNames, CFNames, CallBack, Nothing, Nothing)
            Else
                Dim CData1, CData2 As Integer
                ' The Tag stays Nothing unless RefreshContent stored a ChooseData; only the Order
                ' branches in GetFileNames read it.
                Dim CDataInf As ChooseData = If(.ComboContentRange.Tag Is Nothing, Nothing, CType(.ComboContentRange.Tag, ChooseData))
                Dim CwWorker As New FunctionWorker(StrChooseFunctions(.ComboContentChoose.SelectedIndex), CType(.ComboContentChoose.Tag, ChooseData).Data, Nothing)
                ' Mirrors the range tables. Example: HandleTarget 1 with Regular gives CData1 4,
                ' whose only branch takes Root's own files.
                Select Case Cfm.HandleTarget
                    Case 0
                        Select Case Cfm.HandleOption
                            Case FunctionCanRename.Regular
                                CData1 = 3
                            Case FunctionCanRename.Order
                                CData1 = 0
                        End Select
                    Case 1
                        Select Case Cfm.HandleOption
                            Case FunctionCanRename.Regular
                                CData1 = 4
                            Case FunctionCanRename.Order
                                CData1 = 1
                        End Select
                    Case 2
                        Select Case Cfm.HandleOption
                            Case FunctionCanRename.Regular
                                CData1 = 5
                            Case FunctionCanRename.Order
                                CData1 = 2
                        End Select
                End Select
                CData2 = .ComboContentRange.SelectedIndex
                Dim StartDelegate As New ContentWorkDelegate(AddressOf Working_Content)
                StartDelegate.BeginInvoke(Owner, CWorker, Cfm.RequireFileNames, CRoot, Cfm.ExtensionName, CData1, CData2, CDataInf, CwWorker, CallBack, Nothing, Nothing)
            End If

        End With
    End Sub

    Private Delegate Sub ContentWorkDelegate(ByRef Owner As FormMain, ByVal ContentWorker As FunctionExWorker, ByVal RequireFileNames As Boolean, ByVal Root As String, ByVal ExtensionNames As HashSet(Of String), ByVal CData1 As Integer, ByVal CData2 As Integer, ByVal DataInf As ChooseData, ByVal ChooseWorker As FunctionWorker, ByVal CompleteCallBack As ContentRTAction)
    Private Delegate Sub ContentWorkDelegateNames(ByRef Owner As FormMain, ByVal ContentWorker As FunctionExWorker, ByVal RequireFileNames As Boolean, ByVal FileNames As String(), ByVal CompleteCallBack As ContentRTAction)
    ''' <summary>
    ''' The directory walk runs inside the Try, so an IO error there is reported like a worker
    ''' failure. The file array is wrapped as the single element of an Object array; functions that
    ''' do not require names get Nothing.
    ''' </summary>
    Private Sub Working_Content(ByRef Owner As FormMain, ByVal ContentWorker As FunctionExWorker, ByVal RequireFileNames As Boolean, ByVal Root As String, ByVal ExtensionNames As HashSet(Of String), ByVal CData1 As Integer, ByVal CData2 As Integer, ByVal DataInf As ChooseData, ByVal ChooseWorker As FunctionWorker, ByVal CompleteCallBack As ContentRTAction)
        Try
            If RequireFileNames = True Then
                ContentWorker.DoWork(New Object() {GetFileNames(Root, ExtensionNames, CData1, CData2, DataInf, ChooseWorker)})
            Else
                ContentWorker.DoWork(Nothing)
            End If
        Catch ex As Exception
            MsgBox("执行应用模块：" & ex.Source & "时发生致命错误：" & vbNewLine & ex.Message & vbNewLine & "执行的工作即将中断！")
        End Try
        ' Posted to the form's thread after success or failure alike, so the form is re-enabled
        ' and the sorters restored in both cases.
        Owner.BeginInvoke(CompleteCallBack, Owner)
    End Sub
    ''' <summary>
    ''' Same flow for paths already taken from the list view before the call.
    ''' </summary>
    Private Sub Working_Content(ByRef Owner As FormMain, ByVal ContentWorker As FunctionExWorker, ByVal RequireFileNames As Boolean, ByVal FileNames As String(), ByVal CompleteCallBack As ContentRTAction)
        Try
            If RequireFileNames = True Then
                ContentWorker.DoWork(New Object() {FileNames})
            Else
                ContentWorker.DoWork(Nothing)
            End If
        Catch ex As Exception
            MsgBox("执行应用模块：" & ex.Source & "时发生致命错误：" & vbNewLine & ex.Message & vbNewLine & "执行的工作即将中断！")
        End Try
        Owner.BeginInvoke(CompleteCallBack, Owner)
    End Sub

    Private Sub ReportProgress(ByRef OwnerForm As FormMain, ByVal Progress As Integer, ByVal ProgressInf As String)
        With OwnerForm
            ' Progress is shown as a percentage string, e.g. 45 becomes "45%".
            .LabelContentProgress.Text = Progress.ToString & "%"
            .LabelContentProgressText.Text = ProgressInf
        End With
    End Sub

    Private Delegate Sub ContentRTAction(ByRef Owner As FormMain)
    ''' <summary>
    ''' Reverses DoWork_Content's setup: re-enables the form, resets the progress labels to their
    ''' idle text and 0%, and puts TextSorter back on both lists.
    ''' </summary>
    Private Sub CompleteContentAction(ByRef Owner As FormMain)
        SetFormState(Owner, True)
        With Owner
            .LabelContentProgressText.Text = "准备中"
            .LabelContentProgress.Text = "0%"
            .ListFolder.ListViewItemSorter = .TextSorter
            .ListFiles.ListViewItemSorter = .TextSorter
        End With
    End Sub
#End Region

    Private Sub SetContentState(ByRef Owner As FormMain, ByVal State As Boolean)
        With Owner
            .ComboContentRange.Enabled = State
            .ComboContentChoose.Enabled = State
            .LinkContentRun.Enabled = State
            ' Disabling also clears the description; enabling leaves it for RefreshContent to
            ' rewrite.
            If State = False Then
                .TextContentDescription.Text = ""
            End If
        End With
    End Sub

    ''' <summary>
    ''' Requires a selected row in ListContentFuntions. Returns True for a first-level file range
    ''' with RadioFile checked, or a first-level folder range with RadioFile cleared. For Order
    ''' functions the Tag data must also equal 1. Example: HandleTarget 1, Order, index 0, data 1,
    ''' RadioFile checked gives True; data 2 gives False and a directory walk. Mixed file-and-folder
    ''' ranges return False.
    ''' </summary>
    Friend Function IsFirstCheckRange_Content(ByRef Owner As FormMain) As Boolean
        With Owner
            Dim FM = ContentFunctions(.ComboContentFunctions.Text)(.ListContentFuntions.SelectedItems(0).Index)
            Select Case FM.HandleTarget
                Case 0
                    Select Case FM.HandleOption
                        Case FunctionCanRename.Regular
                            Select Case .ComboContentRange.SelectedIndex
                                Case 0
                                    If .RadioFile.Checked Then Return True
                                Case 1
                                    If Not .RadioFile.Checked Then Return True
                            End Select
                        Case FunctionCanRename.Order
                            Select Case .ComboContentRange.SelectedIndex
                                Case 0
                                    If .RadioFile.Checked Then
                                        If CDec(CType(.ComboContentRange.Tag, ChooseData).Data) = 1 Then Return True
                                    End If
                                Case 1
                                    If Not .RadioFile.Checked Then
                                        If CDec(CType(.ComboContentRange.Tag, ChooseData).Data) = 1 Then Return True
                                    End If
                            End Select
                    End Select
                Case 1
                    Select Case FM.HandleOption
                        Case FunctionCanRename.Regular
                            Select Case .ComboContentRange.SelectedIndex
                                Case 0
                                    If .RadioFile.Checked Then Return True
                            End Select
                        Case FunctionCanRename.Order
                            Select Case .ComboContentRange.SelectedIndex
                                Case 0
                                    If .RadioFile.Checked Then
                                        If CDec(CType(.ComboContentRange.Tag, ChooseData).Data) = 1 Then Return True
                                    End If
                            End Select
                    End Select
                Case 2
                    Select Case FM.HandleOption
                        Case FunctionCanRename.Regular
                            Select Case .ComboContentRange.SelectedIndex
                                Case 0
                                    If Not .RadioFile.Checked Then Return True
                            End Select
                        Case FunctionCanRename.Order
                            Select Case .ComboContentRange.SelectedIndex
                                Case 0
                                    If Not .RadioFile.Checked Then
                                        If CDec(CType(.ComboContentRange.Tag, ChooseData).Data) = 1 Then Return True
                                    End If
                            End Select
                    End Select
            End Select
        End With
        Return False
    End Function
End Module
