Imports SLBasicFunction

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

#Region "辅助函数"

#Region "选择项拖动"
    Private Sub ListFiles_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListFiles.DragEnter
        Dim i As Integer

        ' Each format name the data offers is compared in turn. The wanted name is the full type
        ' name of ListView.SelectedListViewItemCollection, which is the name a DataObject gives
        ' such a collection when it is stored without an explicit format. The loop goes on after a
        ' match, which does not change the result.
        For i = 0 To e.Data.GetFormats.Length - 1
            ' Only data carrying a ListView's selected-item collection is given the Move effect.
            ' Any other dragged data never gets it here.
            If e.Data.GetFormats()(i).Equals("System.Windows.Forms.ListView+SelectedListViewItemCollection") Then
                e.Effect = DragDropEffects.Move
            End If
        Next
    End Sub

    ''' <summary>
    ''' Moves the selected items to the position of the item under the cursor.
    ''' </summary>
    Private Sub ListFiles_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListFiles.DragDrop
        Dim targetIndex As Integer

        Dim targetItem As ListViewItem

        Dim i As Integer

        Dim tmpItems() As ListViewItem

        Dim matchItem As ListViewItem

        Dim tmpItem As ListViewItem

        Dim insertIndex As Integer

        Dim targetPoint As Point


        ' The sorter is cleared so Insert keeps the index it is given; with a sorter set, the list
        ' would reposition the inserted item.
        ListFiles.ListViewItemSorter = Nothing

        ' A drop with nothing selected, or onto space with no item under it, does nothing.
        If ListFiles.SelectedItems.Count = 0 Then Exit Sub

        ' e.X and e.Y are screen coordinates, so they are converted to client coordinates before
        ' GetItemAt.
        targetPoint = ListFiles.PointToClient(New Point(e.X, e.Y))

        targetItem = ListFiles.GetItemAt(targetPoint.X, targetPoint.Y)

        If targetItem Is Nothing Then Exit Sub

        ' The target index is read once, before anything moves. Every pass measures its insert
        ' position from this value, even after earlier moves have shifted rows, and the traced
        ' examples below depend on that.
        targetIndex = targetItem.Index

        ' ReDim takes an upper bound, so this array has Count + 1 slots. Only slots 0 to Count - 1
        ' are filled and read; the last one stays Nothing.
        ReDim tmpItems(ListFiles.SelectedItems.Count)

        ' SelectedItems changes as clones are inserted and originals removed, so the loop reads
        ' the dragged items from this copy.
        For i = 0 To ListFiles.SelectedItems.Count - 1
            tmpItems(i) = ListFiles.SelectedItems(i)
        Next

        ' The For limit is read once at loop entry, so it matches the copy in tmpItems. Two items
        ' above the target trace as follows: A,B,C,D with A and B dropped on D (index 3). A's
        ' clone goes to 4 and A is removed, giving B,C,D,A. B is at 0, so its clone also goes to 4
        ' and B is removed, giving C,D,A,B, with the pair still in order.
        For i = 0 To ListFiles.SelectedItems.Count - 1
            matchItem = tmpItems(i)
            ' A mixed drop traces as follows: A,B,C,D,E with B and D dropped on C (index 2). B is
            ' above, so its clone goes to 3 and B is removed, giving A,C,B,D,E. D is now at 3, not
            ' above 2, so it goes to 2 + 1 = 3, and removing D leaves A,C,B,D,E.
            insertIndex = targetIndex
            ' Dropping onto one of the dragged items ends the move there. Items handled earlier in
            ' the loop stay where they were moved.
            If insertIndex = matchItem.Index Then Exit Sub

            ' An item above the target is inserted one slot past it, because removing the original
            ' afterwards shifts the rest up by one. Example: with A,B,C,D and A dropped on C
            ' (index 2), the clone goes to 3, giving A,B,C,A,D; removing A leaves B,C,A,D.
            If matchItem.Index < insertIndex Then
                insertIndex += 1
            Else
                ' An item below the target goes to targetIndex + i, so several dragged items keep
                ' their order. Example: C and D dropped on A (index 0) put C at 0, then D at 1,
                ' ending C,D,A,B.
                insertIndex = targetIndex + i
            End If
            ' An item that still belongs to a ListView cannot be inserted again, so a clone is
            ' placed and matchItem is then removed.
            tmpItem = matchItem.Clone
            ' Marking the clone selected keeps the whole moved group selected after the drop.
            tmpItem.Selected = True

            ' FileList is keyed by Tag and must point at the clone, because the original item is
            ' removed from the list below.
            FileList(tmpItem.Tag) = tmpItem

            ' The clone is inserted before the original is removed; the index arithmetic above
            ' assumes the original still holds its old slot.
            ListFiles.Items.Insert(insertIndex, tmpItem)

            ' Remove takes the original item by reference. The clone is a separate object and
            ' keeps its slot, which after this removal is the final position shown in the traces
            ' above.
            ListFiles.Items.Remove(matchItem)

        Next
    End Sub

#End Region

    ''' <summary>
    ''' Opens the settings for the function chosen in a ComboListCommon combo and records the result
    ''' in that combo's Tag.
    ''' </summary>
    Private Sub ComboListCommon_Combo_IndexChanged(ByRef sender As ControlLibrary.ComboList.ComboPos, ByVal e As System.EventArgs) Handles ComboListCommon.Combo_IndexChanged
        Dim tmpCombo As ComboBox

        Dim PreviousObj As Object

        ' Each result holds what the chosen function's SetInformation returned. It is stored as
        ' ChooseData.Data, or dropped when its text is "exit".
        Dim RangeFileResult As Object

        Dim RangeFoldResult As Object

        Dim ChooseFileResult As Object

        Dim ChooseFoldResult As Object

        Dim CommonFileResult As Object

        Dim CommonFoldResult As Object

        ' Changing is the same flag the ComboListReplace handler sets, so a change made while
        ' either handler is running is ignored here.
        If Changing Then Exit Sub

        ' Set before any SelectedIndex change below, so the event raised by reverting the combo is
        ' ignored.
        Changing = True

        ' sender gives a position, not a control: Lin is the line and Ind is the combo's place on
        ' that line. Combos(Ind) turns the position into the ComboBox that changed.
        tmpCombo = sender.Lin.Combos(sender.Ind)

        ' PreviousObj is handed to the settings dialog, and it also decides below what a cancel does.
        PreviousObj = GetPreviousParameter(tmpCombo)

        Select Case sender.Lin.Index
            Case 0
                Select Case sender.Ind
                    Case 0
                        ' A cleared combo (SelectedIndex -1) opens no dialog and leaves Tag as it
                        ' was.
                        If RadioFile.Checked AndAlso tmpCombo.SelectedIndex > -1 Then
                            ' SelectedIndex indexes RangeFileFunctions directly, so the combo's
                            ' entries must be in the same order as the table. Entry 0 of the combo
                            ' is entry 0 of the table.
                            RangeFileResult = RangeFileFunctions(tmpCombo.SelectedIndex).SetInformation(PreviousObj)
                            ' A result of "exit", in any letter case, is treated as a cancel and
                            ' nothing is stored in Tag. With no earlier parameter, the combo falls
                            ' back to the index from GetLastIndex, or to 0 when that is negative.
                            ' With one, the selection is left as it is.
                            If Not RangeFileResult Is Nothing AndAlso RangeFileResult.ToString.ToLower = "exit" Then
                                ' With an earlier parameter, a cancel leaves both the selection
                                ' and Tag alone. Tag keeps its earlier ChooseData, whose Index may
                                ' then differ from the SelectedIndex left showing.
                                If PreviousObj Is Nothing Then
                                    ' Example: on a cancel with no earlier parameter, if
                                    ' GetLastIndex gives 3 the combo returns to 3 with Tag
                                    ' untouched. If it gives -1, entry 0 is selected instead.
                                    If GetLastIndex(tmpCombo) > -1 Then
                                        tmpCombo.SelectedIndex = GetLastIndex(tmpCombo)
                                    Else
                                        tmpCombo.SelectedIndex = 0
                                    End If
                                End If
                            Else
                                ' Tag records the chosen index together with the data
                                ' SetInformation returned.
                                tmpCombo.Tag = New ChooseData With {.Index = tmpCombo.SelectedIndex, .Data = RangeFileResult}
                            End If
                        ElseIf Not RadioFile.Checked AndAlso tmpCombo.SelectedIndex > -1 Then
                            ' These are the same steps as the file branch, using the folder table.
                            ' Which table is used depends on RadioFile at the moment of the
                            ' change.
                            RangeFoldResult = RangeFoldFunctions(tmpCombo.SelectedIndex).SetInformation(PreviousObj)
                            If Not RangeFoldResult Is Nothing AndAlso RangeFoldResult.ToString.ToLower = "exit" Then
                                If PreviousObj Is Nothing Then
                                    If GetLastIndex(tmpCombo) > -1 Then
                                        tmpCombo.SelectedIndex = GetLastIndex(tmpCombo)
                                    Else
                                        tmpCombo.SelectedIndex = 0
                                    End If
                                End If
                            Else
                                tmpCombo.Tag = New ChooseData With {.Index = tmpCombo.SelectedIndex, .Data = RangeFoldResult}
                            End If
                        End If
                    ' The filter combo follows the range combo's steps, using ChooseFileFunctions
                    ' or ChooseFoldFunctions with the same cancel fallback.
                    Case 1
                        If RadioFile.Checked AndAlso tmpCombo.SelectedIndex > -1 Then
                            ChooseFileResult = ChooseFileFunctions(tmpCombo.SelectedIndex).SetInformation(PreviousObj)
                            If Not ChooseFileResult Is Nothing AndAlso ChooseFileResult.ToString.ToLower = "exit" Then
                                If PreviousObj Is Nothing Then
                                    If GetLastIndex(tmpCombo) > -1 Then
                                        tmpCombo.SelectedIndex = GetLastIndex(tmpCombo)
                                    Else
                                        tmpCombo.SelectedIndex = 0
                                    End If
                                End If
                            Else
                                tmpCombo.Tag = New ChooseData With {.Index = tmpCombo.SelectedIndex, .Data = ChooseFileResult}
                            End If
                        ElseIf Not RadioFile.Checked AndAlso tmpCombo.SelectedIndex > -1 Then
                            ChooseFoldResult = ChooseFoldFunctions(tmpCombo.SelectedIndex).SetInformation(PreviousObj)

                            If Not ChooseFoldResult Is Nothing AndAlso ChooseFoldResult.ToString.ToLower = "exit" Then
                                If PreviousObj Is Nothing Then
                                    If GetLastIndex(tmpCombo) > -1 Then
                                        tmpCombo.SelectedIndex = GetLastIndex(tmpCombo)
                                    Else
                                        tmpCombo.SelectedIndex = 0
                                    End If
                                End If
                            Else
                                tmpCombo.Tag = New ChooseData With {.Index = tmpCombo.SelectedIndex, .Data = ChooseFoldResult}
                            End If
                        End If
                End Select
            Case 1
                If RadioFile.Checked AndAlso tmpCombo.SelectedIndex > -1 Then
                    CommonFileResult = CommonFileFunctions(tmpCombo.SelectedIndex).SetInformation(PreviousObj)
                    If Not CommonFileResult Is Nothing AndAlso CommonFileResult.ToString.ToLower = "exit" Then
                        If PreviousObj Is Nothing Then
                            If GetLastIndex(tmpCombo) > -1 Then
                                tmpCombo.SelectedIndex = GetLastIndex(tmpCombo)
                            Else
                                tmpCombo.SelectedIndex = 0
                            End If
                        End If
                    Else
                        tmpCombo.Tag = New ChooseData With {.Index = tmpCombo.SelectedIndex, .Data = CommonFileResult}
                    End If
                ElseIf Not RadioFile.Checked AndAlso tmpCombo.SelectedIndex > -1 Then
                    CommonFoldResult = CommonFoldFunctions(tmpCombo.SelectedIndex).SetInformation(PreviousObj)
                    If Not CommonFoldResult Is Nothing AndAlso CommonFoldResult.ToString.ToLower = "exit" Then
                        If PreviousObj Is Nothing Then
                            If GetLastIndex(tmpCombo) > -1 Then
                                tmpCombo.SelectedIndex = GetLastIndex(tmpCombo)
                            Else
                                tmpCombo.SelectedIndex = 0
                            End If
                        End If
                    Else
                        tmpCombo.Tag = New ChooseData With {.Index = tmpCombo.SelectedIndex, .Data = CommonFoldResult}
                    End If
                End If
        End Select

        ' The flag is cleared only after all the SelectedIndex changes above, so none of the index
        ' events they raised was handled.
        Changing = False
    End Sub

    Private Sub ComboListCommon_Combo_Removing(ByRef sender As ControlLibrary.ComboList.ComboPos, ByRef Cancel As Boolean) Handles ComboListCommon.Combo_Removing
        ' The last combo on a line cannot be removed, so each line of ComboListCommon keeps at
        ' least one combo.
        If sender.Lin.ComboCount = 1 Then
            ' Cancel is passed ByRef, and setting it is how the ComboList learns to keep the
            ' combo.
            Cancel = True
        End If
    End Sub

    Private Sub LinkChooseCommon_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkChooseCommon.LinkClicked
        ChooseItemCommon(Me)
    End Sub

    Private Sub LinkChangeCommon_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkChangeCommon.LinkClicked
        ' TmpChangeCommon runs only when ModuleShared.HaveNullCombo returns False for
        ' ComboListCommon.
        If Not ModuleShared.HaveNullCombo(ComboListCommon) Then TmpChangeCommon(Me)
    End Sub

    ''' <summary>
    ''' Opens settings or rebuilds dependent lines when a ComboListReplace combo changes, and
    ''' records the result in that combo's Tag.
    ''' </summary>
    Private Sub ComboListReplace_Combo_IndexChanged(ByRef sender As ControlLibrary.ComboList.ComboPos, ByVal e As System.EventArgs) Handles ComboListReplace.Combo_IndexChanged
        Dim tmpCombo As ComboBox

        Dim PreviousObj As Object

        Dim RangeFileResult As Object

        Dim RangeFoldResult As Object

        Dim RangeResult As Object

        Dim ReplaceResult As Object

        ' NewForm and tmpFormat are used only when the type combo is in format mode 6 or 7.
        Dim NewForm As FormStrLength

        Dim tmpFormat As ReplaceL3Format

        ' Returns while the flag is set. This covers both a run of the Common handler and the
        ' nested call made from the TextChanged handler below.
        If Changing Then Exit Sub

        Changing = True

        tmpCombo = sender.Lin.Combos(sender.Ind)

        ' Text is synced to the selected item first, so a chosen entry replaces whatever was typed
        ' before the lines are handled.
        If tmpCombo.SelectedIndex > -1 AndAlso tmpCombo.SelectedItem <> tmpCombo.Text Then
            tmpCombo.Text = tmpCombo.SelectedItem
        End If

        PreviousObj = GetPreviousParameter(tmpCombo)

        Select Case sender.Lin.Index
            Case 0
                Select Case sender.Ind
                    Case 0
                        ' This inner Select repeats the outer test on sender.Ind, so inside Case 0
                        ' it always takes its own Case 0 branch.
                        Select Case sender.Ind
                            Case 0
                                If RadioFile.Checked Then
                                    RangeFileResult = RangeFileFunctions(tmpCombo.SelectedIndex).SetInformation(PreviousObj)
                                    If Not RangeFileResult Is Nothing AndAlso RangeFileResult.ToString.ToLower = "exit" Then
                                        ' Unlike the other branches of this handler, a cancel here
                                        ' with no earlier index falls back to entry 0, as
                                        ' ComboListCommon does.
                                        If PreviousObj Is Nothing Then
                                            If GetLastIndex(tmpCombo) > -1 Then
                                                tmpCombo.SelectedIndex = GetLastIndex(tmpCombo)
                                            Else
                                                tmpCombo.SelectedIndex = 0
                                            End If
                                        End If
                                    Else
                                        tmpCombo.Tag = New ChooseData With {.Index = tmpCombo.SelectedIndex, .Data = RangeFileResult}
                                    End If
                                Else
                                    RangeFoldResult = RangeFoldFunctions(tmpCombo.SelectedIndex).SetInformation(PreviousObj)

                                    If Not RangeFoldResult Is Nothing AndAlso RangeFoldResult.ToString.ToLower = "exit" Then
                                        If PreviousObj Is Nothing Then
                                            If GetLastIndex(tmpCombo) > -1 Then
                                                tmpCombo.SelectedIndex = GetLastIndex(tmpCombo)
                                            Else
                                                tmpCombo.SelectedIndex = 0
                                            End If
                                        End If
                                    Else
                                        tmpCombo.Tag = New ChooseData With {.Index = tmpCombo.SelectedIndex, .Data = RangeFoldResult}
                                    End If
                                End If
                        End Select
                    Case 1
                        Select Case tmpCombo.SelectedIndex

                            Case -1
                                SetComboLine1_Str_Replace(Me)
                            Case 0
                                SetComboLine1_Ch_Replace(Me)
                            Case 1
                                SetComboLine1_Num_Replace(Me)
                            Case 2
                                SetComboLine1_Letter_Replace(Me)
                            Case 3
                                SetComboLine1_Sentence_Replace(Me)
                            Case 4
                                SetComboLine1_Number_Replace(Me)
                            Case 5
                                SetComboLine1_Letters_Replace(Me)
                            Case 6
                                SetComboLine1_Format_Replace(Me)
                            Case 7
                                SetComboLine1_Format_Replace(Me)
                            Case Else
                                SetComboLine1_Str_Replace(Me)
                                If RadioFile.Checked Then
                                    ' Entries from 8 up are range functions listed after the eight
                                    ' fixed types, so 8 is subtracted to reach the table. For
                                    ' example, SelectedIndex 10 opens RangeFileFunctions(2), or
                                    ' RangeFoldFunctions(2) when RadioFile is not checked.
                                    RangeResult = RangeFileFunctions(tmpCombo.SelectedIndex - 8).SetInformation(PreviousObj)
                                Else
                                    RangeResult = RangeFoldFunctions(tmpCombo.SelectedIndex - 8).SetInformation(PreviousObj)

                                End If

                                If Not RangeResult Is Nothing AndAlso RangeResult.ToString.ToLower = "exit" Then
                                    If PreviousObj Is Nothing Then
                                        If GetLastIndex(tmpCombo) > -1 Then
                                            tmpCombo.SelectedIndex = GetLastIndex(tmpCombo)
                                        Else
                                            ' In this list, a cancel with no earlier parameter
                                            ' clears the combo to -1 with empty text, instead of
                                            ' falling back to index 0 as in ComboListCommon.
                                            tmpCombo.SelectedIndex = -1
                                            tmpCombo.Text = ""
                                        End If
                                    End If
                                Else
                                    ' Index records the combo position, 8 or more, not the table
                                    ' position the dialog was opened from.
                                    tmpCombo.Tag = New ChooseData With {.Index = tmpCombo.SelectedIndex, .Data = RangeResult}
                                End If
                        End Select
                End Select
            Case 1
                Select Case ComboListReplace.Lines(0).Combos(1).SelectedIndex
                    Case -1
                        If tmpCombo.SelectedIndex > -1 Then
                            ' ReplaceFunctions0 holds the functions FormInitial sorted into the
                            ' "全名" list, HandleOption 0.
                            ReplaceResult = ReplaceFunctions0(tmpCombo.SelectedIndex).SetInformation(PreviousObj)
                            If Not ReplaceResult Is Nothing AndAlso ReplaceResult.ToString.ToLower = "exit" Then
                                If PreviousObj Is Nothing Then
                                    If GetLastIndex(tmpCombo) > -1 Then
                                        tmpCombo.SelectedIndex = GetLastIndex(tmpCombo)
                                    Else
                                        tmpCombo.SelectedIndex = -1
                                        tmpCombo.Text = ""
                                    End If
                                End If
                            Else
                                tmpCombo.Tag = New ChooseData With {.Index = tmpCombo.SelectedIndex, .Data = ReplaceResult}
                            End If
                        End If
                    Case 0
                        If tmpCombo.SelectedIndex > -1 Then
                            ' Each replace branch below repeats these steps: the same guard on
                            ' this combo's index, the same cancel handling, and a ChooseData in
                            ' Tag. Only the table changes.
                            ReplaceResult = ReplaceFunctions1(tmpCombo.SelectedIndex).SetInformation(PreviousObj)
                            If Not ReplaceResult Is Nothing AndAlso ReplaceResult.ToString.ToLower = "exit" Then
                                If PreviousObj Is Nothing Then
                                    If GetLastIndex(tmpCombo) > -1 Then
                                        tmpCombo.SelectedIndex = GetLastIndex(tmpCombo)
                                    Else
                                        tmpCombo.SelectedIndex = -1
                                        tmpCombo.Text = ""
                                    End If
                                End If
                            Else
                                tmpCombo.Tag = New ChooseData With {.Index = tmpCombo.SelectedIndex, .Data = ReplaceResult}
                            End If
                        End If
                    Case 1
                        If tmpCombo.SelectedIndex > -1 Then
                            ' Type 1 uses ReplaceFunctions2, in line with the one-step offset
                            ' between the type entry and the table.
                            ReplaceResult = ReplaceFunctions2(tmpCombo.SelectedIndex).SetInformation(PreviousObj)

                            If Not ReplaceResult Is Nothing AndAlso ReplaceResult.ToString.ToLower = "exit" Then
                                If PreviousObj Is Nothing Then
                                    If GetLastIndex(tmpCombo) > -1 Then
                                        tmpCombo.SelectedIndex = GetLastIndex(tmpCombo)
                                    Else
                                        tmpCombo.SelectedIndex = -1
                                        tmpCombo.Text = ""
                                    End If
                                End If
                            Else
                                tmpCombo.Tag = New ChooseData With {.Index = tmpCombo.SelectedIndex, .Data = ReplaceResult}
                            End If
                        End If
                    Case 2
                        If tmpCombo.SelectedIndex > -1 Then
                            ' Example: with the type combo at 2 and this combo at 4,
                            ' ReplaceFunctions3(4) is opened and Tag records Index 4.
                            ReplaceResult = ReplaceFunctions3(tmpCombo.SelectedIndex).SetInformation(PreviousObj)

                            If Not ReplaceResult Is Nothing AndAlso ReplaceResult.ToString.ToLower = "exit" Then
                                If PreviousObj Is Nothing Then
                                    If GetLastIndex(tmpCombo) > -1 Then
                                        tmpCombo.SelectedIndex = GetLastIndex(tmpCombo)
                                    Else
                                        tmpCombo.SelectedIndex = -1
                                        tmpCombo.Text = ""
                                    End If
                                End If
                            Else
                                tmpCombo.Tag = New ChooseData With {.Index = tmpCombo.SelectedIndex, .Data = ReplaceResult}
                            End If
                        End If
                    Case 3
                        If tmpCombo.SelectedIndex > -1 Then
                            ' Type 3 uses ReplaceFunctions4.
                            ReplaceResult = ReplaceFunctions4(tmpCombo.SelectedIndex).SetInformation(PreviousObj)

                            If Not ReplaceResult Is Nothing AndAlso ReplaceResult.ToString.ToLower = "exit" Then
                                If PreviousObj Is Nothing Then
                                    If GetLastIndex(tmpCombo) > -1 Then
                                        tmpCombo.SelectedIndex = GetLastIndex(tmpCombo)
                                    Else
                                        tmpCombo.SelectedIndex = -1
                                        tmpCombo.Text = ""
                                    End If
                                End If
                            Else
                                tmpCombo.Tag = New ChooseData With {.Index = tmpCombo.SelectedIndex, .Data = ReplaceResult}
                            End If
                        End If
                    Case 4
                        If tmpCombo.SelectedIndex > -1 Then
                            ' Type 4 uses ReplaceFunctions5.
                            ReplaceResult = ReplaceFunctions5(tmpCombo.SelectedIndex).SetInformation(PreviousObj)

                            If Not ReplaceResult Is Nothing AndAlso ReplaceResult.ToString.ToLower = "exit" Then
                                If PreviousObj Is Nothing Then
                                    If GetLastIndex(tmpCombo) > -1 Then
                                        tmpCombo.SelectedIndex = GetLastIndex(tmpCombo)
                                    Else
                                        tmpCombo.SelectedIndex = -1
                                        tmpCombo.Text = ""
                                    End If
                                End If
                            Else
                                tmpCombo.Tag = New ChooseData With {.Index = tmpCombo.SelectedIndex, .Data = ReplaceResult}
                            End If
                        End If
                    Case 5
                        If tmpCombo.SelectedIndex > -1 Then
                            ' Type 5 uses ReplaceFunctions6, the last of the seven replace tables.
                            ReplaceResult = ReplaceFunctions6(tmpCombo.SelectedIndex).SetInformation(PreviousObj)
                            If Not ReplaceResult Is Nothing AndAlso ReplaceResult.ToString.ToLower = "exit" Then
                                If PreviousObj Is Nothing Then
                                    If GetLastIndex(tmpCombo) > -1 Then
                                        tmpCombo.SelectedIndex = GetLastIndex(tmpCombo)
                                    Else
                                        tmpCombo.SelectedIndex = -1
                                        tmpCombo.Text = ""
                                    End If
                                End If
                            Else
                                tmpCombo.Tag = New ChooseData With {.Index = tmpCombo.SelectedIndex, .Data = ReplaceResult}
                            End If
                        End If
                    Case 6, 7
                        SetComboLine2FormatReplace(Me)
                        ' Only entry 6 of the changed combo opens a form. FormStrLength is shown
                        ' modally over this form and disposed once it closes, and this handler
                        ' writes no ChooseData in this branch.
                        Select Case sender.Lin.Combos(sender.Ind).SelectedIndex
                            Case 6
                                NewForm = New FormStrLength(sender.Lin.Combos(sender.Ind))
                                NewForm.ShowDialog(Me)
                                NewForm.Dispose()
                        End Select
                    Case Else
                        ' Type entries 8 and up, the range functions, use ReplaceFunctions0, just
                        ' as a cleared type combo does.
                        If tmpCombo.SelectedIndex > -1 Then
                            ReplaceResult = ReplaceFunctions0(tmpCombo.SelectedIndex).SetInformation(PreviousObj)
                            If Not ReplaceResult Is Nothing AndAlso ReplaceResult.ToString.ToLower = "exit" Then
                                If PreviousObj Is Nothing Then
                                    If GetLastIndex(tmpCombo) > -1 Then
                                        tmpCombo.SelectedIndex = GetLastIndex(tmpCombo)
                                    Else
                                        tmpCombo.SelectedIndex = -1
                                        tmpCombo.Text = ""
                                    End If
                                End If
                            Else
                                tmpCombo.Tag = New ChooseData With {.Index = tmpCombo.SelectedIndex, .Data = ReplaceResult}
                            End If
                        End If
                End Select
            Case 2
                Select Case ComboListReplace.Lines(0).Combos(1).SelectedIndex
                    Case 6, 7
                        ' GetFormatTypeReplace maps this line-2 position to a line-1 combo
                        ' (ComboIndex, negative for none) and a table index (SelectIndex). The
                        ' table is then picked by that line-1 combo's selection, with -1, 6 and 7
                        ' all using ReplaceFunctions0.
                        tmpFormat = GetFormatTypeReplace(Me, sender.Ind, False)
                        ' A negative ComboIndex means this line-2 position is tied to no line-1
                        ' combo, so nothing is opened.
                        If tmpFormat.ComboIndex >= 0 Then
                            Select Case ComboListReplace.Lines(1).Combos(tmpFormat.ComboIndex).SelectedIndex
                                Case -1, 6, 7
                                    If tmpCombo.SelectedIndex > -1 Then
                                        ' The table is indexed by tmpFormat.SelectIndex, while the
                                        ' ChooseData stored below keeps this combo's own
                                        ' SelectedIndex.
                                        ReplaceResult = ReplaceFunctions0(tmpFormat.SelectIndex).SetInformation(PreviousObj)
                                        If Not ReplaceResult Is Nothing AndAlso ReplaceResult.ToString.ToLower = "exit" Then
                                            If PreviousObj Is Nothing Then
                                                If GetLastIndex(tmpCombo) > -1 Then
                                                    tmpCombo.SelectedIndex = GetLastIndex(tmpCombo)
                                                Else
                                                    tmpCombo.SelectedIndex = -1
                                                    tmpCombo.Text = ""
                                                End If
                                            End If
                                        Else
                                            tmpCombo.Tag = New ChooseData With {.Index = tmpCombo.SelectedIndex, .Data = ReplaceResult}
                                        End If
                                    End If
                                Case 0
                                    If tmpCombo.SelectedIndex > -1 Then
                                        ' Example: if GetFormatTypeReplace returns ComboIndex 1
                                        ' and SelectIndex 3, and line-1 combo 1 shows 0, then
                                        ' ReplaceFunctions1(3) opens, while Tag still records this
                                        ' combo's own SelectedIndex.
                                        ReplaceResult = ReplaceFunctions1(tmpFormat.SelectIndex).SetInformation(PreviousObj)
                                        If Not ReplaceResult Is Nothing AndAlso ReplaceResult.ToString.ToLower = "exit" Then
                                            If PreviousObj Is Nothing Then
                                                If GetLastIndex(tmpCombo) > -1 Then
                                                    tmpCombo.SelectedIndex = GetLastIndex(tmpCombo)
                                                Else
                                                    tmpCombo.SelectedIndex = -1
                                                    tmpCombo.Text = ""
                                                End If
                                            End If
                                        Else
                                            tmpCombo.Tag = New ChooseData With {.Index = tmpCombo.SelectedIndex, .Data = ReplaceResult}
                                        End If
                                    End If
                                Case 1
                                    If tmpCombo.SelectedIndex > -1 Then
                                        ReplaceResult = ReplaceFunctions2(tmpFormat.SelectIndex).SetInformation(PreviousObj)
                                        If Not ReplaceResult Is Nothing AndAlso ReplaceResult.ToString.ToLower = "exit" Then
                                            If PreviousObj Is Nothing Then
                                                If GetLastIndex(tmpCombo) > -1 Then
                                                    tmpCombo.SelectedIndex = GetLastIndex(tmpCombo)
                                                Else
                                                    tmpCombo.SelectedIndex = -1
                                                    tmpCombo.Text = ""
                                                End If
                                            End If
                                        Else
                                            tmpCombo.Tag = New ChooseData With {.Index = tmpCombo.SelectedIndex, .Data = ReplaceResult}
                                        End If
                                    End If
                                Case 2
                                    If tmpCombo.SelectedIndex > -1 Then
                                        ' Line-1 entry 2 uses ReplaceFunctions3, still indexed by
                                        ' tmpFormat.SelectIndex rather than by this combo's index.
                                        ReplaceResult = ReplaceFunctions3(tmpFormat.SelectIndex).SetInformation(PreviousObj)
                                        If Not ReplaceResult Is Nothing AndAlso ReplaceResult.ToString.ToLower = "exit" Then
                                            If PreviousObj Is Nothing Then
                                                If GetLastIndex(tmpCombo) > -1 Then
                                                    tmpCombo.SelectedIndex = GetLastIndex(tmpCombo)
                                                Else
                                                    tmpCombo.SelectedIndex = -1
                                                    tmpCombo.Text = ""
                                                End If
                                            End If
                                        Else
                                            tmpCombo.Tag = New ChooseData With {.Index = tmpCombo.SelectedIndex, .Data = ReplaceResult}
                                        End If
                                    End If
                                Case 3
                                    If tmpCombo.SelectedIndex > -1 Then
                                        ReplaceResult = ReplaceFunctions4(tmpFormat.SelectIndex).SetInformation(PreviousObj)
                                        If Not ReplaceResult Is Nothing AndAlso ReplaceResult.ToString.ToLower = "exit" Then
                                            If PreviousObj Is Nothing Then
                                                If GetLastIndex(tmpCombo) > -1 Then
                                                    tmpCombo.SelectedIndex = GetLastIndex(tmpCombo)
                                                Else
                                                    tmpCombo.SelectedIndex = -1
                                                    tmpCombo.Text = ""
                                                End If
                                            End If
                                        Else
                                            tmpCombo.Tag = New ChooseData With {.Index = tmpCombo.SelectedIndex, .Data = ReplaceResult}
                                        End If
                                    End If
                                Case 4
                                    If tmpCombo.SelectedIndex > -1 Then
                                        ' Line-1 entry 4 uses ReplaceFunctions5, following the
                                        ' same pattern.
                                        ReplaceResult = ReplaceFunctions5(tmpFormat.SelectIndex).SetInformation(PreviousObj)
                                        If Not ReplaceResult Is Nothing AndAlso ReplaceResult.ToString.ToLower = "exit" Then
                                            If PreviousObj Is Nothing Then
                                                If GetLastIndex(tmpCombo) > -1 Then
                                                    tmpCombo.SelectedIndex = GetLastIndex(tmpCombo)
                                                Else
                                                    tmpCombo.SelectedIndex = -1
                                                    tmpCombo.Text = ""
                                                End If
                                            End If
                                        Else
                                            tmpCombo.Tag = New ChooseData With {.Index = tmpCombo.SelectedIndex, .Data = ReplaceResult}
                                        End If
                                    End If
                                Case 5
                                    If tmpCombo.SelectedIndex > -1 Then
                                        ReplaceResult = ReplaceFunctions6(tmpFormat.SelectIndex).SetInformation(PreviousObj)
                                        If Not ReplaceResult Is Nothing AndAlso ReplaceResult.ToString.ToLower = "exit" Then
                                            If PreviousObj Is Nothing Then
                                                If GetLastIndex(tmpCombo) > -1 Then
                                                    tmpCombo.SelectedIndex = GetLastIndex(tmpCombo)
                                                Else
                                                    tmpCombo.SelectedIndex = -1
                                                    tmpCombo.Text = ""
                                                End If
                                            End If
                                        Else
                                            tmpCombo.Tag = New ChooseData With {.Index = tmpCombo.SelectedIndex, .Data = ReplaceResult}
                                        End If
                                    End If
                            End Select
                        End If
                End Select
        End Select
        ' The flag is cleared only after all the rebuilding and index changes above are done.
        Changing = False
        ComboListReplace.Refresh()
    End Sub

    Private Sub ComboListReplace_Combo_TextChanged(ByRef sender As ControlLibrary.ComboList.ComboPos, ByVal e As System.EventArgs) Handles ComboListReplace.Combo_TextChanged
        ' Text that matches no entry leaves SelectedIndex at -1, so typing is handled as an index
        ' change and reaches the -1 cases. Text set by the index handler itself comes back here
        ' while Changing is True and returns at once.
        If sender.Lin.Combos(sender.Ind).SelectedIndex = -1 Then
            ' sender is passed on ByRef, so the index handler sees the same ComboPos. e carries
            ' the text event's arguments, which the index handler does not read.
            ComboListReplace_Combo_IndexChanged(sender, e)
        End If
    End Sub
#End Region

End Class
