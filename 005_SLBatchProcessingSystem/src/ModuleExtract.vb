Imports System.Io

''' <summary>
''' Sets up the extraction controls on FormMain. On request it gathers files or folders under the
''' source path by level and ticks each through a chosen function. It then plans a target name for
''' every ticked item, shows a preview, and moves or copies the items on a pool thread before a
''' callback re-enables the form.
''' </summary>
Module ModuleExtract
#Region "初始化提取界面"
    ''' <summary>
    ''' This order must match the Case 0 to 4 branches in ExtractExtract and the DoExtract0 to
    ''' DoExtract4 they start.
    ''' </summary>
    Private ExtractRangeStr() As String = New String() {"全部层文件", _
                                                   "第_层文件", _
                                                   "第_层文件夹", _
                                                   "第_层文件和文件夹", _
                                                   "从_层到_层文件"}
    ''' <summary>
    ''' This order sets the combo indices that GetRenameName reads: 0 is the item name, 1 the
    ''' containing folder name.
    ''' </summary>
    Private ExtractRenameStr() As String = New String() {"文件（夹）名", _
                                                        "目录名"}
    ''' <summary>
    ''' Fills the range combo from ExtractRangeStr and the choose combo from the FileOnly entries of
    ''' StrChooseFunctions. It also gives the rename line one combo whose items come from
    ''' ExtractRenameStr. The range, choose, target and action combos each get index 0 selected, so
    ''' ExtractExtract finds a selection in each of them.
    ''' </summary>
    Friend Sub InitialExtract(ByRef Owner As FormMain)
        With Owner
            '添加选择范围
            For Each tstr In ExtractRangeStr
                .ComboExtractRange.Items.Add(tstr)
            Next
            ' Index 0 maps to range case 0, the recursive search over every level below the source
            ' folder.
            .ComboExtractRange.SelectedIndex = 0
            '添加选择方式
            For Each fd In StrChooseFunctions
                ' Only functions with HandleOption 0 are offered for extraction.
                If fd.HandleOption = FunctionHandleOption.FileOnly Then
                    ' Because entries are skipped, a position in ComboExtractChoose differs from
                    ' the StrChooseFunctions index whenever a non-FileOnly entry comes earlier in
                    ' that list.
                    .ComboExtractChoose.Items.Add(fd.FunctionName)
                End If
            Next
            ' Selecting index 0 requires at least one FileOnly entry in StrChooseFunctions, since
            ' an empty combo cannot take that index.
            .ComboExtractChoose.SelectedIndex = 0
            '更名前缀
            With .ComboListExtract
                .Lines.IntervalValue = 6
                .Lines.Add()
                For Each str As String In ExtractRenameStr
                    ' Item order follows ExtractRenameStr, so combo indices 0 and 1 are the values
                    ' GetRenameName switches on, and a typed segment reports -1.
                    .Lines(0).DefaultComboItems.Add(str)
                Next
                .Lines(0).DefaultForbiddenString = ForbiddenString
                .Lines(0).DefaultToolTipText = RenameFileToolTip
                .Lines(0).AddCombo(-1)
            End With
            '更名后缀
            .LimitComboExtractTo.SelectedIndex = 0
            '动作
            .ComboExtractAction.SelectedIndex = 0
        End With
    End Sub
    Friend Sub RefreshExtract(ByRef Owner As FormMain)
        With Owner
            ' In file mode nothing changes here, so the rename segments the user has built stay as
            ' they are.
            If .RadioFile.Checked Then
            Else
                ' Outside file mode the rename line is reset to a single combo at index 0, the
                ' item name.
                .ComboListExtract.Lines(0).Clear()
                ' The combo returned by AddCombo is set to index 0, so GetRenameName appends the
                ' item name unless the user changes it.
                .ComboListExtract.Lines(0).AddCombo(-1).SelectedIndex = 0
            End If
        End With
    End Sub
#End Region

