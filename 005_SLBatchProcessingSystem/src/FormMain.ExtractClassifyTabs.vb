Imports SLBasicFunction.BasicFunction
Imports ControlLibrary

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    Private Sub ComboListReplace_Combo_Edit(ByRef sender As ControlLibrary.ComboList.ComboPos, ByVal e As System.EventArgs) Handles ComboListReplace.Combo_Removed, ComboListReplace.Combo_Add
        With ComboListReplace
            ' These guards ensure the list has at least three lines and the first line has a
            ' second combo before Combos(1) is read.
            If .Lines.Count < 3 Then Exit Sub
            With .Lines(0)
                If .ComboCount < 2 Then Exit Sub
                Select Case .Combos(1).SelectedIndex
                    Case 6, 7
                        Select Case sender.Lin.Index
                            Case 1
                                SetComboLine2FormatReplace(Me)
                        End Select
                End Select
            End With
        End With
    End Sub

    Private Sub ComboListReplace_Combo_Removing(ByRef sender As ControlLibrary.ComboList.ComboPos, ByRef Cancel As Boolean) Handles ComboListReplace.Combo_Removing
        With ComboListReplace.Lines(1)
            If .ComboCount = 1 Then Cancel = True : Exit Sub
        End With
    End Sub

    Private Sub LinkReplaceReplace_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkReplaceReplace.LinkClicked
        ' This assumes the first line already holds a second combo. Empty text there cancels the
        ' replace.
        If ComboListReplace.Lines(0).Combos(1).Text = "" Then Exit Sub
        ReplaceReplace(Me)
    End Sub

    Private Sub ComboExtractRange_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboExtractRange.SelectedIndexChanged
        ' Index 0 and indexes above 4 need no dialog. Indexes 1 to 3 open the position dialog, and
        ' index 4 opens the from/to dialog. Both dialogs receive the combo itself.
        Select Case ComboExtractRange.SelectedIndex
            Case 1, 2, 3
                Dim NewForm As New FormFloorPos(ComboExtractRange)
                ' ShowDialog does not dispose a form when it closes, so each dialog is disposed
                ' right after it returns. A new dialog is built for every selection.
                NewForm.ShowDialog(Me)
                NewForm.Dispose()
            Case 4
                Dim NewForm As New FormFloorFromTo(ComboExtractRange)
                NewForm.ShowDialog(Me)
                NewForm.Dispose()
            Case Else
        End Select
    End Sub

    Private Sub ComboExtractChoose_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboExtractChoose.SelectedIndexChanged
        ' Changing is one flag shared by this handler, the ComboClassifyType2 handler and
        ' ComboListClassify_Combo_IndexChanged. While it is True, a SelectedIndex change made by
        ' any of them returns at once instead of asking for parameters again.
        If Changing Then Exit Sub
        Changing = True
        Dim TempObj As Object
        Dim Result As Object
        Dim ComboBox As ComboBox
        ComboBox = sender
        ' The previous parameter is passed only when Tag was stored for the index now selected.
        ' Picking a different entry gives Nothing, so that function starts from blank input.
        TempObj = GetPreviousParameter(ComboBox)
        ' SelectedIndex is -1 when nothing is selected. Then no function is called and Tag is left
        ' as it was.
        If ComboBox.SelectedIndex > -1 Then
            Result = StrChooseFunctions(ComboBox.SelectedIndex).SetInformation(TempObj)
            ' A result whose text is "exit", in any letter case, brings no new parameter, and Tag
            ' keeps the previous choice. With no previous parameter, the selection goes back to
            ' the last stored index, or to 0 if there is none. With a previous parameter, the new
            ' selection stays while Tag still holds the old index and data.
            If Result IsNot Nothing AndAlso Result.ToString.ToLower = "exit" Then
                If TempObj Is Nothing Then
                    If GetLastIndex(ComboBox) > -1 Then
                        ' Setting SelectedIndex raises this event again, but Changing is still
                        ' True. That call returns at once, so the rolled-back entry is not asked
                        ' for parameters a second time.
                        ComboBox.SelectedIndex = GetLastIndex(ComboBox)
                    Else
                        ComboBox.SelectedIndex = 0
                    End If
                End If
            Else
                ' Tag records the index and data of the last accepted choice. That data is what
                ' the next SetInformation call receives as its previous parameter.
                ComboBox.Tag = New ChooseData With {.Index = ComboBox.SelectedIndex, .Data = Result}
            End If
        End If
        ' Changing is cleared only here, after the parameter call and any rollback have finished.
        Changing = False
    End Sub

    ''' <summary>
    ''' Cancel is passed ByRef, so the value set here reaches the code that raised Combo_Removing.
    ''' Unlike the replace list, this check looks at the sender's own line.
    ''' </summary>
    Private Sub ComboListExtract_Combo_Removing(ByRef sender As ControlLibrary.ComboList.ComboPos, ByRef Cancel As Boolean) Handles ComboListExtract.Combo_Removing
        ' Each line keeps at least one combo.
        If sender.Lin.ComboCount = 1 Then Cancel = True
    End Sub

    Private Sub LinkExtractTo_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkExtractTo.LinkClicked
        ' The path is formatted first, so the existence check sees the same text that extraction
        ' will use. Index 0 is exempt from that check.
        LimitComboExtractTo.Text = FormatPath(LimitComboExtractTo.Text)
        ' A missing folder exits without any message, and nothing is extracted.
        If LimitComboExtractTo.SelectedIndex <> 0 AndAlso Not IO.Directory.Exists(LimitComboExtractTo.Text) Then Exit Sub
        ' Extraction also needs every combo in the list to hold a value.
        If HaveNullCombo(ComboListExtract) Then Exit Sub
        ' ExtractExtract receives the form and runs only when the path and combo checks have
        ' passed.
        ExtractExtract(Me)
    End Sub

    ''' <summary>
    ''' Every change of the first classify type is handed to RefreshClassify with the form. This
    ''' handler takes no Changing guard of its own.
    ''' </summary>
    Private Sub ComboClassifyType1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboClassifyType1.SelectedIndexChanged
        RefreshClassify(Me)
    End Sub

    Private Sub ComboClassifyType2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboClassifyType2.SelectedIndexChanged
        ' Changing stays True for the whole rebuild. Index changes caused by the Clear, AddCombo
        ' and SelectedIndex calls below therefore return early in
        ' ComboListClassify_Combo_IndexChanged and open no parameter dialogs.
        If Changing Then Exit Sub
        Changing = True
        With ComboListClassify
            ' All three lines lose their combos, default items and tooltips first. Nothing from
            ' the previous classify type may survive into the new layout.
            .Lines(0).Clear() : .Lines(0).DefaultComboItems.Clear()
            .Lines(1).Clear() : .Lines(1).DefaultComboItems.Clear()
            .Lines(2).Clear() : .Lines(2).DefaultComboItems.Clear()
            .Lines(0).DefaultToolTipText = ""
            .Lines(1).DefaultToolTipText = ""
            .Lines(2).DefaultToolTipText = ""
            ' Only index 0 of ComboClassifyType1 builds any lines. Any other index leaves all
            ' three lines empty.
            Select Case ComboClassifyType1.SelectedIndex
                Case 0
                    Select Case ComboClassifyType2.SelectedIndex
                        Case 0
                            .Lines(0).DefaultDropDownStyle = ComboBoxStyle.DropDownList
                            .Lines(1).DefaultDropDownStyle = ComboBoxStyle.DropDown
                            .Lines(2).DefaultDropDownStyle = ComboBoxStyle.DropDown
                            .Lines(0).EnableContextMenu = True
                            .Lines(1).EnableContextMenu = False
                            .Lines(2).EnableContextMenu = True
                            For Each Item In StrChooseFunctions
                                .Lines(0).DefaultComboItems.Add(Item.FunctionName)
                            Next
                            .Lines(1).DefaultToolTipText = RenameFoldToolTip
                            ' The line starts with a choice selected. Changing is set, so if this
                            ' raises Combo_IndexChanged, that handler returns without calling
                            ' SetInformation.
                            .Lines(0).AddCombo(-1).SelectedIndex = 0
                            For Each Item In ReplaceFunctions0
                                .Lines(2).DefaultComboItems.Add(Item.FunctionName)
                            Next
                            .Lines(2).DefaultToolTipText = RenameFileToolTip
                            .Lines(2).AddCombo(-1).SelectedIndex = 0
                        Case 1
                            .Lines(0).DefaultDropDownStyle = ComboBoxStyle.DropDownList
                            .Lines(1).DefaultDropDownStyle = ComboBoxStyle.DropDown
                            .Lines(2).DefaultDropDownStyle = ComboBoxStyle.DropDown
                            .Lines(0).EnableContextMenu = False
                            .Lines(1).EnableContextMenu = True
                            .Lines(2).EnableContextMenu = True
                            .Lines(0).AddCombo(-1)
                            For Each Item In DateTypeStr
                                .Lines(0).Combos(0).Items.Add(Item)
                            Next
                            .Lines(0).Combos(0).SelectedIndex = 0
                            .Lines(0).AddCombo(-1)
                            ' Items are the integers 0 to 10, so each item's index equals its
                            ' value. Index 8 therefore selects the value 8.
                            For a As Integer = 0 To 10
                                .Lines(0).Combos(1).Items.Add(a)
                            Next
                            .Lines(0).Combos(1).SelectedIndex = 8
                            .Lines(0).Combos(1).ToolTipText = SensiToolTip
                            For Each Item In Classify_ReNameDate_Str
                                .Lines(1).DefaultComboItems.Add(Item)
                            Next
                            .Lines(1).DefaultToolTipText = RenameFoldToolTip
                            For Each Item In ReplaceFunctions0
                                .Lines(2).DefaultComboItems.Add(Item.FunctionName)
                            Next
                            .Lines(2).DefaultToolTipText = RenameFileToolTip
                            .Lines(1).AddCombo(-1)
                            .Lines(2).AddCombo(-1).SelectedIndex = 0
                        Case 2
                            .Lines(0).DefaultDropDownStyle = ComboBoxStyle.DropDownList
                            .Lines(1).DefaultDropDownStyle = ComboBoxStyle.DropDown
                            .Lines(2).DefaultDropDownStyle = ComboBoxStyle.DropDown
                            .Lines(0).EnableContextMenu = False
                            .Lines(1).EnableContextMenu = True
                            .Lines(2).EnableContextMenu = True
                            .Lines(0).AddCombo(-1)
                            For a As Integer = 0 To 10
                                .Lines(0).Combos(0).Items.Add(a)
                            Next
                            .Lines(0).Combos(0).SelectedIndex = 8
                            .Lines(0).Combos(0).ToolTipText = SensiToolTip
                            For Each Item In Classify_ReNameFileLength_Str
                                .Lines(1).DefaultComboItems.Add(Item)
                            Next
                            .Lines(1).DefaultToolTipText = RenameFoldToolTip
                            For Each Item In ReplaceFunctions0
                                .Lines(2).DefaultComboItems.Add(Item.FunctionName)
                            Next
                            .Lines(2).DefaultToolTipText = RenameFileToolTip
                            .Lines(1).AddCombo(-1)
                            .Lines(2).AddCombo(-1).SelectedIndex = 0
                        Case 3
                            .Lines(0).DefaultDropDownStyle = ComboBoxStyle.DropDownList
                            .Lines(1).DefaultDropDownStyle = ComboBoxStyle.DropDown
                            .Lines(2).DefaultDropDownStyle = ComboBoxStyle.DropDown
                            .Lines(0).EnableContextMenu = False
                            .Lines(1).EnableContextMenu = True
                            .Lines(2).EnableContextMenu = True
                            .Lines(0).AddCombo(-1)
                            For a As Integer = 0 To 10
                                .Lines(0).Combos(0).Items.Add(a)
                            Next
                            .Lines(0).Combos(0).SelectedIndex = 8
                            .Lines(0).Combos(0).ToolTipText = SensiToolTip
                            For Each Item In Classify_ReNameNameLength_Str
                                .Lines(1).DefaultComboItems.Add(Item)
                            Next
                            .Lines(1).DefaultToolTipText = RenameFoldToolTip
                            For Each Item In ReplaceFunctions0
                                .Lines(2).DefaultComboItems.Add(Item.FunctionName)
                            Next
                            .Lines(2).DefaultToolTipText = RenameFileToolTip
                            .Lines(1).AddCombo(-1)
                            .Lines(2).AddCombo(-1).SelectedIndex = 0
                        ' Every index from 4 upward is a range function, which is asked for its
                        ' parameters as soon as it is picked. Example: index 6 with RadioFile
                        ' checked calls RangeFileFunctions(2), and the same index with folders
                        ' shown calls RangeFoldFunctions(2).
                        Case Else
                            Dim TempObj As Object
                            Dim PreviousObj As Object
                            ' Tag is read from ComboClassifyType2 itself, so stored data is
                            ' offered again only when the same range entry is picked a second
                            ' time.
                            PreviousObj = GetPreviousParameter(ComboClassifyType2)
                            If RadioFile.Checked Then
                                ' Entries from index 4 upward map to the range function lists,
                                ' offset by 4. Index 5 picks entry 1. RadioFile decides whether
                                ' the file list or the folder list is used.
                                TempObj = RangeFileFunctions(ComboClassifyType2.SelectedIndex - 4).SetInformation(PreviousObj)
                            Else
                                TempObj = RangeFoldFunctions(ComboClassifyType2.SelectedIndex - 4).SetInformation(PreviousObj)
                            End If
                            If TempObj IsNot Nothing AndAlso TempObj.ToString.ToLower = "exit" Then
                                If PreviousObj Is Nothing Then
                                    If GetLastIndex(ComboClassifyType2) > -1 Then
                                        ' Tag is written only in this branch, so any stored index
                                        ' is 4 or more. The restored entry is therefore also a
                                        ' range entry, and the range layout built below still fits
                                        ' it. The event raised here returns early because Changing
                                        ' is True.
                                        ComboClassifyType2.SelectedIndex = GetLastIndex(ComboClassifyType2)
                                    Else
                                        ' The event this raises builds the layout of index 0.
                                        Changing = False
                                        ComboClassifyType2.SelectedIndex = 0
                                        ' Exit Sub skips the range layout below and the final
                                        ' reset, which the re-raised call has already done.
                                        Exit Sub
                                    End If
                                End If
                            Else
                                ComboClassifyType2.Tag = New ChooseData With {.Index = ComboClassifyType2.SelectedIndex, .Data = TempObj}
                            End If
                            .Lines(0).DefaultDropDownStyle = ComboBoxStyle.DropDown
                            .Lines(0).EnableContextMenu = True
                            For Each Item In ReplaceFunctions0
                                .Lines(0).DefaultComboItems.Add(Item.FunctionName)
                            Next
                            .Lines(0).DefaultToolTipText = RenameFileToolTip
                            ' The line starts on its first replace function. With Changing still
                            ' True, that function is not asked for parameters now.
                            .Lines(0).AddCombo(-1).SelectedIndex = 0
                    End Select
            End Select
        End With
        Changing = False
    End Sub

    Private Sub ComboListClassify_Combo_Add(ByRef sender As ControlLibrary.ComboList.ComboPos, ByVal e As System.EventArgs) Handles ComboListClassify.Combo_Add
        With ComboListClassify
            Select Case ComboClassifyType1.SelectedIndex
                Case 0
                    Select Case ComboClassifyType2.SelectedIndex
                        Case 0
                            If sender.Lin.Index <> 0 Then Exit Sub
                            .Lines(1).InsertCombo(sender.Ind, -1)
                            sender.Lin.Combos(sender.Ind).SelectedIndex = 0
                        Case Else
                    End Select
                Case Else
            End Select
        End With
    End Sub

    Private Sub ComboListClassify_Combo_Removed(ByRef sender As ControlLibrary.ComboList.ComboPos, ByVal e As System.EventArgs) Handles ComboListClassify.Combo_Removed
        With ComboListClassify
            Select Case ComboClassifyType1.SelectedIndex
                Case 0
                    Select Case ComboClassifyType2.SelectedIndex
                        Case 0
                            If sender.Lin.Index <> 0 Then Exit Sub
                            .Lines(1).RemoveCombo(sender.Ind)
                        Case Else
                    End Select
                Case Else
            End Select
        End With
    End Sub

    Private Sub ComboListClassify_Combo_IndexChanged(ByRef sender As ControlLibrary.ComboList.ComboPos, ByVal e As System.EventArgs) Handles ComboListClassify.Combo_IndexChanged
        If Changing Then Exit Sub
        Changing = True
        Dim ComboBox As ComboBox
        ' The combo is fetched from its line by position, so each combo keeps its own Tag and its
        ' own last accepted parameter.
        ComboBox = sender.Lin.Combos(sender.Ind)
        Dim TempObj As Object
        Dim Result As Object
        TempObj = GetPreviousParameter(ComboBox)
        Select Case ComboClassifyType1.SelectedIndex
            Case 0
                Select Case ComboClassifyType2.SelectedIndex
                    Case 0
                        Select Case sender.Lin.Index
                            Case 0
                                If ComboBox.SelectedIndex > -1 Then
                                    Result = StrChooseFunctions(ComboBox.SelectedIndex).SetInformation(TempObj)
                                    If Result IsNot Nothing AndAlso Result.ToString.ToLower = "exit" Then
                                        If TempObj Is Nothing Then
                                            If GetLastIndex(ComboBox) > -1 Then
                                                ComboBox.SelectedIndex = GetLastIndex(ComboBox)
                                            Else
                                                ' After a first-time cancel with nothing stored, the
                                                ' combo shows item 0 and its Tag is still Nothing,
                                                ' so item 0 has no parameters yet.
                                                ComboBox.SelectedIndex = 0
                                            End If
                                        End If
                                    Else
                                        ComboBox.Tag = New ChooseData With {.Index = ComboBox.SelectedIndex, .Data = Result}
                                    End If
                                End If
                            Case 2
                                If ComboBox.SelectedIndex > -1 Then
                                    Result = ReplaceFunctions0(ComboBox.SelectedIndex).SetInformation(TempObj)
                                    If Result IsNot Nothing AndAlso Result.ToString.ToLower = "exit" Then
                                        If TempObj Is Nothing Then
                                            If GetLastIndex(ComboBox) > -1 Then
                                                ComboBox.SelectedIndex = GetLastIndex(ComboBox)
                                            Else
                                                ComboBox.SelectedIndex = 0
                                            End If
                                        End If
                                    Else
                                        ComboBox.Tag = New ChooseData With {.Index = ComboBox.SelectedIndex, .Data = Result}
                                    End If
                                End If
                            Case Else
                        End Select
                    Case 1
                        Select Case sender.Lin.Index
                            Case 1
                                Select Case ComboBox.SelectedIndex
                                    ' The first two items of the date list open a format dialog
                                    ' for this combo. Other items need none.
                                    Case 0, 1
                                        ' The dialog is handed the combo itself, and this branch
                                        ' writes no Tag.
                                        Dim NewForm As New FormChooseDateFormat(ComboBox)
                                        NewForm.ShowDialog(Me)
                                    Case Else
                                End Select
                            Case 2
                                If ComboBox.SelectedIndex > -1 Then
                                    Result = ReplaceFunctions0(ComboBox.SelectedIndex).SetInformation(TempObj)
                                    If Result IsNot Nothing AndAlso Result.ToString.ToLower = "exit" Then
                                        If TempObj Is Nothing Then
                                            If GetLastIndex(ComboBox) > -1 Then
                                                ComboBox.SelectedIndex = GetLastIndex(ComboBox)
                                            Else
                                                ComboBox.SelectedIndex = 0
                                            End If
                                        End If
                                    Else
                                        ComboBox.Tag = New ChooseData With {.Index = ComboBox.SelectedIndex, .Data = Result}
                                    End If
                                End If
                            Case Else
                        End Select
                    Case 2
                        Select Case sender.Lin.Index
                            Case 2
                                If ComboBox.SelectedIndex > -1 Then
                                    Result = ReplaceFunctions0(ComboBox.SelectedIndex).SetInformation(TempObj)
                                    If Result IsNot Nothing AndAlso Result.ToString.ToLower = "exit" Then
                                        If TempObj Is Nothing Then
                                            If GetLastIndex(ComboBox) > -1 Then
                                                ComboBox.SelectedIndex = GetLastIndex(ComboBox)
                                            Else
                                                ComboBox.SelectedIndex = 0
                                            End If
                                        End If
                                    Else
                                        ComboBox.Tag = New ChooseData With {.Index = ComboBox.SelectedIndex, .Data = Result}
                                    End If
                                End If
                            Case Else
                        End Select
                    Case 3
                        Select Case sender.Lin.Index
                            Case 2
                                If ComboBox.SelectedIndex > -1 Then
                                    Result = ReplaceFunctions0(ComboBox.SelectedIndex).SetInformation(TempObj)
                                    If Result IsNot Nothing AndAlso Result.ToString.ToLower = "exit" Then
                                        If TempObj Is Nothing Then
                                            If GetLastIndex(ComboBox) > -1 Then
                                                ComboBox.SelectedIndex = GetLastIndex(ComboBox)
                                            Else
                                                ComboBox.SelectedIndex = 0
                                            End If
                                        End If
                                    Else
                                        ComboBox.Tag = New ChooseData With {.Index = ComboBox.SelectedIndex, .Data = Result}
                                    End If
                                End If
                            Case Else
                        End Select
                    Case Else
                        Select Case sender.Lin.Index
                            Case 0
                                If ComboBox.SelectedIndex > -1 Then
                                    Result = ReplaceFunctions0(ComboBox.SelectedIndex).SetInformation(TempObj)
                                    If Result IsNot Nothing AndAlso Result.ToString.ToLower = "exit" Then
                                        If TempObj Is Nothing Then
                                            If GetLastIndex(ComboBox) > -1 Then
                                                ComboBox.SelectedIndex = GetLastIndex(ComboBox)
                                            Else
                                                ComboBox.SelectedIndex = 0
                                            End If
                                        End If
                                    Else
                                        ComboBox.Tag = New ChooseData With {.Index = ComboBox.SelectedIndex, .Data = Result}
                                    End If
                                End If
                            Case Else
                        End Select
                End Select
        End Select
        Changing = False
    End Sub

    Private Sub ComboListClassify_Combo_Removing(ByRef sender As ControlLibrary.ComboList.ComboPos, ByRef Cancel As Boolean) Handles ComboListClassify.Combo_Removing
        ' Every line of the classify list keeps at least one combo.
        If sender.Lin.ComboCount = 1 Then Cancel = True : Exit Sub
    End Sub

    Private Sub LinkClassify_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkClassify.LinkClicked
        ' With checkboxes shown, checked items are counted, otherwise selected items, as the run
        ' takes them. Fewer than three is refused with a message.
        If Check.Checked Then
            If ListFiles.CheckedItems.Count < 3 Then MsgBox("选定的文件（夹）个数过少，无法进行分类！") : Exit Sub
        Else
            If ListFiles.SelectedItems.Count < 3 Then MsgBox("选定的文件（夹）个数过少，无法进行分类！") : Exit Sub
        End If
        ' The same empty-combo check used before extraction also guards the classify run.
        If ModuleShared.HaveNullCombo(ComboListClassify) Then Exit Sub
        ' DoClassify receives the form and runs only after the count and empty-combo checks pass.
        DoClassify(Me)
    End Sub

    Private Sub ComboContentFunctions_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboContentFunctions.SelectedIndexChanged
        ' Images are cleared together with the items. A function with a missing image file adds no
        ' image, so its item takes the index of the last image added, or -1 if none exists yet.
        ' Example: A has an image and B has none, so A gets 0 and B also gets 0.
        ListContentFuntions.Items.Clear()
        ImageContent.Images.Clear()
        For Each Func In ContentFunctions(ComboContentFunctions.Text)
            Dim Item As ListViewItem
            Item = ListContentFuntions.Items.Add(Func.FunctionName)
            ' The bytes are read whole and the image is built from memory, so the image file is
            ' not held open after loading.
            If IO.File.Exists(Func.ImagePath) Then ImageContent.Images.Add(Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(Func.ImagePath))))
            Item.ImageIndex = ImageContent.Images.Count - 1
        Next
        ' The handler is called directly after refilling. The content view then reflects the new
        ' list even if no selection change is raised.
        ListContentFuntions_SelectedIndexChanged(ListContentFuntions, New EventArgs)
    End Sub

    Private Sub ListContentFuntions_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListContentFuntions.SelectedIndexChanged
        ' ContentCheck is set only while RefreshContent runs and is reset right after it.
        ContentCheck = True
        ' While ContentCheck is True, ComboContentRange_SelectedIndexChanged returns at once.
        ' Range changes made during the refresh therefore open no floor dialogs and do not toggle
        ' ComboContentChoose.
        RefreshContent(Me)
        ContentCheck = False
    End Sub

    ''' <summary>
    ''' LinkContentRun asks for parameters only while an item's Tag is empty. A double-click always
    ''' asks, and offers the stored data for editing.
    ''' </summary>
    Private Sub ListContentFuntions_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListContentFuntions.DoubleClick
        ' Parameters are edited for exactly one selected function at a time.
        If ListContentFuntions.SelectedItems.Count <> 1 Then Exit Sub
        Dim Func As FunctionEXData
        Dim TempData As ChooseData
        Dim TempObj As Object
        Dim Data As Object
        ' An item with no Tag has never been set up, so the dialog starts with no previous
        ' parameter.
        If ListContentFuntions.SelectedItems(0).Tag Is Nothing Then
            TempObj = Nothing
        Else
            TempData = ListContentFuntions.SelectedItems(0).Tag
            TempObj = TempData.Data
        End If
        ' Item index doubles as the index into ContentFunctions. This holds only while the list is
        ' filled in that order and is never sorted.
        Func = ContentFunctions(ComboContentFunctions.Text)(ListContentFuntions.SelectedItems(0).Index)
        ' SetInformation receives the stored data, or Nothing for a first edit, and its result is
        ' either the new parameters or "exit".
        Data = Func.SetInformation(TempObj)
        ' "exit" leaves the item's Tag unchanged.
        If Data IsNot Nothing AndAlso Data.ToString.ToLower = "exit" Then Exit Sub
        ' With this Tag in place, a later LinkContentRun reuses these parameters without asking
        ' again.
        ListContentFuntions.SelectedItems(0).Tag = New ChooseData With {.Index = ListContentFuntions.SelectedItems(0).Index, .Data = Data}
    End Sub

End Class
