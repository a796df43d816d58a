' Drives a two-pane file browser on the main form. A folder pane and a file pane are filled by two
' BackgroundWorkers, BackFolder and BackFile, which report partial results in batches. The
' FoldList and FileList dictionaries map each full path to its list item, so FileSystemWatcher
' events can find, rename or remove items after loading ends. RadioFile chooses whether the file
' pane shows files with sizes or subfolders. The watcher is pointed at the current path and
' enabled only when a worker completes. Context menus, labels and column clicks act on ListFiles,
' using each item's Tag as its full path.
Imports System.IO
Imports System.ComponentModel
Imports SLBasicFunction.BasicFunction
Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

#Region "FormMain窗体"

#Region "FormMain窗体控件"


#End Region

#Region "FormMain窗体事件"
    ''' <summary>
    ''' PictureWait stays visible while a worker is loading, so it serves as the busy flag that
    ''' prompts for confirmation before the form closes.
    ''' </summary>
    Private Sub FormMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '结束所有线程后再关闭软件
        If PictureWait.Visible Then
            If MsgBox("当前有任务正在执行，强制退出可能导致无法预料的后果，确认退出吗？", MsgBoxStyle.YesNo, "消息") = MsgBoxResult.No Then
                e.Cancel = True
            End If
        End If
    End Sub
    Private Sub FormMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' InitialMain runs before RefreshMain, so setup is done before the first refresh.
        InitialMain(Me)
        RefreshMain(Me)
        LinkAbout.Text = Application.ProductName & "  V" & Application.ProductVersion & "   " & My.Application.Info.Copyright
    End Sub
    Private Sub WatcherFile_Changed(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles Watcher.Changed
        '更新文件大小
        If File.Exists(e.FullPath) Then
            ' Only file mode shows sizes, so changes in folder mode are ignored. Any exception
            ' while updating is ignored, including a path not yet in FileList.
            If Me.RadioFile.Checked Then
                Try
                    Me.FileList(e.FullPath).SubItems(1).Text = TransformLength(New IO.FileInfo(e.FullPath).Length)
                Catch ex As Exception

                End Try
            End If
        ElseIf Directory.Exists(e.FullPath) Then

        End If

    End Sub
    Private Sub WatcherFile_Created(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles Watcher.Created
        '增加文件
        If File.Exists(e.FullPath) Then
            If Me.RadioFile.Checked Then
                ' The second argument is True for files and False for folders, matching the pane's
                ' mode.
                Me.AddFileItem(e.FullPath, True)
            End If
        ElseIf Directory.Exists(e.FullPath) Then
            ' A new folder always joins the folder pane, and it joins the file pane only in folder
            ' mode.
            Me.AddFoldItem(e.FullPath)
            If Not Me.RadioFile.Checked Then
                Me.AddFileItem(e.FullPath, False)
            End If
        End If

    End Sub
    Private Sub WatcherFile_Deleted(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles Watcher.Deleted
        '删除文件
        If Me.FoldList.ContainsKey(e.FullPath) Then
            Me.DelectFoldItem(e.FullPath)
        End If
        If Me.FileList.ContainsKey(e.FullPath) Then
            Me.DelectFileItem(e.FullPath)
        End If
    End Sub
    Private Sub WatcherFile_Renamed(ByVal sender As Object, ByVal e As System.IO.RenamedEventArgs) Handles Watcher.Renamed
        '文件重命名
        If Me.RadioFile.Checked AndAlso Me.FileList.ContainsKey(e.OldFullPath) Then
            Me.ReNameFileItem(e.OldFullPath, e.FullPath)
        ElseIf Me.FoldList.ContainsKey(e.OldFullPath) Then
            Me.ReNameFoldItem(e.OldFullPath, e.FullPath)
            If Not Me.RadioFile.Checked Then
                Me.ReNameFileItem(e.OldFullPath, e.FullPath)
            End If
        ElseIf File.Exists(e.FullPath) Then
            If Me.RadioFile.Checked Then
                Me.AddFileItem(e.FullPath, True)
            End If
        ElseIf Directory.Exists(e.FullPath) Then
            Me.AddFoldItem(e.FullPath)
            If Not Me.RadioFile.Checked Then
                Me.AddFileItem(e.FullPath, False)
            End If
        End If
    End Sub
    ''' <summary>
    '''     后台线程：获取资源管理器文件夹数据
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BackFolder_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackFolder.DoWork
        Dim pi As System.String
        Dim pindex As System.Int32
        Dim plist As System.Collections.ArrayList
        Dim pf As System.String
        ' The dictionary is replaced on each load, so watcher events for the previous folder no
        ' longer match any key.
        FoldList = Nothing
        FoldList = New Dictionary(Of String, ListViewItem)()
        pi = e.Argument
        pindex = 0
        Try
            ' The list is wrapped with ArrayList.Synchronized because the UI thread reads it in
            ' ProgressChanged while this thread may still be appending. GetDirectories is called
            ' once here only to size the list.
            plist = Collections.ArrayList.Synchronized(New Collections.ArrayList(System.IO.Directory.GetDirectories(pi).Count))
            For Each pf In Directory.GetDirectories(pi)
                plist.Add(pf)
                pindex += 1
                ' The whole growing list is reported every 100 entries. The handler adds only
                ' entries beyond what the pane already holds.
                If pindex = 100 Then
                    BackFolder.ReportProgress(0, plist)
                    pindex = 0
                End If
            Next
        Catch ex As Exception
            ' After this message the worker ends normally, so RunWorkerCompleted still hides the
            ' wait picture and starts the watcher.
            MsgBox("获取文件信息时发生错误：" & vbCrLf & ex.Message & vbCrLf & "即将终止操作！")
            Exit Sub
        End Try
        ' Sends the remainder, for example the last 50 of 250 folders. With exactly 200, both
        ' batches were already sent and pindex is 0.
        If pindex > 0 Then
            BackFolder.ReportProgress(0, plist)
        End If
    End Sub
    Private Sub BackFolder_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackFolder.ProgressChanged
        Dim plist As System.Collections.ArrayList
        Dim pindex As System.Int32
        plist = DirectCast(e.UserState, Collections.ArrayList)
        ' Starts at the pane's current count. For reports of 100, 200 and 250 entries, it adds
        ' 0–99, then 100–199, then 200–249. This relies on ListFolder starting empty and on
        ' AddFoldItem adding one item per call.
        For pindex = Me.ListFolder.Items.Count To plist.Count - 1
            Me.AddFoldItem(plist(pindex))
        Next
    End Sub
    Private Sub BackFolder_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackFolder.RunWorkerCompleted
        ListFolder.Refresh()
        PictureWait.Visible = False
        ' The sorter is set only after loading, so items are not re-sorted while batches arrive.
        ListFolder.ListViewItemSorter = TextSorter
        ' The watcher follows the path shown in TextPath and starts raising events only once the
        ' pane is filled.
        Watcher.Path = TextPath.Text
        Watcher.EnableRaisingEvents = True
    End Sub
    ''' <summary>
    '''     后台线程：获取资源管理器文件数据
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BackFile_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackFile.DoWork
        ' The argument carries the root path and whether to list files (IsFile True) or
        ' subfolders.
        Dim pdata As GetFileData = e.Argument
        Dim proot As System.String = pdata.Root
        Dim pisfile As System.Boolean = pdata.IsFile
        Dim plist As System.Collections.ArrayList
        Dim pindex As System.Int32 = 0

        FileList = Nothing
        FileList = New Dictionary(Of String, ListViewItem)()
        plist = Collections.ArrayList.Synchronized(New Collections.ArrayList)

        Try
            If pisfile Then
                ' In file mode, each entry also carries its formatted size. In folder mode, only
                ' the name is stored.
                plist.Capacity = Directory.GetFiles(proot).Count
                Dim pi As System.String
                For Each pi In Directory.GetFiles(proot)
                    plist.Add(New ShowFileData With {.Name = pi, .Length = TransformLength(New System.IO.FileInfo(pi).Length)})
                    pindex += 1
                    ' Batches of 10 here, against 100 for folders, so the file pane appears in
                    ' smaller steps.
                    If pindex = 10 Then
                        BackFile.ReportProgress(0, plist)
                        pindex = 0
                    End If
                Next
            Else
                plist.Capacity = Directory.GetDirectories(proot).Count
                Dim pi As System.String
                For Each pi In Directory.GetDirectories(proot)
                    plist.Add(New ShowFileData With {.Name = pi})
                    pindex += 1
                    If pindex = 10 Then
                        BackFile.ReportProgress(0, plist)
                        pindex = 0
                    End If
                Next
            End If

        Catch ex As Exception
            MsgBox("获取文件信息时发生错误：" & vbCrLf & ex.Message & vbCrLf & "即将终止操作！")
            Exit Sub
        End Try
        If pindex > 0 Then
            BackFile.ReportProgress(0, plist)
        End If

        plist = Nothing
    End Sub
    Private Sub BackFile_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackFile.ProgressChanged
        Dim pitem As ListViewItem
        ' Members Name and Length are read through late binding on each ArrayList element.
        Dim plist As Collections.ArrayList = CType(e.UserState, Collections.ArrayList)
        Dim pindex As System.Int32
        For pindex = ListFiles.Items.Count To plist.Count - 1
            pitem = ListFiles.Items.Add(GetM(plist(pindex).Name, "\"))
            ' The icon and size column follow RadioFile at display time, not the IsFile value the
            ' worker was given.
            If Me.RadioFile.Checked Then
                pitem.ImageIndex = 0
                pitem.SubItems.Add(plist(pindex).Length)
            Else
                pitem.ImageIndex = 1
            End If
            ' Tag keeps the full path, which rename, delete, copy and the watcher handlers rely
            ' on. The shown text is only what GetM returns.
            pitem.Tag = plist(pindex).Name
            pitem.Checked = True
            pitem.Selected = True
            '添加文件对象到FileList
            Me.FileList.Add(plist(pindex).Name, pitem)
        Next
        pitem = Nothing
    End Sub
    Private Sub BackFile_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackFile.RunWorkerCompleted
        ListFiles.Refresh()
        PictureWait.Visible = False
        ListFiles.ListViewItemSorter = TextSorter
        Watcher.Path = TextPath.Text
        Watcher.EnableRaisingEvents = True
    End Sub
    ''' <summary>
    '''     切换驱动盘
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ComboDrive_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboDrive.SelectedIndexChanged
        ' A drive change refreshes folders before the file list, and focus moves to the folder
        ' pane.
        ReFreshFolders(Me, ComboDrive.Text)
        ReFreshList(Me, ComboDrive.Text)
        ListFolder.Focus()
    End Sub
    ''' <summary>
    '''     刷新
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ButtonRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRefresh.Click
        RefreshShow()
    End Sub
    Private Sub ButtonRefresh_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ButtonRefresh.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            '刷新上级目录
            Me.TextPath.Text = GetP(Me.TextPath.Text, "\")
            ' The right button is used on MouseUp because Click is raised only for the left
            ' button.
            ReFreshList(Me, Me.TextPath.Text)
            ReFreshFolders(Me, Me.TextPath.Text)
        End If
    End Sub
    ''' <summary>
    ''' Enter confirms the path. An invalid path reverts to the last accepted path kept in Tag.
    ''' </summary>
    Private Sub TextPath_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextPath.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            If Directory.Exists(TextPath.Text) Then
                ReFreshList(Me, TextPath.Text)
                ReFreshFolders(Me, TextPath.Text)
            Else
                TextPath.Text = TextPath.Tag
            End If
        End If
    End Sub
    Private Sub TextPath_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextPath.LostFocus
        ' Leaving the box always restores the last accepted path, so text that was typed but not
        ' confirmed with Enter is discarded.
        TextPath.Text = TextPath.Tag
    End Sub
    Private Sub ListFolder_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListFolder.DoubleClick
        If ListFolder.SelectedItems.Count = 1 Then
            ' Tag of a folder item holds its full path. Exactly one selection is required, so a
            ' multi-select double-click does nothing.
            ReFreshList(Me, ListFolder.SelectedItems(0).Tag)
            ReFreshFolders(Me, ListFolder.SelectedItems(0).Tag)
        End If
    End Sub
    ''' <summary>
    '''     定时更新信息
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TimerShowCheckInf_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerShowCheckInf.Tick

        ' The count follows the active selection style: checked items when checkboxes are shown,
        ' otherwise selected items. The timer keeps it current without handling each change event.
        If Me.Check.Checked Then
            Me.LabelCheckInfo.Text = "已选择：" & Me.ListFiles.CheckedItems.Count.ToString & "/" & Me.ListFiles.Items.Count.ToString
        Else
            Me.LabelCheckInfo.Text = "已选择：" & Me.ListFiles.SelectedItems.Count.ToString & "/" & Me.ListFiles.Items.Count.ToString
        End If

    End Sub
    Private Sub Check_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Check.CheckedChanged
        ' Checkboxes appear only when Check is on, matching how TimerShowCheckInf counts.
        ListFiles.CheckBoxes = Me.Check.Checked
    End Sub
    Private Sub LinkAll_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkAll.LinkClicked
        '搜索全选
        Dim pitem As ListViewItem
        For Each pitem In Me.ListFiles.Items
            pitem.Checked = True
            pitem.Selected = True
        Next
    End Sub
    Private Sub LinkInverse_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkInverse.LinkClicked
        '搜索反选
        Dim pitem As ListViewItem
        For Each pitem In Me.ListFiles.Items
            pitem.Checked = Not pitem.Checked
            ' Checked and Selected are inverted separately, so items whose two states differ stay
            ' different.
            pitem.Selected = Not pitem.Selected
        Next
    End Sub
    Private Sub RadioFile_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioFile.CheckedChanged
        ' The Visible guard skips the refresh while the form is still being built, before Load has
        ' run InitialMain.
        If Me.Visible Then
            RefreshMain(Me)
            ReFreshList(Me, TextPath.Text)
        End If
    End Sub
    ''' <summary>
    '''     列表文件重命名
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ListFiles_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs) Handles ListFiles.AfterLabelEdit
        ' Label is Nothing when the edit ends without a change.
        If e.Label Is Nothing Then Exit Sub
        Dim pc As Char
        For Each pc In e.Label
            ' Any single forbidden character cancels the edit and keeps the old name.
            If ForbiddenString.IndexOf(pc) > -1 Then
                e.CancelEdit = True
                Exit Sub
            End If
        Next
        If Me.RadioFile.Checked Then
            ' The new path is the current folder plus the typed name. An existing target cancels
            ' the edit instead of overwriting it.
            If Not File.Exists(TextPath.Text & "\" & e.Label) Then
                ' Tag and FileList keep the old path here. The watcher's Renamed handler
                ' reconciles them when it reports the move.
                File.Move(ListFiles.Items(e.Item).Tag, TextPath.Text & "\" & e.Label)
            Else
                e.CancelEdit = True
            End If
        Else
            If Not Directory.Exists(TextPath.Text & "\" & e.Label) Then
                Directory.Move(ListFiles.Items(e.Item).Tag, TextPath.Text & "\" & e.Label)
            Else
                e.CancelEdit = True
            End If
        End If
    End Sub
#Region "FormMain列表排序"
    Private Sub ListFiles_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListFiles.ColumnClick
        Select Case e.Column
            Case 0
                ' Each click on column 0 flips the text order, so the first click gives descending
                ' if the current order is ascending.
                TextSorter._Col = e.Column
                If TextSorter._Order = SortOrder.Ascending Then
                    TextSorter._Order = SortOrder.Descending
                Else
                    TextSorter._Order = SortOrder.Ascending
                End If
                '更改排序器
                ListFiles.ListViewItemSorter = TextSorter
            Case 1
                ' Size sorting exists only in file mode. In folder mode, column 1 re-sorts with
                ' the sorter already set.
                If Me.RadioFile.Checked Then
                    If LengthSorter._Order = SortOrder.Ascending Then
                        LengthSorter._Order = SortOrder.Descending
                    Else
                        LengthSorter._Order = SortOrder.Ascending
                    End If
                    '更改排序器
                    ListFiles.ListViewItemSorter = LengthSorter
                End If
        End Select
        ' Runs on every column click, including an ignored column-1 click in folder mode.
        ListFiles.Sort()
    End Sub
#End Region
#Region "FormMain右键菜单"
    Private Sub ListFiles_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListFiles.MouseUp
        If e.Button = MouseButtons.Right Then
            ' Shows one menu when items are selected and another when none are.
            If ListFiles.SelectedItems.Count > 0 Then
                MenuFilesC.Show(Control.MousePosition)
            Else
                MenuFilesN.Show(Control.MousePosition)
            End If
        End If
    End Sub
    Private Sub 剪切TToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 剪切TToolStripMenuItem.Click
        ' False selects cut and True selects copy in Clip_CopyFiles.
        Clip_CopyFiles(GetItems, False) '剪切
    End Sub
    Private Sub 复制CToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 复制CToolStripMenuItem.Click
        Clip_CopyFiles(GetItems, True) '复制
    End Sub
    Private Sub 删除DToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除DToolStripMenuItem.Click
        Dim pstr As String
        Dim pstr2 As String
        ' No is the only answer that stops the deletion. Closing the box otherwise falls through.
        If MsgBox("即将将选中的文件删除，确认删除吗？", MsgBoxStyle.YesNo, "确认删除") = MsgBoxResult.No Then
            Exit Sub
        End If
        If RadioFile.Checked Then
            For Each pstr In Me.GetItems
                ' Items are not removed from the list here. The watcher's Deleted handler removes
                ' them from FileList and the pane.
                File.Delete(pstr)
            Next
        Else
            For Each pstr2 In Me.GetItems
                ' A folder goes with everything in it. Any exception stops the loop, and items
                ' already deleted stay deleted.
                Directory.Delete(pstr2, True)
            Next
        End If
    End Sub
    Private Function GetItems() As String()
        Dim pi As Int32
        ' With nothing selected, the bound is -1, which gives an empty array, so callers loop zero
        ' times.
        Dim pis(ListFiles.SelectedItems.Count - 1) As String
        Dim pi2 As ListViewItem
        pi = 0
        For Each pi2 In ListFiles.SelectedItems
            pis(pi) = pi2.Tag
            pi += 1
        Next
        Return pis
    End Function
    Private Sub 粘贴PToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 粘贴PToolStripMenuItem.Click
        ' Pasting targets the folder shown in TextPath.
        Clip_PasteFiles(TextPath.Text) '粘贴
    End Sub
#End Region
    Private Sub ListFiles_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles ListFiles.ItemDrag
        ' The drag carries the SelectedItems collection itself, not paths, and offers only a Move
        ' effect.
        ListFiles.DoDragDrop(ListFiles.SelectedItems, DragDropEffects.Move)
    End Sub

#End Region
#End Region
End Class
