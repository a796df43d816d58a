''' <summary>
''' Renames the checked or selected entries of the file list to the names typed into their items,
''' either as files or as folders. RegularChange rejects duplicate names, asks for confirmation,
''' locks the form and clears both sorters. It then starts Do_RegularFileChange on a background
''' thread through the DoRChange delegate. That worker moves every entry into a temporary folder and
''' then on to its new name, and finally queues RegularChanged on the form's thread through
''' Owner.BeginInvoke to unlock the form. GetOldNames and GetNewNames walk the same item collection,
''' so index i of each array describes the same entry.
''' </summary>
Module ModuleChange
    Private Delegate Sub DoRChange(ByRef Owner As FormMain, ByRef OldNames As String(), ByRef NewNames() As String, ByVal IsFile As Boolean, ByVal CompleteCallBack As NameChanged)
    Private Delegate Sub NameChanged(ByRef Owner As FormMain)

    ''' <summary>
    ''' Full paths come from each item's Tag. The checked items are used when Check is ticked, and
    ''' the selected items otherwise.
    ''' </summary>
    Private Function GetOldNames(ByRef Owner As FormMain) As String()
        With Owner
            Dim OldNames As String()
            Dim i As Integer = 0
            If .Check.Checked Then
                ReDim OldNames(.ListFiles.CheckedItems.Count - 1)
                For Each LV As ListViewItem In .ListFiles.CheckedItems
                    OldNames(i) = LV.Tag
                    i += 1
                Next
            Else
                ReDim OldNames(.ListFiles.SelectedItems.Count - 1)
                For Each LV As ListViewItem In .ListFiles.SelectedItems
                    OldNames(i) = LV.Tag
                    i += 1
                Next
            End If
            GetOldNames = OldNames
        End With
    End Function

    ''' <summary>
    ''' The new names are the items' visible Text, taken in the same order as GetOldNames, so the
    ''' two arrays pair up by index.
    ''' </summary>
    Private Function GetNewNames(ByRef Owner As FormMain) As String()
        With Owner
            Dim NewNames As String()
            Dim i As Integer = 0
            If .Check.Checked Then
                ReDim NewNames(.ListFiles.CheckedItems.Count - 1)
                For Each LV As ListViewItem In .ListFiles.CheckedItems
                    NewNames(i) = LV.Text
                    i += 1
                Next
            Else
                ReDim NewNames(.ListFiles.SelectedItems.Count - 1)
                For Each LV As ListViewItem In .ListFiles.SelectedItems
                    NewNames(i) = LV.Text
                    i += 1
                Next
            End If
            GetNewNames = NewNames
        End With
    End Function

    ''' <summary>
    ''' Any two new names equal but for letter case, as Windows compares them, cancel the whole
    ''' rename before any file is touched.
    ''' </summary>
    Friend Sub RegularChange(ByRef Owner As FormMain)
        Dim NewNames As String() = GetNewNames(Owner)
        ' Every pair of names is compared once. For example, "a.txt" and "A.TXT" stop the rename
        ' here.
        For IndexI As Integer = 0 To NewNames.Count - 2
            For IndexJ As Integer = IndexI + 1 To NewNames.Count - 1
                If String.Equals(NewNames(IndexI), NewNames(IndexJ), StringComparison.OrdinalIgnoreCase) Then
                    MsgBox("修改的文件名有重复，请修改后再开始改名！", , "文件名重复")
                    Exit Sub
                End If
            Next
        Next

        If MsgBox("即将开始改名，确认开始吗？", MsgBoxStyle.YesNo, "开始改名") = MsgBoxResult.No Then Return
        ' An empty selection returns only after the confirmation box has been answered.
        If NewNames.Count = 0 Then Return

        SetFormState(Owner, False)
        ' Both sorters stay off while the worker runs, and RegularChanged restores TextSorter
        ' afterwards.
        Owner.ListFolder.ListViewItemSorter = Nothing
        Owner.ListFiles.ListViewItemSorter = Nothing
        Dim DoFileChange As New DoRChange(AddressOf Do_RegularFileChange)
        Dim CallBack As New NameChanged(AddressOf RegularChanged)
        ' The names are read again here to give the worker its own arrays. The callback travels
        ' with them so the worker can hand completion back to the form.
        DoFileChange.BeginInvoke(Owner, GetOldNames(Owner), GetNewNames(Owner), Owner.RadioFile.Checked, CallBack, Nothing, Nothing)
    End Sub

    Private Sub RegularChanged(ByRef Owner As FormMain)
        SetFormState(Owner, True)
        Owner.ListFolder.ListViewItemSorter = Owner.TextSorter
        Owner.ListFiles.ListViewItemSorter = Owner.TextSorter
        ' SetFormState restores the save button's earlier state, and then this line disables it
        ' again after a rename.
        Owner.ButtonSaveChange.Enabled = False
    End Sub

    ''' <summary>
    ''' A two-pass move lets new names reuse old ones. For example, swapping a.txt and b.txt
    ''' directly would fail because b.txt still exists. Moving them to temporary names 0 and 1 first
    ''' and then on to b.txt and a.txt succeeds.
    ''' </summary>
    Private Sub Do_RegularFileChange(ByRef Owner As FormMain, ByRef OldNames As String(), ByRef NewNames() As String, ByVal IsFile As Boolean, ByVal CompleteCallBack As NameChanged)
        '转存生成的临时目录
        Dim MoveName As String = Left(OldNames(0), 3) + "SlMoving"
        Dim i As Integer = 0
        Do While IO.Directory.Exists(MoveName + i.ToString)
            i += 1
        Loop
        IO.Directory.CreateDirectory(MoveName + i.ToString)

        Dim MoveName2 As String = MoveName + i.ToString + "\"
        ' Every new name is joined to the folder from GetP of the first old path.
        Dim ChangeName As String = GetP(OldNames(0), "\") + "\"
        ' This copy keeps the original paths, because OldNames is overwritten with temporary paths
        ' as the first pass runs.
        Dim SourceNames As String() = OldNames.Clone

        Try
            If IsFile Then
                '文件
                '改名成临时名称
                For i = 0 To OldNames.Count - 1
                    IO.File.Move(OldNames(i), (MoveName2 + i.ToString))
                    OldNames(i) = MoveName2 + i.ToString
                Next

                '改为实际名称
                For i = 0 To OldNames.Count - 1
                    IO.File.Move(OldNames(i), (ChangeName + NewNames(i)))
                Next
            Else
                '目录
                '改名成临时名称
                For i = 0 To OldNames.Count - 1
                    IO.Directory.Move(OldNames(i), (MoveName2 + i.ToString))
                    OldNames(i) = MoveName2 + i.ToString
                Next

                '改为实际名称
                For i = 0 To OldNames.Count - 1
                    IO.Directory.Move(OldNames(i), (ChangeName + NewNames(i)))
                Next
            End If
            ' Left drops the trailing backslash before the temporary folder is deleted. At this
            ' point the folder should be empty.
            IO.Directory.Delete(Left(MoveName2, MoveName2.Count - 1))
        Catch ex As Exception
            ' Whatever is still in the temp folder goes back under its old name, and the folder goes.
            For i = 0 To SourceNames.Count - 1
                ' Entries that already reached their new name are no longer in the temporary
                ' folder, so they keep that new name.
                If IO.File.Exists(MoveName2 + i.ToString) Then IO.File.Move(MoveName2 + i.ToString, SourceNames(i))
                If IO.Directory.Exists(MoveName2 + i.ToString) Then IO.Directory.Move(MoveName2 + i.ToString, SourceNames(i))
            Next
            IO.Directory.Delete(Left(MoveName2, MoveName2.Count - 1))
            MsgBox("改名时遇到错误：" & vbNewLine & ex.Message & vbNewLine & "尚未改名的项目已恢复原名！", MsgBoxStyle.OkOnly, "错误")
        End Try

        ' This runs on both the success and the error path, so the form is always unlocked on its
        ' own thread.
        Owner.BeginInvoke(CompleteCallBack, {Owner})
    End Sub
End Module
