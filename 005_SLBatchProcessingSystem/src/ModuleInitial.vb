''' <summary>
''' Sets up and refreshes the main form's controls, and fills its folder and file lists in the
''' background. InitialMain and RefreshMain pass one FormMain to each section's setup or refresh
''' routine in turn. ReFreshFolders and ReFreshList each start a BackgroundWorker with the chosen
''' root. If that worker is still busy, they start a 500 ms timer instead. The timer's Tag holds the
''' form, and each tick retries with the path in TextPath until the worker is free.
''' </summary>
Module ModuleInitial

    ''' <summary>
    ''' 控件初始化及异步处理
    ''' </summary>

    Friend ForbiddenString As List(Of Char)

    '''<summary>范围限定函数</summary>
    Friend RangeFileFunctions() As FunctionData
    Friend RangeFoldFunctions() As FunctionData

    '''<summary>初始化控件</summary>
    Friend Sub InitialMain(ByRef Owner As FormMain)
        InitialCommon(Owner)
        InitialReplace(Owner)
        InitialExtract(Owner)
        InitialClassify(Owner)
        InitialContent(Owner)
        ' The drive list is filled last, after every section has been set up.
        ReFreshDrives(Owner)
    End Sub

    '''<summary>刷新控件</summary>
    Friend Sub RefreshMain(ByRef Owner As FormMain)
        RefreshCommon(Owner)
        RefreshReplace(Owner)
        RefreshExtract(Owner)
        RefreshClassify(Owner)
        RefreshContent(Owner)
    End Sub

    '''<summary>刷新驱动器</summary>
    Friend Sub ReFreshDrives(ByRef Owner As FormMain)
        With Owner
            For Each itm As System.IO.DriveInfo In System.IO.DriveInfo.GetDrives
                If itm.IsReady = True Then
                    .ComboDrive.Items.Add(itm.RootDirectory.FullName)
                End If
            Next
            ' Index 0 exists only if at least one ready drive was added above.
            .ComboDrive.SelectedIndex = 0
        End With
    End Sub

    ''' <summary>
    ''' 文件夹后台处理
    ''' </summary>

    '''<summary>处理忙时间隔</summary>
    Private WithEvents TimerWaitRFFolder As Timer

    ''' <summary>
    ''' Root is ByRef, so appending the separator also changes the caller's variable.
    ''' </summary>
    Friend Sub ReFreshFolders(ByRef Owner As FormMain, ByRef Root As String)

        With Owner
            ' An earlier retry timer is stopped, and assigning this WithEvents field detaches its
            ' Tick, so only the newest timer's Tick is handled.
            If TimerWaitRFFolder IsNot Nothing Then TimerWaitRFFolder.Dispose()
            TimerWaitRFFolder = Nothing

            ' A two-character path such as "C:" becomes "C:\", which names the drive's root.
            If Root.Count = 2 Then Root = Root & "\"
            ' The root is kept in the text box even while a load runs, so the retries load it.
            .TextPath.Text = Root
            .TextPath.Tag = Root
            ' While a load is running, this call only arms the retry timer and returns. The
            ' running load is neither cancelled nor restarted.
            If .BackFolder.IsBusy = True Then
                TimerWaitRFFolder = New Timer
                TimerWaitRFFolder.Interval = 500
                TimerWaitRFFolder.Tag = Owner
                TimerWaitRFFolder.Enabled = True
                Exit Sub
            End If

            .PictureWait.Visible = True
            ' The watcher is switched off while the list is rebuilt. This code does not switch it
            ' back on.
            .Watcher.EnableRaisingEvents = False
            .ListFolder.Items.Clear()
            ' Removing the sorter leaves items in the order the worker adds them.
            .ListFolder.ListViewItemSorter = Nothing

            .BackFolder.RunWorkerAsync(Root)
        End With

    End Sub

    Private Sub TimerFolder_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerWaitRFFolder.Tick
        Dim sndr As Timer = sender
        With DirectCast(sndr.Tag, FormMain)
            ' Each tick retries with the current TextPath text, the Root last requested.
            If .BackFolder.IsBusy = False Then
                With .TextPath
                    ReFreshFolders(DirectCast(sndr.Tag, FormMain), .Text)
                End With
            End If
        End With
    End Sub

    ''' <summary>
    ''' 文件后台处理
    ''' </summary>

    Structure GetFileData

        '''<summary>读取路径</summary>
        Dim Root As String

        '''<summary>是否读取文件类型</summary>
        Dim IsFile As Boolean

    End Structure

    '''<summary>处理忙时间隔</summary>
    Private WithEvents TimerWaitRFList As Timer

    ''' <summary>
    ''' Works like ReFreshFolders but feeds BackFile and does not write TextPath. A queued retry
    ''' therefore loads TextPath.Text, not the Root given here.
    ''' </summary>
    Friend Sub ReFreshList(ByRef Owner As FormMain, ByRef Root As String)

        With Owner
            If TimerWaitRFList IsNot Nothing Then TimerWaitRFList.Dispose()
            TimerWaitRFList = Nothing

            If Root.Count = 2 Then Root = Root & "\"
            If .BackFile.IsBusy = True Then
                TimerWaitRFList = New Timer
                TimerWaitRFList.Interval = 500
                TimerWaitRFList.Tag = Owner
                TimerWaitRFList.Enabled = True

                Exit Sub
            End If

            .Watcher.EnableRaisingEvents = False
            .PictureWait.Visible = True
            .ListFiles.Items.Clear()
            .ListFiles.ListViewItemSorter = Nothing
            ' The file-or-folder choice is read once here and travels with the root. Changing
            ' RadioFile later does not affect this load.
            .BackFile.RunWorkerAsync(New GetFileData With {.Root = Root, .IsFile = Owner.RadioFile.Checked})

            ' Saving is disabled for every load, and this code never enables it again.
            .ButtonSaveChange.Enabled = False
        End With

    End Sub

    Private Sub TimerList_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerWaitRFList.Tick
        Dim sndr As Timer = sender
        With DirectCast(sndr.Tag, FormMain)
            If .BackFile.IsBusy = False Then
                With .TextPath
                    ReFreshList(DirectCast(sndr.Tag, FormMain), .Text)
                End With
            End If
        End With
    End Sub

    ''' <summary>
    ''' Pairs a position with a value of any type.
    ''' </summary>
    Structure ChooseData
        '''<summary>指针</summary>
        Dim Index As Integer

        '''<summary>数据</summary>
        Dim Data As Object
    End Structure

End Module
