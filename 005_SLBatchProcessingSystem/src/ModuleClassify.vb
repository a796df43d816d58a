' Sorts a list of files or folders into new subfolders. DoClassify runs on the form's thread: it
' reads the three combo lines of ComboListClassify into ChooseData and FunctionWorker arrays, then
' starts one Classify_Single_* worker through a delegate's BeginInvoke. Each worker builds a
' TreeNode tree in memory, with top-level nodes as target folders and leaves holding the source
' path in Tag, and shows it in FormClassifyInf. On any answer but Cancel it hands the tree to
' DoClassifyEX, which creates the folders and then moves or copies the items. The workers end by
' posting CompleteClassifyAction back through Owner.BeginInvoke, which re-enables the form and
' restores the list sorters. The three smart modes share one scheme: group items by a sorted key,
' take the gaps between neighbouring keys, and split wherever a gap is large compared with the
' mean gap.
Imports SLBasicFunction

Module ModuleClassify
    '分类函数

    Private Delegate Sub ClassifyRTAction(ByRef Owner As FormMain)
    ''' <summary>
    ''' These delegate types let the workers start with BeginInvoke. Their parameters are Object and
    ''' are matched by position, not by name. For Classify_Single_2 and _3, the ExtractData slot
    ''' carries the folder-name pattern, ReNameData1 carries the item rename pattern, and
    ''' ReNameData2 carries the sensitivity.
    ''' </summary>
    Private Delegate Sub ClassifyWorkType1(ByRef Owner As FormMain, ByVal FileNames As String(), ByVal ExtractData As Object, ByVal ReNameData As Object, ByVal IsFile As Boolean, ByVal IsMove As Boolean, ByVal CompleteCallBack As ClassifyRTAction)
    Private Delegate Sub ClassifyWorkType2(ByRef Owner As FormMain, ByVal FileNames As String(), ByVal ExtractData As Object, ByVal ReNameData1 As Object, ByVal ReNameData2 As Object, ByVal IsFile As Boolean, ByVal IsMove As Boolean, ByVal CompleteCallBack As ClassifyRTAction)
    Private Delegate Sub ClassifyWorkType3(ByRef Owner As FormMain, ByVal FileNames As String(), ByVal ExtractData As Object, ByVal ReNameData1 As Object, ByVal ReNameData2 As Object, ByVal Level As Object, ByVal IsFile As Boolean, ByVal IsMove As Boolean, ByVal CompleteCallBack As ClassifyRTAction)

    ''' <summary>
    ''' Order matters. DoClassify treats ComboClassifyType2 indices 0 to 3 as these four modes. For
    ''' any higher index it subtracts 4 to reach the range functions that RefreshClassify appends
    ''' after them.
    ''' </summary>
    Friend ClassifyType1Str As String() = New String() {"筛选分类", "日期智能分类", "大小智能分类", "名称长度智能分类"}
    Friend ClassifyType2Str As String() = New String() {"按字符分类"}
    ''' <summary>
    ''' These two-entry label lists, and the two below, go with the folder-name combos. Index 0
    ''' stands for a folder's first (smallest) key and index 1 for its last (largest). This matches
    ''' Case 0 and Case 1 in the naming passes of the smart workers.
    ''' </summary>
    Friend Classify_ReNameDate_Str As String() = New String() {"最小日期", "最大日期"}
    Friend Classify_ReNameFileLength_Str As String() = New String() {"最小大小", "最大大小"}
    Friend Classify_ReNameNameLength_Str As String() = New String() {"最小长度", "最大长度"}

    ''' <summary>
    ''' Set when the user answers OK in the error dialog of DoClassifyEX, so later errors in the
    ''' same run pass silently. Only a top-level DoClassifyEX call clears it.
    ''' </summary>
    Private OKAll As Boolean

    '初始化分类
    Friend Sub InitialClassify(ByRef Owner As FormMain)
        With Owner
            ' DoClassify reads Lines(0), Lines(1) and Lines(2) by index, so these three lines must
            ' exist. In filter mode they hold the conditions, the folder names and the item rename
            ' pattern. In the smart modes they hold the settings, the folder-name pattern and the
            ' item rename pattern. Extract mode reads only Lines(0), as the rename pattern.
            .ComboListClassify.Lines.IntervalValue = 6
            .ComboListClassify.Lines.Add().DefaultForbiddenString = ForbiddenString
            .ComboListClassify.Lines.Add().DefaultForbiddenString = ForbiddenString
            .ComboListClassify.Lines.Add().DefaultForbiddenString = ForbiddenString

            .ComboClassifyType1.SelectedIndex = 0
            .ComboClassifyAction.SelectedIndex = 0
        End With
    End Sub

    '刷新分类
    Friend Sub RefreshClassify(ByRef Owner As FormMain)
        With Owner
            ' The list depends on both ComboClassifyType1 and RadioFile, so it is cleared and
            ' refilled from scratch.
            .ComboClassifyType2.Items.Clear()
            Select Case .ComboClassifyType1.SelectedIndex
                Case 0
                    For Each Str As String In ClassifyType1Str
                        .ComboClassifyType2.Items.Add(Str)
                    Next
                    ' The range functions follow the four fixed modes. With RadioFile checked,
                    ' list index 4 is RangeFileFunctions(0), index 5 is RangeFileFunctions(1), and
                    ' so on; DoClassify undoes that offset.
                    If .RadioFile.Checked Then
                        For Each Fun As FunctionData In RangeFileFunctions
                            .ComboClassifyType2.Items.Add(Fun.FunctionName)
                        Next
                    Else
                        For Each Fun As FunctionData In RangeFoldFunctions
                            .ComboClassifyType2.Items.Add(Fun.FunctionName)
                        Next
                    End If
                Case 1
                    For Each Str As String In ClassifyType2Str
                        .ComboClassifyType2.Items.Add(Str)
                    Next
            End Select
            .ComboClassifyType2.SelectedIndex = 0
        End With
    End Sub

    '开始分类
    Friend Sub DoClassify(ByRef Owner As FormMain)
        With Owner
            ' The form stays disabled until CompleteClassifyAction runs. Either the worker posts
            ' it back when done, or it is called directly for the mode that has no worker.
            SetFormState(Owner, False)

            ' The sorters are dropped while the work runs and set back to Owner.TextSorter in
            ' CompleteClassifyAction.
            .ListFolder.ListViewItemSorter = Nothing
            .ListFiles.ListViewItemSorter = Nothing

            ' The callback travels with the work, so the worker can post it back to the form when
            ' it ends.
            Dim CompleteCallBack As New ClassifyRTAction(AddressOf CompleteClassifyAction)
            Select Case .ComboClassifyType1.SelectedIndex
                Case 0
                    Select Case .ComboClassifyType2.SelectedIndex
                        Case 0
                            ' Filter mode: each combo on Lines(0) becomes one condition, tried in
                            ' order. It is built from StrChooseFunctions at its selected index,
                            ' with arguments from the combo's Tag. Classify_Single_0 treats index
                            ' 0 as match-everything.
                            Dim Data1(.ComboListClassify.Lines(0).ComboCount - 1) As ChooseData
                            For I As Integer = 0 To Data1.Count - 1
                                Data1(I).Index = .ComboListClassify.Lines(0).Combos(I).SelectedIndex
                                Data1(I).Data = New FunctionWorker(StrChooseFunctions(Data1(I).Index), CType(.ComboListClassify.Lines(0).Combos(I).Tag, ChooseData).Data, Nothing)
                            Next

                            ' Data2 holds one folder name per condition, paired with Data1 by
                            ' position.
                            Dim Data2(.ComboListClassify.Lines(1).ComboCount - 1) As String
                            For I As Integer = 0 To Data1.Count - 1
                                Data2(I) = .ComboListClassify.Lines(1).Combos(I).Text
                            Next

                            Dim Data3(.ComboListClassify.Lines(2).ComboCount - 1) As ChooseData
                            For I As Integer = 0 To .ComboListClassify.Lines(2).ComboCount - 1
                                ' Inside a With block, an object initializer rebinds the leading
                                ' dot to the new ChooseData, so Owner is spelled out to reach the
                                ' form. SelectedIndex -1 means free text typed by the user and is
                                ' kept as a literal. Any other index builds a FunctionWorker from
                                ' ReplaceFunctions0. The same rule holds for the rename patterns
                                ' below.
                                Data3(I) = New ChooseData With {.Index = Owner.ComboListClassify.Lines(2).Combos(I).SelectedIndex}
                                Select Case Data3(I).Index
                                    Case -1
                                        Data3(I).Data = .ComboListClassify.Lines(2).Combos(I).Text
                                    Case Else
                                        Data3(I).Data = New FunctionWorker(ReplaceFunctions0(Data3(I).Index), CType(.ComboListClassify.Lines(2).Combos(I).Tag, ChooseData).Data, Nothing)
                                End Select
                            Next

                            Dim ClassifyWork As New ClassifyWorkType2(AddressOf Classify_Single_0)
                            ' IsMove is True only when ComboClassifyAction has index 0; any other
                            ' index copies. The work runs on a thread pool thread through the
                            ' delegate's BeginInvoke. The last two Nothing arguments are the async
                            ' callback and the state.
                            ClassifyWork.BeginInvoke(Owner, GetFileNames(Owner), Data1, Data2, Data3, .RadioFile.Checked, Not CType(.ComboClassifyAction.SelectedIndex, Boolean), CompleteCallBack, Nothing, Nothing)
                        Case 1
                            Dim Data1(.ComboListClassify.Lines(1).ComboCount - 1) As ChooseData
                            For I As Integer = 0 To Data1.Count - 1
                                ' Date mode: Lines(1) is the folder-name pattern. Index -1 keeps
                                ' literal text. Indices 0 and 1 (first or last date of a folder)
                                ' keep the combo's Tag data, which the worker uses as a date
                                ' format string. Other indices leave Data empty.
                                Data1(I) = New ChooseData With {.Index = Owner.ComboListClassify.Lines(1).Combos(I).SelectedIndex}
                                Select Case Data1(I).Index
                                    Case -1
                                        Data1(I).Data = .ComboListClassify.Lines(1).Combos(I).Text
                                    Case 0, 1
                                        Data1(I).Data = CType(.ComboListClassify.Lines(1).Combos(I).Tag, ChooseData).Data
                                End Select
                            Next

                            Dim Data2(.ComboListClassify.Lines(2).ComboCount - 1) As ChooseData
                            For I As Integer = 0 To .ComboListClassify.Lines(2).ComboCount - 1
                                Data2(I) = New ChooseData With {.Index = Owner.ComboListClassify.Lines(2).Combos(I).SelectedIndex}
                                Select Case Data2(I).Index
                                    Case -1
                                        Data2(I).Data = .ComboListClassify.Lines(2).Combos(I).Text
                                    Case Else
                                        Data2(I).Data = New FunctionWorker(ReplaceFunctions0(Data2(I).Index), CType(.ComboListClassify.Lines(2).Combos(I).Tag, ChooseData).Data, Nothing)
                                End Select
                            Next

                            Dim ClassifyWork As New ClassifyWorkType3(AddressOf Classify_Single_1)
                            ' Lines(0) holds two settings. Combo 0 picks creation, last-write or
                            ' last-access time (0, 1, 2). Combo 1 picks the sensitivity, passed as
                            ' 10 minus its index: index 0 gives SensiLevel 10, the hardest to
                            ' split, and index 9 gives 1.
                            ClassifyWork.BeginInvoke(Owner, GetFileNames(Owner), .ComboListClassify.Lines(0).Combos(0).SelectedIndex, Data1, Data2, 10 - .ComboListClassify.Lines(0).Combos(1).SelectedIndex, .RadioFile.Checked, Not CType(.ComboClassifyAction.SelectedIndex, Boolean), CompleteCallBack, Nothing, Nothing)
                        Case 2
                            ' Size mode keeps only literal text from Lines(1). The min and max
                            ' entries (0 and 1) carry no data, since the worker formats sizes
                            ' itself with TransformLength.
                            Dim Data1(.ComboListClassify.Lines(1).ComboCount - 1) As ChooseData
                            For I As Integer = 0 To Data1.Count - 1
                                Data1(I) = New ChooseData With {.Index = Owner.ComboListClassify.Lines(1).Combos(I).SelectedIndex}
                                Select Case Data1(I).Index
                                    Case -1
                                        Data1(I).Data = .ComboListClassify.Lines(1).Combos(I).Text
                                End Select
                            Next

                            Dim Data2(.ComboListClassify.Lines(2).ComboCount - 1) As ChooseData
                            For I As Integer = 0 To .ComboListClassify.Lines(2).ComboCount - 1
                                Data2(I) = New ChooseData With {.Index = Owner.ComboListClassify.Lines(2).Combos(I).SelectedIndex}
                                Select Case Data2(I).Index
                                    Case -1
                                        Data2(I).Data = .ComboListClassify.Lines(2).Combos(I).Text
                                    Case Else
                                        Data2(I).Data = New FunctionWorker(ReplaceFunctions0(Data2(I).Index), CType(.ComboListClassify.Lines(2).Combos(I).Tag, ChooseData).Data, Nothing)
                                End Select
                            Next

                            Dim ClassifyWork As New ClassifyWorkType2(AddressOf Classify_Single_2)
                            ' Here Lines(0) holds just one setting, the sensitivity, again passed
                            ' as 10 minus combo 0's index.
                            ClassifyWork.BeginInvoke(Owner, GetFileNames(Owner), Data1, Data2, 10 - .ComboListClassify.Lines(0).Combos(0).SelectedIndex, .RadioFile.Checked, Not CType(.ComboClassifyAction.SelectedIndex, Boolean), CompleteCallBack, Nothing, Nothing)
                        Case 3
                            ' Name-length mode builds its arrays just as size mode does; its
                            ' folder names print the raw length numbers.
                            Dim Data1(.ComboListClassify.Lines(1).ComboCount - 1) As ChooseData
                            For I As Integer = 0 To Data1.Count - 1
                                Data1(I) = New ChooseData With {.Index = Owner.ComboListClassify.Lines(1).Combos(I).SelectedIndex}
                                Select Case Data1(I).Index
                                    Case -1
                                        Data1(I).Data = .ComboListClassify.Lines(1).Combos(I).Text
                                End Select
                            Next

                            Dim Data2(.ComboListClassify.Lines(2).ComboCount - 1) As ChooseData
                            For I As Integer = 0 To .ComboListClassify.Lines(2).ComboCount - 1
                                Data2(I) = New ChooseData With {.Index = Owner.ComboListClassify.Lines(2).Combos(I).SelectedIndex}
                                Select Case Data2(I).Index
                                    Case -1
                                        Data2(I).Data = .ComboListClassify.Lines(2).Combos(I).Text
                                    Case Else
                                        Data2(I).Data = New FunctionWorker(ReplaceFunctions0(Data2(I).Index), CType(.ComboListClassify.Lines(2).Combos(I).Tag, ChooseData).Data, Nothing)
                                End Select
                            Next

                            Dim ClassifyWork As New ClassifyWorkType2(AddressOf Classify_Single_3)
                            ClassifyWork.BeginInvoke(Owner, GetFileNames(Owner), Data1, Data2, 10 - .ComboListClassify.Lines(0).Combos(0).SelectedIndex, .RadioFile.Checked, Not CType(.ComboClassifyAction.SelectedIndex, Boolean), CompleteCallBack, Nothing, Nothing)
                        Case Else
                            Dim ExtractData As FunctionWorker
                            If Owner.RadioFile.Checked Then
                                ' Later modes extract part of each name. The selected index minus
                                ' 4 finds the range function, so index 6 gives function 2, and its
                                ' arguments come from ComboClassifyType2's Tag. Lines(0) then
                                ' becomes the rename pattern for each item.
                                ExtractData = New FunctionWorker(RangeFileFunctions(.ComboClassifyType2.SelectedIndex - 4), CType(.ComboClassifyType2.Tag, ChooseData).Data, Nothing)
                            Else
                                ExtractData = New FunctionWorker(RangeFoldFunctions(.ComboClassifyType2.SelectedIndex - 4), CType(.ComboClassifyType2.Tag, ChooseData).Data, Nothing)
                            End If
                            Dim ReNameData(.ComboListClassify.Lines(0).ComboCount - 1) As ChooseData
                            For I As Integer = 0 To .ComboListClassify.Lines(0).ComboCount - 1
                                ReNameData(I) = New ChooseData With {.Index = Owner.ComboListClassify.Lines(0).Combos(I).SelectedIndex}
                                Select Case ReNameData(I).Index
                                    Case -1
                                        ReNameData(I).Data = .ComboListClassify.Lines(0).Combos(I).Text
                                    Case Else
                                        ReNameData(I).Data = New FunctionWorker(ReplaceFunctions0(ReNameData(I).Index), CType(.ComboListClassify.Lines(0).Combos(I).Tag, ChooseData).Data, Nothing)
                                End Select
                            Next
                            Dim ClassifyWork As New ClassifyWorkType1(AddressOf Classify_Single_Else)
                            ClassifyWork.BeginInvoke(Owner, GetFileNames(Owner), ExtractData, ReNameData, .RadioFile.Checked, Not CType(.ComboClassifyAction.SelectedIndex, Boolean), CompleteCallBack, Nothing, Nothing)
                    End Select
                Case Else
                    ' 按字符分类 has no worker, so the form is given back at once.
                    CompleteClassifyAction(Owner)
            End Select
        End With
    End Sub

    '完成分类
    Private Sub CompleteClassifyAction(ByRef Owner As FormMain)
        ' Runs on the form's thread. Workers post it there through Owner.BeginInvoke, and the
        ' direct call from DoClassify's Case Else is already on it.
        SetFormState(Owner, True)

        Owner.ListFolder.ListViewItemSorter = Owner.TextSorter
        Owner.ListFiles.ListViewItemSorter = Owner.TextSorter
    End Sub

    '分类类型0
    Private Sub Classify_Single_0(ByRef Owner As FormMain, ByVal FileNames As String(), ByVal SelectData As ChooseData(), ByVal ReNameData1 As String(), ByVal ReNameData2 As ChooseData(), ByVal IsFile As Boolean, ByVal IsMove As Boolean, ByVal CompleteCallBack As ClassifyRTAction)
        ' Filter worker: builds a tree two levels deep. Each condition that matched something gets
        ' one folder node, with one leaf per item whose Tag is the source path. Folders appear in
        ' the order their first item was met. Dir maps a folder name to its node index, because
        ' nodes added by text alone have no key to look them up by.
        Dim OutTree As New TreeNode
        Dim Dir As New Dictionary(Of String, Integer)
        Dim DirCount As Integer = 0
        For Each FileStr As String In FileNames
            Dim ChooseIndex As Integer = 0
            ' Conditions are tried in order and the first match wins, due to Exit For. Items that
            ' match none are left out of the tree and stay where they are. Example: conditions
            ' {test A, index 0} with names {"A", "Rest"} put items passing A under A and all
            ' others under Rest. An index-0 condition placed first would take every item.
            For Each ChooseDataStr As ChooseData In SelectData
                Dim Result As Boolean
                Select Case ChooseDataStr.Index
                    Case 0
                        Result = True
                    Case Else
                        ' The condition function gets only the GetM part of the path, and its
                        ' result is converted to Boolean.
                        Result = CType(CType(ChooseDataStr.Data, FunctionWorker).DoWork(New Object() {GetM(FileStr, "\")}), Boolean)
                End Select
                If Result Then
                    Dim FileName As String = GetM(FileStr, "\")
                    ' ReNameData2 gives the item's new name inside its folder; an empty pattern
                    ' gives an empty name.
                    Dim ReNameStr As String = ReName_Classify(ReNameData2, FileName)
                    If Not Dir.ContainsKey(ReNameData1(ChooseIndex)) Then
                        ' Two conditions with the same folder name land in one node, since Dir is
                        ' keyed by that name.
                        OutTree.Nodes.Add(ReNameData1(ChooseIndex)).Nodes.Add(ReNameStr).Tag = FileStr
                        Dir.Add(ReNameData1(ChooseIndex), DirCount)
                        DirCount += 1
                    Else
                        OutTree.Nodes(Dir(ReNameData1(ChooseIndex))).Nodes.Add(ReNameStr).Tag = FileStr
                    End If
                    Exit For
                End If
                ChooseIndex += 1
            Next
        Next

        Dim ClassifyInf As New FormClassifyInf(OutTree)
        ' The tree is shown in the dialog before anything on disk changes, and any result but
        ' Cancel goes ahead. Everything is written under GetP of the first path; an empty list
        ' skips the write.
        If ClassifyInf.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
            If FileNames.Count > 0 Then
                DoClassifyEX(OutTree, GetP(FileNames(0), "\"), IsFile, IsMove)
            End If
        End If
        ' The worker runs on a pool thread, so the callback is posted to the form's thread with
        ' Control.BeginInvoke rather than called here.
        Owner.BeginInvoke(CompleteCallBack, Owner)
    End Sub

    '分类类型1
    Private Sub Classify_Single_1(ByRef Owner As FormMain, ByVal FileNames As String(), ByVal DateType As Integer, ByVal ReNameData1 As ChooseData(), ByVal ReNameData2 As ChooseData(), ByVal SensiLevel As Integer, ByVal IsFile As Boolean, ByVal IsMove As Boolean, ByVal CompleteCallBack As ClassifyRTAction)
        Dim OutTree As New TreeNode
        ' Items with the same timestamp share one SortedDictionary key, so the keys come out in
        ' ascending time and the gap pass below works on distinct keys.
        Dim Dir As New SortedDictionary(Of Date, List(Of String))
        Try
            If IsFile Then
                ' DateType picks the timestamp: 0 is creation, 1 last write and 2 last access. Any
                ' other value leaves Dir empty.
                Select Case DateType
                    Case 0
                        For Each FileStr As String In FileNames
                            Dim FlInf As New IO.FileInfo(FileStr)
                            Dim T As Date = FlInf.CreationTime
                            If Dir.ContainsKey(T) Then
                                Dir(T).Add(FileStr)
                            Else
                                Dir.Add(T, New List(Of String))
                                Dir(T).Add(FileStr)
                            End If
                        Next

                    Case 1
                        For Each FileStr As String In FileNames
                            Dim FlInf As New IO.FileInfo(FileStr)
                            Dim T As Date = FlInf.LastWriteTime
                            If Dir.ContainsKey(T) Then
                                Dir(T).Add(FileStr)
                            Else
                                Dir.Add(T, New List(Of String))
                                Dir(T).Add(FileStr)
                            End If
                        Next

                    Case 2
                        For Each FileStr As String In FileNames
                            Dim FlInf As New IO.FileInfo(FileStr)
                            Dim T As Date = FlInf.LastAccessTime
                            If Dir.ContainsKey(T) Then
                                Dir(T).Add(FileStr)
                            Else
                                Dir.Add(T, New List(Of String))
                                Dir(T).Add(FileStr)
                            End If
                        Next
                End Select

            Else
                Select Case DateType
                    Case 0
                        For Each FolderStr As String In FileNames
                            Dim FlInf As New IO.FileInfo(FolderStr)
                            Dim T As Date = FlInf.CreationTime
                            If Dir.ContainsKey(T) Then
                                Dir(T).Add(FolderStr)
                            Else
                                Dir.Add(T, New List(Of String))
                                Dir(T).Add(FolderStr)
                            End If
                        Next
                    Case 1
                        For Each FolderStr As String In FileNames
                            Dim FlInf As New IO.DirectoryInfo(FolderStr)
                            Dim T As Date = FlInf.LastWriteTime
                            If Dir.ContainsKey(T) Then
                                Dir(T).Add(FolderStr)
                            Else
                                Dir.Add(T, New List(Of String))
                                Dir(T).Add(FolderStr)
                            End If
                        Next

                    Case 2
                        For Each FolderStr As String In FileNames
                            Dim FlInf As New IO.DirectoryInfo(FolderStr)
                            Dim T As Date = FlInf.LastAccessTime
                            If Dir.ContainsKey(T) Then
                                Dir(T).Add(FolderStr)
                            Else
                                Dir.Add(T, New List(Of String))
                                Dir(T).Add(FolderStr)
                            End If
                        Next
                End Select
            End If
        Catch ex As Exception
            MsgBox("在获取时间信息时遇到错误：" & vbNewLine & ex.Message & vbNewLine & "操作即将终止！", MsgBoxStyle.OkOnly, "错误")
            ' A read error ends the run without the dialog. The jump to Finish still posts the
            ' callback, so the form is re-enabled.
            GoTo Finish
        End Try

        Dim IntervalTime(FileNames.Count - 2) As Integer
        ' Dir.First throws on an empty dictionary, so at least one path is needed from here on.
        Dim LastTime As Date = Dir.First.Key
        Dim NowTime As Integer = -1
        For Each Dirr As KeyValuePair(Of Date, List(Of String)) In Dir
            ' A For loop leaves its counter one past the end, so each key group goes on writing
            ' where the last group stopped. Every item in a group gets the same entry: the gap
            ' back to the previous distinct key. The first group has no earlier key, and LastTime
            ' starts at its own key, so its items get 0. The array has one slot fewer than there
            ' are items.
            For NowTime = NowTime To Dirr.Value.Count + NowTime - 1
                If NowTime > -1 Then
                    ' DateToSec drops milliseconds, so two keys less than one second apart give a
                    ' gap of 0.
                    IntervalTime(NowTime) = DateToSec(Dirr.Key - LastTime)
                End If
            Next
            LastTime = Dirr.Key
        Next

        ' Level is the mean gap cut down to whole seconds. A gap starts a new folder when gap \
        ' Level is greater than SensiLevel. Example: gaps 10, 10 and 100 give Level 40, and 100 \
        ' 40 = 2. With SensiLevel 1 the last gap splits; with SensiLevel 2 it does not. A mean
        ' below one second, or a lone item with no gap at all, makes Level 0, so nothing splits and
        ' every item stays in one folder.
        ' LevelList holds key indices, as the folder pass below counts keys: I splits keys I and I + 1.
        Dim Level As Integer = Int(IntervalTime.DefaultIfEmpty.Average)
        Dim LevelList As New List(Of Integer)
        If Level > 0 Then
            For I As Integer = 0 To Dir.Count - 2
                If DateToSec(Dir.ElementAt(I + 1).Key - Dir.ElementAt(I).Key) \ Level > SensiLevel Then
                    LevelList.Add(I)
                End If
            Next
        End If

        ' This second pass groups the keys into folders. LevelList gets Dir.Count - 1 appended as
        ' an end marker, so the last folder always closes. LevelCount is sized before that append,
        ' has one slot per folder, and counts keys rather than items. Example: 5 keys with a split
        ' at 1 give LevelList {1, 4}. Keys 0 and 1 go to folder 0, keys 2 to 4 go to folder 1, and
        ' LevelCount is {2, 3}.
        Dim TimeStartNum As Integer = 0
        Dim LevelNum As Integer = 0
        Dim LevelCount(LevelList.Count) As Integer
        OutTree.Nodes.Add("")
        LevelList.Add(Dir.Count - 1)
        For Each Dirr As KeyValuePair(Of Date, List(Of String)) In Dir
            ' A key past the current split opens a new folder; since the split indices all differ,
            ' one key opens at most one folder.
            If TimeStartNum > LevelList(LevelNum) Then
                OutTree.Nodes.Add("")
                LevelNum += 1
                For Each File As String In Dirr.Value
                    OutTree.Nodes(LevelNum).Nodes.Add(ReName_Classify(ReNameData2, GetM(File, "\"))).Tag = File
                Next
            Else
                For Each File As String In Dirr.Value
                    OutTree.Nodes(LevelNum).Nodes.Add(ReName_Classify(ReNameData2, GetM(File, "\"))).Tag = File
                Next
            End If
            LevelCount(LevelNum) += 1
            TimeStartNum += 1
        Next

        ' Naming pass: TimeStartNum is the index of a folder's first key, and TimeStartNum +
        ' LevelCount - 1 is its last. In the example above, folder 1 starts at key 2 and ends at
        ' key 4.
        TimeStartNum = 0
        LevelNum = 0
        For Each Folder As TreeNode In OutTree.Nodes
            For Each ChooseDataStr As ChooseData In ReNameData1
                Select Case ChooseDataStr.Index
                    Case -1
                        Folder.Text += CStr(ChooseDataStr.Data)
                    Case 0
                        ' The Tag data kept by DoClassify is the format string passed to
                        ' Date.ToString.
                        Folder.Text += Dir.ElementAt(TimeStartNum).Key.ToString(CType(ChooseDataStr.Data, String))
                    Case 1
                        ' Folder names come only from ReNameData1. Two folders whose pieces render
                        ' the same become one directory on disk, because DoClassifyEX reuses a
                        ' directory that already exists.
                        Folder.Text += Dir.ElementAt(TimeStartNum + LevelCount(LevelNum) - 1).Key.ToString(CType(ChooseDataStr.Data, String))
                End Select
            Next
            TimeStartNum += LevelCount(LevelNum)
            LevelNum += 1
        Next

        Dim ClassifyInf As New FormClassifyInf(OutTree)
        If ClassifyInf.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
            If FileNames.Count > 0 Then
                DoClassifyEX(OutTree, GetP(FileNames(0), "\"), IsFile, IsMove)
            End If
        End If
Finish:
        ' Reached both after the dialog and from the error jump above.
        Owner.BeginInvoke(CompleteCallBack, Owner)
    End Sub

    '分类类型2
    Private Sub Classify_Single_2(ByRef Owner As FormMain, ByVal FileNames As String(), ByVal ReNameData1 As ChooseData(), ByVal ReNameData2 As ChooseData(), ByVal SensiLevel As Integer, ByVal IsFile As Boolean, ByVal IsMove As Boolean, ByVal CompleteCallBack As ClassifyRTAction)
        ' Size worker: the same scheme as the date worker, with byte lengths as keys. Folders are
        ' measured with MathFolderLength.
        Dim OutTree As New TreeNode
        Dim Dir As New SortedDictionary(Of Decimal, List(Of String))
        Try
            If IsFile Then
                For Each FileStr As String In FileNames
                    Dim FlInf As New IO.FileInfo(FileStr)
                    Dim T As Decimal = FlInf.Length
                    If Dir.ContainsKey(T) Then
                        Dir(T).Add(FileStr)
                    Else
                        Dir.Add(T, New List(Of String))
                        Dir(T).Add(FileStr)
                    End If
                Next
            Else
                For Each FolderStr As String In FileNames
                    Dim T As Decimal = MathFolderLength(FolderStr)
                    If Dir.ContainsKey(T) Then
                        Dir(T).Add(FolderStr)
                    Else
                        Dir.Add(T, New List(Of String))
                        Dir(T).Add(FolderStr)
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox("在获取大小信息时遇到错误：" & vbNewLine & ex.Message & vbNewLine & "操作即将终止！", MsgBoxStyle.OkOnly, "错误")
            GoTo Finish
        End Try

        ' Gaps are plain differences in bytes. As in the date worker, the first group's items get
        ' 0.
        Dim IntervalLength(FileNames.Count - 2) As Decimal
        Dim LastTime As Decimal = Dir.First.Key
        Dim NowTime As Integer = -1
        For Each Dirr As KeyValuePair(Of Decimal, List(Of String)) In Dir
            For NowTime = NowTime To Dirr.Value.Count + NowTime - 1
                If NowTime > -1 Then
                    IntervalLength(NowTime) = Dirr.Key - LastTime
                End If
            Next
            LastTime = Dirr.Key
        Next

        ' Casting to Int64 makes the split test an integer division. Example: sizes 100, 200, 300,
        ' 400 and 10400 give gaps 100, 100, 100 and 10000, so Level is 2575. Then 10000 \ 2575 =
        ' 3, which splits before 10400 with SensiLevel 1 or 2 but not with 3.
        Dim Level As Decimal = Int(IntervalLength.DefaultIfEmpty.Average)
        Dim LevelList As New List(Of Integer)
        If Level > 0 Then
            For I As Integer = 0 To Dir.Count - 2
                If CType(Dir.ElementAt(I + 1).Key - Dir.ElementAt(I).Key, Int64) \ CType(Level, Int64) > SensiLevel Then
                    LevelList.Add(I)
                End If
            Next
        End If

        Dim TimeStartNum As Integer = 0
        Dim LevelNum As Integer = 0
        Dim LevelCount(LevelList.Count) As Integer
        OutTree.Nodes.Add("")
        LevelList.Add(Dir.Count - 1)
        For Each Dirr As KeyValuePair(Of Decimal, List(Of String)) In Dir
            If TimeStartNum > LevelList(LevelNum) Then
                OutTree.Nodes.Add("")
                LevelNum += 1
                For Each File As String In Dirr.Value
                    OutTree.Nodes(LevelNum).Nodes.Add(ReName_Classify(ReNameData2, GetM(File, "\"))).Tag = File
                Next
            Else
                For Each File As String In Dirr.Value
                    OutTree.Nodes(LevelNum).Nodes.Add(ReName_Classify(ReNameData2, GetM(File, "\"))).Tag = File
                Next
            End If
            LevelCount(LevelNum) += 1
            TimeStartNum += 1
        Next

        TimeStartNum = 0
        LevelNum = 0
        For Each Folder As TreeNode In OutTree.Nodes
            For Each ChooseDataStr As ChooseData In ReNameData1
                Select Case ChooseDataStr.Index
                    Case -1
                        Folder.Text += CStr(ChooseDataStr.Data)
                    Case 0
                        ' TransformLength turns the folder's first key, in bytes, into name text;
                        ' Case 1 uses its last key.
                        Folder.Text += TransformLength(CType(Dir.ElementAt(TimeStartNum).Key, Int64))
                    Case 1
                        Folder.Text += TransformLength(CType(Dir.ElementAt(TimeStartNum + LevelCount(LevelNum) - 1).Key, Int64))
                End Select
            Next
            TimeStartNum += LevelCount(LevelNum)
            LevelNum += 1
        Next

        Dim ClassifyInf As New FormClassifyInf(OutTree)
        If ClassifyInf.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
            If FileNames.Count > 0 Then
                DoClassifyEX(OutTree, GetP(FileNames(0), "\"), IsFile, IsMove)
            End If
        End If
Finish:
        Owner.BeginInvoke(CompleteCallBack, Owner)
    End Sub

    '分类类型3
    Private Sub Classify_Single_3(ByRef Owner As FormMain, ByVal FileNames As String(), ByVal ReNameData1 As ChooseData(), ByVal ReNameData2 As ChooseData(), ByVal SensiLevel As Integer, ByVal IsFile As Boolean, ByVal IsMove As Boolean, ByVal CompleteCallBack As ClassifyRTAction)
        ' Name-length worker: the key is the character count of each GetM part, so it reads
        ' nothing from disk and has no error path.
        Dim OutTree As New TreeNode
        Dim Dir As New SortedDictionary(Of Integer, List(Of String))
        For Each FileStr As String In FileNames
            Dim T As Integer = GetM(FileStr, "\").Count
            If Dir.ContainsKey(T) Then
                Dir(T).Add(FileStr)
            Else
                Dir.Add(T, New List(Of String))
                Dir(T).Add(FileStr)
            End If
        Next

        ' Gaps count characters. Example: lengths 5, 6, 7 and 20 give gaps 1, 1 and 13, so Level
        ' is 5. Then 13 \ 5 = 2, which splits before 20 when SensiLevel is 1.
        Dim IntervalNum(FileNames.Count - 2) As Integer
        Dim LastTime As Integer = Dir.First.Key
        Dim NowTime As Integer = -1
        For Each Dirr As KeyValuePair(Of Integer, List(Of String)) In Dir
            For NowTime = NowTime To Dirr.Value.Count + NowTime - 1
                If NowTime > -1 Then
                    IntervalNum(NowTime) = Dirr.Key - LastTime
                End If
            Next
            LastTime = Dirr.Key
        Next

        Dim Level As Integer = Int(IntervalNum.DefaultIfEmpty.Average)
        Dim LevelList As New List(Of Integer)
        If Level > 0 Then
            For I As Integer = 0 To Dir.Count - 2
                If (Dir.ElementAt(I + 1).Key - Dir.ElementAt(I).Key) \ Level > SensiLevel Then
                    LevelList.Add(I)
                End If
            Next
        End If

        Dim TimeStartNum As Integer = 0
        Dim LevelNum As Integer = 0
        Dim LevelCount(LevelList.Count) As Integer
        OutTree.Nodes.Add("")
        LevelList.Add(Dir.Count - 1)
        For Each Dirr As KeyValuePair(Of Integer, List(Of String)) In Dir
            If TimeStartNum > LevelList(LevelNum) Then
                OutTree.Nodes.Add("")
                LevelNum += 1
                For Each File As String In Dirr.Value
                    OutTree.Nodes(LevelNum).Nodes.Add(ReName_Classify(ReNameData2, GetM(File, "\"))).Tag = File
                Next
            Else
                For Each File As String In Dirr.Value
                    OutTree.Nodes(LevelNum).Nodes.Add(ReName_Classify(ReNameData2, GetM(File, "\"))).Tag = File
                Next
            End If
            LevelCount(LevelNum) += 1
            TimeStartNum += 1
        Next

        TimeStartNum = 0
        LevelNum = 0
        For Each Folder As TreeNode In OutTree.Nodes
            For Each ChooseDataStr As ChooseData In ReNameData1
                Select Case ChooseDataStr.Index
                    Case -1
                        Folder.Text += CStr(ChooseDataStr.Data)
                    Case 0
                        ' Folder names use the plain numbers of the folder's first and last
                        ' length.
                        Folder.Text += Dir.ElementAt(TimeStartNum).Key.ToString
                    Case 1
                        Folder.Text += Dir.ElementAt(TimeStartNum + LevelCount(LevelNum) - 1).Key.ToString
                End Select
            Next
            TimeStartNum += LevelCount(LevelNum)
            LevelNum += 1
        Next

        Dim ClassifyInf As New FormClassifyInf(OutTree)
        If ClassifyInf.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
            If FileNames.Count > 0 Then
                DoClassifyEX(OutTree, GetP(FileNames(0), "\"), IsFile, IsMove)
            End If
        End If
        Owner.BeginInvoke(CompleteCallBack, Owner)
    End Sub

    '分类类型其他
    Private Sub Classify_Single_Else(ByRef Owner As FormMain, ByVal FileNames As String(), ByVal ExtractData As FunctionWorker, ByVal ReNameData As ChooseData(), ByVal IsFile As Boolean, ByVal IsMove As Boolean, ByVal CompleteCallBack As ClassifyRTAction)
        ' Extract worker: makes one folder per distinct extracted text, in the order each text is
        ' first met. Dir maps that text to its node index.
        Dim OutTree As New TreeNode
        Dim Dir As New Dictionary(Of String, Integer)
        Dim DirCount As Integer = 0
        For Each FileStr As String In FileNames
            Dim FileName As String = GetM(FileStr, "\")
            Dim ReNameStr As String = ReName_Classify(ReNameData, FileName)
            ' The range function returns two 1-based positions, start and end inclusive, which are
            ' fed to Mid. Example: {3, 5} on "ab123cd" gives Mid(name, 3, 3) = "123", so all items
            ' whose positions cover the same text share a folder.
            Dim ExtractCoord() As Integer = CType(ExtractData.DoWork(New Object() {FileName}), Integer())
            Dim ExtractStr As String = Mid(FileName, ExtractCoord(0), ExtractCoord(1) - ExtractCoord(0) + 1)
            If Not Dir.ContainsKey(ExtractStr) Then
                Dir.Add(ExtractStr, DirCount)
                DirCount += 1
                OutTree.Nodes.Add(ExtractStr).Nodes.Add(ReNameStr).Tag = FileStr
            Else
                OutTree.Nodes(Dir(ExtractStr)).Nodes.Add(ReNameStr).Tag = FileStr
            End If
        Next

        Dim ClassifyInf As New FormClassifyInf(OutTree)
        If ClassifyInf.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
            If FileNames.Count > 0 Then
                DoClassifyEX(OutTree, GetP(FileNames(0), "\"), IsFile, IsMove)
            End If
        End If
        Owner.BeginInvoke(CompleteCallBack, Owner)
    End Sub

    '分类类型多种
    Private Sub Classify_Multi_0(ByRef Owner As FormMain, ByVal FileNames As String(), ByVal ClassifyStr As String, ByVal ReNameData As ChooseData(), ByVal IsFile As Boolean, ByVal IsMove As Boolean, ByVal CompleteCallBack As ClassifyRTAction)
        ' Splits each GetM part at ClassifyStr and nests the pieces. Every piece but the last
        ' becomes a folder node one level deeper, and the last becomes a leaf tagged with the
        ' path. Example: "a_b_c.txt" with "_" gives a, then b, then a leaf "c.txt". It only builds
        ' the tree and posts the callback; no dialog or disk write follows.
        Dim OutTree As New TreeNode
        For Each FileStr As String In FileNames
            Dim ClassifyData() As String = Split(GetM(FileStr, "\"), ClassifyStr)
            Dim TempFold As TreeNode = OutTree
            Dim Inde As Integer = 0
            For Each Str As String In ClassifyData
                If Inde = ClassifyData.Count - 1 Then
                    TempFold.Nodes.Add(Str).Tag = FileStr
                Else
                    If TempFold.Nodes.ContainsKey(Str) Then
                        TempFold = TempFold.Nodes(Str)
                    Else
                        TempFold = TempFold.Nodes.Add(Str)
                    End If
                End If
                Inde += 1
            Next
        Next
        Owner.BeginInvoke(CompleteCallBack, Owner)
    End Sub

    '分类保存
    Private Function DoClassifyEX(ByRef Node As TreeNode, ByVal Root As String, ByVal IsFile As Boolean, ByVal IsMove As Boolean, Optional ByVal Contin As Boolean = False) As Boolean
        ' Only the top-level call clears OKAll. Recursive calls pass Contin = True, so an OK
        ' answer holds for the whole tree.
        If Not Contin Then
            OKAll = False
        End If
        Root += "\"
        For Each Folder As TreeNode In Node.Nodes
            Dim FolderPath As String = Root + Folder.Text
            ' A node without Tag is a folder: it is created if missing and walked recursively, and
            ' a False from below (Cancel) stops the whole walk at once. A node with Tag is an
            ' item, moved or copied from the path in Tag to Root plus its text.
            If Folder.Tag Is Nothing Then
                If Not IO.Directory.Exists(FolderPath) Then
                    IO.Directory.CreateDirectory(FolderPath)
                End If

                If Not DoClassifyEX(Folder, FolderPath, IsFile, IsMove, True) Then
                    Return False
                End If
            Else
                Try
                    If IsFile Then
                        If IsMove Then
                            ' Neither File.Move nor this two-argument File.Copy replaces an
                            ' existing target, so a name clash raises an error that is handled
                            ' below.
                            IO.File.Move(CType(Folder.Tag, String), FolderPath)
                        Else
                            IO.File.Copy(CType(Folder.Tag, String), FolderPath)
                        End If
                    Else
                        If IsMove Then
                            IO.Directory.Move(CType(Folder.Tag, String), FolderPath)
                        Else
                            CopyDirectory(CType(Folder.Tag, String), FolderPath)
                        End If
                    End If
                Catch ex As Exception
                    ' Yes skips this item and goes on. OK does the same and silences later errors.
                    ' Cancel returns False up the recursion. Any other result also goes on.
                    If Not OKAll Then
                        Dim IOError As New FormIOError("复制文件时错误：" & vbNewLine & ex.Message & vbNewLine & "是否继续")
                        Select Case IOError.ShowDialog
                            Case DialogResult.Yes
                            Case DialogResult.OK
                                OKAll = True
                            Case DialogResult.Cancel
                                Return False
                        End Select
                    End If
                End Try
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Builds a name by joining the pattern pieces in order: literal text for index -1, otherwise
    ''' the FunctionWorker result on MName. An empty pattern gives an empty string.
    ''' </summary>
    Private Function ReName_Classify(ByRef ReNameData As ChooseData(), ByRef MName As String) As String
        Dim ResultString As String = ""
        For I As Integer = 0 To ReNameData.Count - 1
            Select Case ReNameData(I).Index
                Case -1
                    ResultString += CType(ReNameData(I).Data, String)
                Case Else
                    ResultString += CType(ReNameData(I).Data, FunctionWorker).DoWork(New Object() {MName})
            End Select
        Next
        Return ResultString
    End Function

    '获取时间间隔秒数
    Private Function DateToSec(ByRef SpanInf As TimeSpan) As Integer
        ' Gives the whole seconds of the span, ignoring milliseconds. Example: 1 day 2 h 3 min 4 s
        ' gives 86400 + 7200 + 180 + 4 = 93784. Spans longer than about 68 years exceed Integer
        ' and throw OverflowException.
        Return SpanInf.Days * 86400 + SpanInf.Hours * 3600 + SpanInf.Minutes * 60 + SpanInf.Seconds
    End Function

End Module