#Region "提取"
    '获取所选复选框状态
    Private Function GetChooseTicks(ByRef FileNames As List(Of String), _
                                    ByVal CData As ChooseData) As Boolean()
        ' Dim with Count - 1 makes one slot per name. An empty list yields a zero-length array and
        ' the loop below does not run.
        Dim ReturnValue(FileNames.Count - 1) As Boolean
        Dim TIndex As Integer = 0
        ' CData.Index goes straight into StrChooseFunctions, so ComboExtractChoose.Tag must store
        ' the index in that list, not the position in the filtered combo. One FunctionWorker is
        ' built here and reused for every name.
        Dim SubFun As New FunctionWorker(StrChooseFunctions(CData.Index), CData.Data, Nothing)
        For Each str As String In FileNames
            ' Each path passes through GetM with a backslash before the worker sees it. The
            ' worker's result must be a Boolean, since DirectCast throws for any other type. Slot
            ' TIndex matches position TIndex in FileNames.
            ReturnValue(TIndex) = DirectCast(SubFun.DoWork(SLBasicFunction.BasicFunction.GetM(str, "\")), Boolean)
            TIndex = TIndex + 1
        Next
        Return ReturnValue
    End Function
    '获取更名后文件路径
    Private Function GetRenameName(ByRef FileName As String, _
                                   ByRef SavePath As String, _
                                   ByRef ReNameData As ChooseData()) As String
        ' The target always starts with SavePath and one backslash. Segments are then appended in
        ' combo order with nothing between them, so any separator has to be typed as a -1 segment.
        Dim ReturnValue As String = SavePath & "\"
        ' Count is the LINQ extension over the array and equals its Length, so the loop runs once
        ' per segment.
        Dim Count As Integer = ReNameData.Count - 1
        For I As Integer = 0 To Count
            ' An index other than -1, 0 or 1 adds nothing to the name.
            Select Case ReNameData(I).Index
                Case -1
                    ReturnValue = ReturnValue & DirectCast(ReNameData(I).Data, String)
                Case 0
                    ReturnValue = ReturnValue & SLBasicFunction.BasicFunction.GetM(FileName, "\")
                Case 1
                    ' Example: for C:\a\b\c.txt with segments (1, typed "_", 0) and SavePath
                    ' D:\Out, the result begins D:\Out\b_ and ends with the item-name segment
                    ' returned by GetM.
                    ReturnValue = ReturnValue & GetFoldName(FileName)
            End Select
        Next
        Return ReturnValue
    End Function
    '获取指定文件夹内文件，不定层数
    Private Function GetFiles(ByVal Root As String) As List(Of String)
        ' Files directly in Root are never added. The search starts from each subfolder of Root
        ' and takes every file at any depth below it.
        Dim ReturnValue As New List(Of String)
        For Each FoldName As String In System.IO.Directory.GetDirectories(Root)
            ReturnValue.AddRange(GetFilesContinue(FoldName))
        Next
        Return ReturnValue
    End Function
    '获取指定文件夹内指定文件夹内文件，不定层数
    Private Function GetFiles(ByVal Root As String, ByVal FoldNames() As String) As List(Of String)
        ' Root is not read here. Each entry in FoldNames is opened as a path as it stands, so
        ' entries must be full folder paths, and each one contributes its own files plus
        ' everything below it.
        Dim ReturnValue As New List(Of String)
        For Each FoldName As String In FoldNames
            ReturnValue.AddRange(GetFilesContinue(FoldName))
        Next
        Return ReturnValue
    End Function
    ''' <summary>
    ''' Signature for range case 0, which needs no level value. Its parameters mirror DoExtract0 so
    ''' that BeginInvoke can run that method on a pool thread.
    ''' </summary>
    Private Delegate Sub ExtractSubNull( _
                                ByRef Owner As FormMain, _
                                ByVal Root As String, _
                                ByVal FoldNames() As String, _
                                ByVal SavePath As String, _
                                ByVal ChooseData As ChooseData, _
                                ByVal ReNameData() As ChooseData, _
                                ByVal IsMove As Boolean, _
                                ByVal CompleteCallBack As ExtractRTAction)
    '获取指定文件夹内文件，不定层数，继续
    Private Function GetFilesContinue(ByVal Root As String) As List(Of String)
        ' Results are depth-first: the folder's own files come first, then each subfolder's full
        ' result, in the order Directory.GetDirectories returns them.
        Dim ReturnValue As New List(Of String)
        For Each FileName As String In System.IO.Directory.GetFiles(Root)
            ReturnValue.Add(FileName)
        Next
        For Each FoldName As String In System.IO.Directory.GetDirectories(Root)
            ReturnValue.AddRange(GetFilesContinue(FoldName))
        Next
        Return ReturnValue
    End Function
    '获取指定文件夹内指定层数的文件
    Private Function GetFiles(ByVal Root As String, ByVal FromDeep As Decimal, ByVal ToDeep As Decimal) As List(Of String)
        Dim ReturnValue As New List(Of String)
        ' A level picks the files directly inside folders at that depth below Root. Example: (1,
        ' 1) passes (0, 0) to each subfolder, which takes its files and stops. (2, 2) passes (1,
        ' 1), which skips its own files and descends once to take the files of Root's
        ' grandchildren. A ToDeep of 0 or less returns an empty list.
        If ToDeep > 0 Then
            For Each FoldName As String In System.IO.Directory.GetDirectories(Root)
                ReturnValue.AddRange(GetFilesContinue(FoldName, FromDeep - 1, ToDeep - 1))
            Next
        End If
        Return ReturnValue
    End Function
    '获取指定文件夹内指定文件夹内指定层数的文件
    Private Function GetFiles(ByVal Root As String, ByVal FoldNames() As String, ByVal FromDeep As Decimal, ByVal ToDeep As Decimal) As List(Of String)
        Dim ReturnValue As New List(Of String)
        ' Works like the Root overload, with the named folders standing in for Root's subfolders,
        ' so level 1 takes the files directly inside each named folder.
        If ToDeep > 0 Then
            For Each FoldName As String In FoldNames
                ReturnValue.AddRange(GetFilesContinue(FoldName, FromDeep - 1, ToDeep - 1))
            Next
        End If
        Return ReturnValue
    End Function
    ''' <summary>
    ''' Signature for range cases 1 to 4, which carry a level value in Data. DoExtract1 to
    ''' DoExtract3 take Data as Decimal and DoExtract4 as a Decimal array, so binding them here
    ''' relies on VB's relaxed delegate conversion. A Data of the wrong type therefore raises its
    ''' conversion error on the pool thread, not in ExtractExtract.
    ''' </summary>
    Private Delegate Sub ExtractSubData( _
                                ByRef Owner As FormMain, _
                                ByVal Root As String, _
                                ByVal FoldNames() As String, _
                                ByVal Data As Object, _
                                ByVal SavePath As String, _
                                ByVal ChooseData As ChooseData, _
                                ByVal ReNameData() As ChooseData, _
                                ByVal IsMove As Boolean, _
                                ByVal CompleteCallBack As ExtractRTAction)
    '获取指定文件夹内指定层数的文件，继续
    Private Function GetFilesContinue(ByVal Root As String, ByVal FromDeep As Decimal, ByVal ToDeep As Decimal) As List(Of String)
        ' Both depths drop by one per level. Files are collected once FromDeep falls below 1, and
        ' descent stops once ToDeep reaches 0. Called with (0, 2), it takes the files here and two
        ' levels further down, three levels in all.
        Dim ReturnValue As New List(Of String)
        ' Testing below 1 rather than equal to 0 also covers fractional and negative values. Once
        ' collection starts, it continues at every deeper level that ToDeep still allows.
        If FromDeep < 1 Then
            For Each FileName As String In System.IO.Directory.GetFiles(Root)
                ReturnValue.Add(FileName)
            Next
        End If
        ' ToDeep is checked before recursing, so a child called with ToDeep 0 still lists its own
        ' files but never opens its subfolders.
        If ToDeep > 0 Then
            For Each FoldName As String In System.IO.Directory.GetDirectories(Root)
                ReturnValue.AddRange(GetFilesContinue(FoldName, FromDeep - 1, ToDeep - 1))
            Next
        End If
        Return ReturnValue
    End Function
    '获取指定文件夹内所有（单）文件夹，指定层数
    Private Function GetFolders(ByVal Root As String, ByVal Deep As Decimal) As List(Of String)
        Dim ReturnValue As New List(Of String)
        ' Deep counts levels below Root's children: Deep 0 returns Root's immediate subfolders and
        ' Deep 1 returns their subfolders. Only folders at exactly that depth are returned, not
        ' the ones passed through. A negative or fractional Deep never equals 0, so the recursion
        ' runs out at the leaves and returns an empty list.
        If Deep = 0 Then
            For Each FoldName As String In System.IO.Directory.GetDirectories(Root)
                ReturnValue.Add(FoldName)
            Next
        Else
            For Each FoldName As String In System.IO.Directory.GetDirectories(Root)
                ReturnValue.AddRange(GetFolders(FoldName, Deep - 1))
            Next
        End If
        Return ReturnValue
    End Function
    '获取指定文件夹内指定文件夹内所有（单）文件夹，指定层数
    Private Function GetFolders(ByVal Root As String, ByVal FoldNames() As String, ByVal Deep As Decimal) As List(Of String)
        Dim ReturnValue As New List(Of String)
        ' With Deep 0 the named folders themselves are returned, which matches the Root overload
        ' when they are Root's subfolders. Deep 1 returns their direct subfolders.
        If Deep = 0 Then
            For Each FoldName As String In FoldNames
                ReturnValue.Add(FoldName)
            Next
        Else
            For Each FoldName As String In FoldNames
                ReturnValue.AddRange(GetFolders(FoldName, Deep - 1))
            Next
        End If
        Return ReturnValue
    End Function

    '提取
    Friend Sub ExtractExtract(ByRef Owner As FormMain)
        ' The form is disabled and both sorters removed for the whole run. CompleteExtractAction
        ' reverses both, so a change here needs the matching change there.
        SetFormState(Owner, False)
        Owner.ListFolder.ListViewItemSorter = Nothing
        Owner.ListFiles.ListViewItemSorter = Nothing
        '路径
        Dim ExtractPath As String
        ' Index -1 means a typed path and 0 means the source folder held in TextPath.Tag. Only
        ' these two indices assign ExtractPath.
        Select Case Owner.LimitComboExtractTo.SelectedIndex
            ' A combo reports -1 when its text was typed rather than chosen from its items, so the
            ' typed text is used as the target folder.
            Case -1
                ExtractPath = Owner.LimitComboExtractTo.Text
            Case 0
                ExtractPath = DirectCast(Owner.TextPath.Tag, String)
        End Select
        '更名部分
        Dim RenameData(Owner.ComboListExtract.Lines(0).ComboCount - 1) As ChooseData
        ' One ChooseData is built per combo on the rename line, in display order, and
        ' GetRenameName appends the segments in that same order.
        For I As Integer = 0 To Owner.ComboListExtract.Lines(0).ComboCount - 1
            ' Only typed segments (-1) carry text in Data. The others are resolved from each path
            ' in GetRenameName.
            RenameData(I) = New ChooseData With {.Index = Owner.ComboListExtract.Lines(0).Combos(I).SelectedIndex}
            Select Case RenameData(I).Index
                Case -1
                    RenameData(I).Data = Owner.ComboListExtract.Lines(0).Combos(I).Text
            End Select
        Next
        '项目的处理方式
        Dim RTAction As New ExtractRTAction(AddressOf CompleteExtractAction)
        ' Each case starts its DoExtract on a thread-pool thread through the delegate's
        ' BeginInvoke, and this method returns at once. With RadioFile checked the whole of Root
        ' is searched, otherwise only the folders from GetFileNames. Action index 0 means move,
        ' anything else copies.
        Select Case Owner.ComboExtractRange.SelectedIndex
            Case 0
                Dim SAction As New ExtractSubNull(AddressOf DoExtract0)
                If Owner.RadioFile.Checked Then
                    ' Every argument, including the Tag reads and GetFileNames in the other
                    ' branch, is evaluated here on the UI thread before the worker starts. The two
                    ' trailing Nothing arguments are BeginInvoke's AsyncCallback and state object.
                    SAction.BeginInvoke(Owner, _
                                        DirectCast(Owner.TextPath.Tag, String), _
                                        Nothing, _
                                        ExtractPath, _
                                        CType(Owner.ComboExtractChoose.Tag, ChooseData), _
                                        RenameData, _
                                        Owner.ComboExtractAction.SelectedIndex = 0, _
                                        RTAction, _
                                        Nothing, Nothing)
                Else
                    ' Root is still passed in this branch, but the DoExtract methods search only
                    ' the paths returned by GetFileNames(Owner).
                    SAction.BeginInvoke(Owner, _
                                        DirectCast(Owner.TextPath.Tag, String), _
                                        GetFileNames(Owner), _
                                        ExtractPath, _
                                        CType(Owner.ComboExtractChoose.Tag, ChooseData), _
                                        RenameData, _
                                        Owner.ComboExtractAction.SelectedIndex = 0, _
                                        RTAction, _
                                        Nothing, Nothing)
                End If
            Case 1
                ' DoExtract1 takes Data as Decimal while the delegate passes Object, so
                ' ComboExtractRange.Tag's Data must convert to Decimal when the call is made.
                Dim SAction As New ExtractSubData(AddressOf DoExtract1)
                ' For cases 1 to 3 Data is a single level number. DoExtract1 and DoExtract3 use it
                ' as both From and To.
                If Owner.RadioFile.Checked Then
                    SAction.BeginInvoke(Owner, _
                                        DirectCast(Owner.TextPath.Tag, String), _
                                        Nothing, _
                                        DirectCast(Owner.ComboExtractRange.Tag, ChooseData).Data, _
                                        ExtractPath, _
                                        CType(Owner.ComboExtractChoose.Tag, ChooseData), _
                                        RenameData, _
                                        Owner.ComboExtractAction.SelectedIndex = 0, _
                                        RTAction, _
                                        Nothing, Nothing)
                Else
                    SAction.BeginInvoke(Owner, _
                                        DirectCast(Owner.TextPath.Tag, String), _
                                        GetFileNames(Owner), _
                                        DirectCast(Owner.ComboExtractRange.Tag, ChooseData).Data, _
                                        ExtractPath, _
                                        CType(Owner.ComboExtractChoose.Tag, ChooseData), _
                                        RenameData, _
                                        Owner.ComboExtractAction.SelectedIndex = 0, _
                                        RTAction, _
                                        Nothing, Nothing)
                End If
            Case 2
                ' Case 2 handles folders only, through GetFolders and ExtractHandleFold.
                Dim SAction As New ExtractSubData(AddressOf DoExtract2)
                If Owner.RadioFile.Checked Then
                    SAction.BeginInvoke(Owner, _
                                        DirectCast(Owner.TextPath.Tag, String), _
                                        Nothing, _
                                        DirectCast(Owner.ComboExtractRange.Tag, ChooseData).Data, _
                                        ExtractPath, _
                                        CType(Owner.ComboExtractChoose.Tag, ChooseData), _
                                        RenameData, _
                                        Owner.ComboExtractAction.SelectedIndex = 0, _
                                        RTAction, _
                                        Nothing, Nothing)
                Else
                    SAction.BeginInvoke(Owner, _
                                        DirectCast(Owner.TextPath.Tag, String), _
                                        GetFileNames(Owner), _
                                        DirectCast(Owner.ComboExtractRange.Tag, ChooseData).Data, _
                                        ExtractPath, _
                                        CType(Owner.ComboExtractChoose.Tag, ChooseData), _
                                        RenameData, _
                                        Owner.ComboExtractAction.SelectedIndex = 0, _
                                        RTAction, _
                                        Nothing, Nothing)
                End If
            Case 3
                ' Case 3 applies the same level value to both file and folder handling.
                Dim SAction As New ExtractSubData(AddressOf DoExtract3)
                If Owner.RadioFile.Checked Then
                    SAction.BeginInvoke(Owner, _
                                        DirectCast(Owner.TextPath.Tag, String), _
                                        Nothing, _
                                        DirectCast(Owner.ComboExtractRange.Tag, ChooseData).Data, _
                                        ExtractPath, _
                                        CType(Owner.ComboExtractChoose.Tag, ChooseData), _
                                        RenameData, _
                                        Owner.ComboExtractAction.SelectedIndex = 0, _
                                        RTAction, _
                                        Nothing, Nothing)
                Else
                    SAction.BeginInvoke(Owner, _
                                        DirectCast(Owner.TextPath.Tag, String), _
                                        GetFileNames(Owner), _
                                        DirectCast(Owner.ComboExtractRange.Tag, ChooseData).Data, _
                                        ExtractPath, _
                                        CType(Owner.ComboExtractChoose.Tag, ChooseData), _
                                        RenameData, _
                                        Owner.ComboExtractAction.SelectedIndex = 0, _
                                        RTAction, _
                                        Nothing, Nothing)
                End If
            Case 4
                ' Data here must be a Decimal array holding From and To, read as Data(0) and
                ' Data(1).
                Dim SAction As New ExtractSubData(AddressOf DoExtract4)
                If Owner.RadioFile.Checked Then
                    SAction.BeginInvoke(Owner, _
                                        DirectCast(Owner.TextPath.Tag, String), _
                                        Nothing, _
                                        DirectCast(Owner.ComboExtractRange.Tag, ChooseData).Data, _
                                        ExtractPath, _
                                        CType(Owner.ComboExtractChoose.Tag, ChooseData), _
                                        RenameData, _
                                        Owner.ComboExtractAction.SelectedIndex = 0, _
                                        RTAction, _
                                        Nothing, Nothing)
                Else
                    SAction.BeginInvoke(Owner, _
                                        DirectCast(Owner.TextPath.Tag, String), _
                                        GetFileNames(Owner), _
                                        DirectCast(Owner.ComboExtractRange.Tag, ChooseData).Data, _
                                        ExtractPath, _
                                        CType(Owner.ComboExtractChoose.Tag, ChooseData), _
                                        RenameData, _
                                        Owner.ComboExtractAction.SelectedIndex = 0, _
                                        RTAction, _
                                        Nothing, Nothing)
                End If
        End Select
    End Sub
    '提取完成回调函数
    Private Delegate Sub ExtractRTAction( _
                                ByRef Owner As FormMain)
    ''' <summary>
    ''' Runs on the UI thread through Owner.BeginInvoke, so it can touch the controls. Restoring
    ''' TextSorter lets both lists sort again after the run.
    ''' </summary>
    Private Sub CompleteExtractAction(ByRef Owner As FormMain)
        SetFormState(Owner, True)
        Owner.ListFolder.ListViewItemSorter = Owner.TextSorter
        Owner.ListFiles.ListViewItemSorter = Owner.TextSorter
    End Sub
    '不指定文件量
    Private Sub DoExtract0(ByRef Owner As FormMain, _
                           ByVal Root As String, _
                           ByVal FoldNames() As String, _
                           ByVal SavePath As String, _
                           ByVal ChooseData As ChooseData, _
                           ByVal ReNameData() As ChooseData, _
                           ByVal IsMove As Boolean, _
                           ByVal CompleteCallBack As ExtractRTAction)
        Dim FileName As List(Of String)
        Try
            ' FoldNames is Nothing only when ExtractExtract saw RadioFile checked, in which case
            ' the whole of Root is searched.
            If FoldNames Is Nothing Then
                FileName = GetFiles(Root)
            Else
                FileName = GetFiles(Root, FoldNames)
            End If
        Catch ex As Exception
            MsgBox("在获取文件名时遇到错误：" & vbCrLf & ex.Message & vbCrLf & "操作即将终止！", MsgBoxStyle.OkOnly, "错误")
            ' A listing error ends the run before any preview but still goes on to the completion
            ' callback.
            GoTo Return0
        End Try
        ' A listing that finds nothing still reaches ExtractHandleFile, which then shows the
        ' preview with an empty list.
        ExtractHandleFile(Owner, FileName, SavePath, ChooseData, ReNameData, IsMove)
Return0:
        ' Reached on every path through this method, including a failed listing, so the form gets
        ' re-enabled. Owner.BeginInvoke runs the callback on the UI thread.
        Owner.BeginInvoke(CompleteCallBack, Owner)
    End Sub
    '指定文件量
    Private Sub DoExtract1(ByRef Owner As FormMain, _
                           ByVal Root As String, _
                           ByVal FoldNames() As String, _
                           ByVal Data As Decimal, _
                           ByVal SavePath As String, _
                           ByVal ChooseData As ChooseData, _
                           ByVal ReNameData() As ChooseData, _
                           ByVal IsMove As Boolean, _
                           ByVal CompleteCallBack As ExtractRTAction)
        Dim FileName As List(Of String)
        Try
            If FoldNames Is Nothing Then
                ' The level is passed as both From and To, so only files directly inside folders
                ' at that depth are taken. Example: Data 1 takes the files in each subfolder of
                ' Root.
                FileName = GetFiles(Root, Data, Data)
            Else
                FileName = GetFiles(Root, FoldNames, Data, Data)
            End If
        Catch ex As Exception
            MsgBox("在获取文件名时遇到错误：" & vbCrLf & ex.Message & vbCrLf & "操作即将终止！", MsgBoxStyle.OkOnly, "错误")
            GoTo Return0
        End Try
        ExtractHandleFile(Owner, FileName, SavePath, ChooseData, ReNameData, IsMove)
Return0:
        Owner.BeginInvoke(CompleteCallBack, Owner)
    End Sub
    '不指定文件量
    Private Sub DoExtract2(ByRef Owner As FormMain, _
                           ByVal Root As String, _
                           ByVal WorkFoldNames() As String, _
                           ByVal Data As Decimal, _
                           ByVal SavePath As String, _
                           ByVal ChooseData As ChooseData, _
                           ByVal ReNameData() As ChooseData, _
                           ByVal IsMove As Boolean, _
                           ByVal CompleteCallBack As ExtractRTAction)
        Dim FileName As List(Of String)
        Try
            If WorkFoldNames Is Nothing Then
                ' FileName holds folder paths here. Example: Data 0 takes Root's subfolders and
                ' Data 1 their subfolders, the same items whose parent is the level that
                ' DoExtract1 would read files from.
                FileName = GetFolders(Root, Data)
            Else
                FileName = GetFolders(Root, WorkFoldNames, Data)
            End If
        Catch ex As Exception
            MsgBox("在获取文件名时遇到错误：" & vbCrLf & ex.Message & vbCrLf & "操作即将终止！", MsgBoxStyle.OkOnly, "错误")
            GoTo Return0
        End Try
        ExtractHandleFold(Owner, FileName, SavePath, ChooseData, ReNameData, IsMove)
Return0:
        Owner.BeginInvoke(CompleteCallBack, Owner)
    End Sub
    '不指定文件量
    Private Sub DoExtract3(ByRef Owner As FormMain, _
                           ByVal Root As String, _
                           ByVal WorkFoldNames() As String, _
                           ByVal Data As Decimal, _
                           ByVal SavePath As String, _
                           ByVal ChooseData As ChooseData, _
                           ByVal ReNameData() As ChooseData, _
                           ByVal IsMove As Boolean, _
                           ByVal CompleteCallBack As ExtractRTAction)
        Dim FileName As List(Of String)
        Dim FoldName As List(Of String)
        Try
            If WorkFoldNames Is Nothing Then
                ' Files and folders at the same level are both gathered before either is handled.
                ' Each set then gets its own preview and confirmation.
                FileName = GetFiles(Root, Data, Data)
                FoldName = GetFolders(Root, Data)
            Else
                FileName = GetFiles(Root, WorkFoldNames, Data, Data)
                FoldName = GetFolders(Root, WorkFoldNames, Data)
            End If
        Catch ex As Exception
            MsgBox("在获取文件名时遇到错误：" & vbCrLf & ex.Message & vbCrLf & "操作即将终止！", MsgBoxStyle.OkOnly, "错误")
            GoTo Return0
        End Try
        ' Cancelling the file preview only returns from ExtractHandleFile, so the folder preview
        ' still follows. The folder list was gathered before any file was moved or copied.
        ExtractHandleFile(Owner, FileName, SavePath, ChooseData, ReNameData, IsMove)
        ExtractHandleFold(Owner, FoldName, SavePath, ChooseData, ReNameData, IsMove)
Return0:
        Owner.BeginInvoke(CompleteCallBack, Owner)
    End Sub
    '不指定文件量
    Private Sub DoExtract4(ByRef Owner As FormMain, _
                           ByVal Root As String, _
                           ByVal FoldNames() As String, _
                           ByVal Data() As Decimal, _
                           ByVal SavePath As String, _
                           ByVal ChooseData As ChooseData, _
                           ByVal ReNameData() As ChooseData, _
                           ByVal IsMove As Boolean, _
                           ByVal CompleteCallBack As ExtractRTAction)
        Dim FileName As List(Of String)
        Try
            If FoldNames Is Nothing Then
                ' Data(0) is From and Data(1) is To. Example: (1, 3) passes (0, 2) to each
                ' subfolder, so files one to three levels below Root are taken. A Data array with
                ' fewer than two entries throws inside this Try and ends in the listing error
                ' message.
                FileName = GetFiles(Root, Data(0), Data(1))
            Else
                FileName = GetFiles(Root, FoldNames, Data(0), Data(1))
            End If
        Catch ex As Exception
            MsgBox("在获取文件名时遇到错误：" & vbCrLf & ex.Message & vbCrLf & "操作即将终止！", MsgBoxStyle.OkOnly, "错误")
            GoTo Return0
        End Try
        ExtractHandleFile(Owner, FileName, SavePath, ChooseData, ReNameData, IsMove)
Return0:
        Owner.BeginInvoke(CompleteCallBack, Owner)
    End Sub

    '提取文件
    Private Sub ExtractHandleFile(ByRef Owner As FormMain, _
                                  ByVal FileNames As List(Of String), _
                                  ByVal SavePath As String, _
                                  ByVal ChooseData As ChooseData, _
                                  ByVal ReNameData() As ChooseData, _
                                  ByVal IsMove As Boolean)
        '获取所选状态
        Dim ReNames As New List(Of String)
        ' Ticks has one entry per path, in FileNames order, and only ticked paths get a planned
        ' name.
        Dim Ticks() As Boolean = GetChooseTicks(FileNames, ChooseData)
        ' Capacity is only a starting size, and ReNames grows past it as needed.
        ReNames.Capacity = FileNames.Count \ 2
        Dim Index As Integer = 0
        For Each FileName In FileNames
            If Ticks(Index) Then
                ' ReNames keeps FileNames order with the unticked paths left out.
                ReNames.Add(GetRenameName(FileName, SavePath, ReNameData))
            End If
            Index = Index + 1
        Next
        '提示信息
        Dim Inf As New FormExtractInf(FileNames, ReNames, Ticks, HaveRepeat(ReNames))
        ' The preview is modal and is shown from this worker thread. Any result other than Cancel
        ' starts the moves or copies with the names planned above.
        Dim ICorrect As DialogResult = Inf.ShowDialog
        ' Cancel on the preview leaves every item untouched.
        If ICorrect = Windows.Forms.DialogResult.Cancel Then
            GoTo Return0
        End If
        '开始处理
        Index = 0
        ' ReNames holds entries only for ticked items, so TIndex walks ReNames while Index walks
        ' FileNames and Ticks. TIndex also advances after a failed item, which keeps every later
        ' item paired with its own planned name.
        Dim TIndex As Integer = 0
        ' OKAll starts False on every call, so in range case 3 the folder step prompts again even
        ' if the file step chose OK.
        Dim OKAll As Boolean = False
        If IsMove Then
            For Each tName As String In FileNames
                If Ticks(Index) Then
                    Try
                        ' File.Move does not overwrite. A target that already exists, including a
                        ' duplicate name planned earlier in this run, ends up in the error prompt.
                        System.IO.File.Move(tName, ReNames(TIndex))
                    Catch ex As Exception
                        If Not OKAll Then
                            ' Yes skips this item and asks again on the next error. OK skips it
                            ' and stops all further prompts. Cancel abandons the remaining items,
                            ' and items already handled stay where they are. Any other result
                            ' carries on like Yes.
                            Select Case (New FormIOError("移动文件时错误：" & vbCrLf & ex.Message & vbCrLf & "是否继续")).ShowDialog
                                Case Windows.Forms.DialogResult.Yes
                                Case Windows.Forms.DialogResult.OK
                                    OKAll = True
                                Case Windows.Forms.DialogResult.Cancel
                                    GoTo Return0
                            End Select
                        End If
                    End Try
                    TIndex = TIndex + 1
                End If
                ' Index advances for every path, ticked or not, keeping it aligned with Ticks.
                Index = Index + 1
            Next
        Else
            For Each tName As String In FileNames
                If Ticks(Index) Then
                    Try
                        ' File.Copy with two arguments does not overwrite, so an existing target
                        ' raises an error and goes to the prompt.
                        System.IO.File.Copy(tName, ReNames(TIndex))
                    Catch ex As Exception
                        If Not OKAll Then
                            Select Case (New FormIOError("复制文件时错误：" & vbCrLf & ex.Message & vbCrLf & "是否继续")).ShowDialog
                                Case Windows.Forms.DialogResult.Yes
                                Case Windows.Forms.DialogResult.OK
                                    OKAll = True
                                Case Windows.Forms.DialogResult.Cancel
                                    GoTo Return0
                            End Select
                        End If
                    End Try
                    TIndex = TIndex + 1
                End If
                Index = Index + 1
            Next
        End If
Return0:
        ' Clearing these only drops this method's references. FileNames is ByVal, so the caller's
        ' variable is unaffected.
        FileNames = Nothing
        ReNames = Nothing
        Ticks = Nothing
    End Sub
    '提取文件夹
    Private Sub ExtractHandleFold(ByRef Owner As FormMain, _
                                  ByVal FileNames As List(Of String), _
                                  ByVal SavePath As String, _
                                  ByVal ChooseData As ChooseData, _
                                  ByVal ReNameData() As ChooseData, _
                                  ByVal IsMove As Boolean)
        '获取所选状态
        Dim ReNames As New List(Of String)
        ' Uses the same tick and planning steps as ExtractHandleFile, applied here to folder
        ' paths, so the item name and GetFoldName refer to the folder and its parent.
        Dim Ticks() As Boolean = GetChooseTicks(FileNames, ChooseData)
        ReNames.Capacity = FileNames.Count \ 2
        Dim Index As Integer = 0
        For Each FileName In FileNames
            If Ticks(Index) Then
                ReNames.Add(GetRenameName(FileName, SavePath, ReNameData))
            End If
            Index = Index + 1
        Next
        '提示信息
        Dim Inf As New FormExtractInf(FileNames, ReNames, Ticks, HaveRepeat(ReNames))
        Dim ICorrect As DialogResult = Inf.ShowDialog
        If ICorrect = Windows.Forms.DialogResult.Cancel Then
            GoTo Return0
        End If
        '开始处理
        Index = 0
        Dim TIndex As Integer = 0
        Dim OKAll As Boolean = False
        If IsMove Then
            For Each tName As String In FileNames
                If Ticks(Index) Then
                    Try
                        ' Directory.Move cannot cross volumes, so a target on another drive fails
                        ' here and goes to the prompt.
                        System.IO.Directory.Move(tName, ReNames(TIndex))
                    Catch ex As Exception
                        If Not OKAll Then
                            ' The prompt and its results match the file case: Yes skips and asks
                            ' again, OK skips and stops asking, Cancel abandons the rest.
                            Select Case (New FormIOError("移动文件时错误：" & vbCrLf & ex.Message & vbCrLf & "是否继续")).ShowDialog
                                Case Windows.Forms.DialogResult.Yes
                                Case Windows.Forms.DialogResult.OK
                                    OKAll = True
                                Case Windows.Forms.DialogResult.Cancel
                                    GoTo Return0
                            End Select
                        End If
                    End Try
                    TIndex = TIndex + 1
                End If
                Index = Index + 1
            Next
        Else
            For Each tName As String In FileNames
                If Ticks(Index) Then
                    Try
                        ' Folder copies go through CopyDirectory, and their errors get the same
                        ' prompt as file copies.
                        SLBasicFunction.BasicFunction.CopyDirectory(tName, ReNames(TIndex))
                    Catch ex As Exception
                        If Not OKAll Then
                            Select Case (New FormIOError("复制文件时错误：" & vbCrLf & ex.Message & vbCrLf & "是否继续")).ShowDialog
                                Case Windows.Forms.DialogResult.Yes
                                Case Windows.Forms.DialogResult.OK
                                    OKAll = True
                                Case Windows.Forms.DialogResult.Cancel
                                    GoTo Return0
                            End Select
                        End If
                    End Try
                    TIndex = TIndex + 1
                End If
                Index = Index + 1
            Next
        End If
Return0:
        FileNames = Nothing
        ReNames = Nothing
        Ticks = Nothing
    End Sub
    '检测重复
    Private Function HaveRepeat(ByRef Names As List(Of String)) As Boolean
        ' An empty list counts as having a repeat, so the preview gets True when nothing is
        ' ticked. Otherwise each pair is compared once with =, n(n-1)/2 comparisons in all, so 4
        ' names take 6.
        If Names.Count = 0 Then Return True
        For I As Integer = 0 To Names.Count - 2
            For II As Integer = I + 1 To Names.Count - 1
                If Names(I) = Names(II) Then
                    Return True
                End If
            Next
        Next
        Return False
    End Function
    '获取文件夹名
    Private Function GetFoldName(ByVal FileName As String) As String
        ' Splits on both separator kinds and returns the second-to-last piece. Example:
        ' C:\a\b\c.txt gives b. A path ending in a separator gives its last folder, since the
        ' final piece is empty. A name with no separator has one piece, and index -1 throws.
        Dim str() As String = FileName.Split("\"c, "/"c)
        Return str(str.Count - 2)
    End Function
#End Region

#Region "按钮"
    '全选
    Private Sub AllTick(ByRef Correct() As Boolean)
        ' The array is a reference, so this ticks every entry in the caller's own array.
        For I As Integer = 0 To Correct.Count - 1
            ' Count is the LINQ extension and equals the array's Length, so an empty array leaves
            ' the loop unrun.
            Correct(I) = True
        Next
    End Sub
#End Region
End Module
