' Drives the content-function tab and the folder and file lists of the main window. The range
' combo's handler decides whether the choose combo stays usable, and for ordered functions it
' opens floor dialogs whose answer is read back from the range combo's Tag. Choice combos and
' function items keep their parameters as a ChooseData in Tag, and GetPreviousParameter and
' GetLastIndex read that back. FoldList and FileList map each full path to its ListViewItem, and
' the add, rename and delete helpers keep the map and the list in step. Clip_CopyFiles and
' Clip_PasteFiles pass paths and a copy-or-move byte through the clipboard.
Imports System.IO
Imports SLBasicFunction
Imports ControlLibrary

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    '======================<主窗口的部分>================================
#Region "主窗口的部分"

    ''' <summary>
    ''' Pairs a name with a length that is already formatted as text.
    ''' </summary>
    Private Structure ShowFileData
        Public Name As String
        Public Length As String
    End Structure

    ''' <summary>
    ''' The choose combo is enabled first, and then disabled only for certain target, option and
    ''' range-index combinations. Any index without a case below opens no dialog and leaves the
    ''' choose combo enabled.
    ''' </summary>
    Private Sub ComboContentRange_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboContentRange.SelectedIndexChanged
        ' While ContentCheck is true, the handler does nothing, so the choose combo's Enabled
        ' state is left as it was.
        If ContentCheck Then Return

        ' The function is found by the group name shown in ComboContentFunctions and by the
        ' position of the first selected item in ListContentFuntions. At least one item must be
        ' selected.
        Dim FunctionData As FunctionEXData = ContentFunctions(ComboContentFunctions.Text).Item(ListContentFuntions.SelectedItems(0).Index)

        ComboContentChoose.Enabled = True

        Select Case FunctionData.HandleTarget
            Case FunctionHandleTarget.File
                Select Case FunctionData.HandleOption
                    Case FunctionCanRename.Regular
                        Select Case ComboContentRange.SelectedIndex
                            Case 0 '当前目录
                                If RadioFile.Checked Then
                                    ComboContentChoose.Enabled = False
                                End If
                            Case 1 '仅该目录
                                If Not RadioFile.Checked Then
                                    ComboContentChoose.Enabled = False
                                End If
                        End Select
                    Case FunctionCanRename.Order
                        Select Case ComboContentRange.SelectedIndex
                            Case 0 '选择楼层
                                ' The dialog gets the range combo itself, and the code after it
                                ' reads the result from that combo's Tag as a ChooseData. That is
                                ' why the Tag is only examined once the dialog has been disposed.
                                Dim SelectFloor As New FormFloorPos(ComboContentRange)
                                SelectFloor.ShowDialog(Me)
                                SelectFloor.Dispose()
                                If RadioFile.Checked Then
                                    ' The Tag data is converted to Decimal and compared with 1.
                                    ' Only that exact value disables the choose combo, and only
                                    ' when the file radio is checked.
                                    If CDec(CType(ComboContentRange.Tag, ChooseData).Data) = 1 Then
                                        ComboContentChoose.Enabled = False
                                    End If
                                End If
                            Case 1 '当前目录
                                Dim SelectFloor As New FormFloorPos(ComboContentRange)
                                SelectFloor.ShowDialog(Me)
                                SelectFloor.Dispose()
                                If Not RadioFile.Checked Then
                                    ' This is the mirror of the case above: the choose combo is
                                    ' disabled when the data is 1 and the file radio is not
                                    ' checked.
                                    If CDec(CType(ComboContentRange.Tag, ChooseData).Data) = 1 Then
                                        ComboContentChoose.Enabled = False
                                    End If
                                End If
                            Case 3 '仅该目录
                                Dim SelectFloor As New FormFloorPos(ComboContentRange)
                                SelectFloor.ShowDialog(Me)
                                SelectFloor.Dispose()
                            Case 4
                                ' Index 4 asks for a from-to pair instead of a single floor. The
                                ' result goes into the range combo's Tag in the same way.
                                Dim SelectFromTo As New FormFloorFromTo(ComboContentRange)
                                SelectFromTo.ShowDialog(Me)
                                SelectFromTo.Dispose()
                        End Select
                End Select
            Case FunctionHandleTarget.Folder
                Select Case FunctionData.HandleOption
                    Case FunctionCanRename.Regular
                        Select Case ComboContentRange.SelectedIndex
                            Case 0
                                If RadioFile.Checked Then
                                    ComboContentChoose.Enabled = False
                                End If
                        End Select
                    Case FunctionCanRename.Order
                        Select Case ComboContentRange.SelectedIndex
                            Case 0
                                Dim SelectFloor As New FormFloorPos(ComboContentRange)
                                SelectFloor.ShowDialog(Me)
                                SelectFloor.Dispose()
                                If RadioFile.Checked Then
                                    If CDec(CType(ComboContentRange.Tag, ChooseData).Data) = 1 Then
                                        ComboContentChoose.Enabled = False
                                    End If
                                End If
                            Case 2
                                Dim SelectFromTo As New FormFloorFromTo(ComboContentRange)
                                SelectFromTo.ShowDialog(Me)
                                SelectFromTo.Dispose()
                        End Select
                End Select
            Case FunctionHandleTarget.Both
                Select Case FunctionData.HandleOption
                    Case FunctionCanRename.Regular
                        Select Case ComboContentRange.SelectedIndex
                            Case 0
                                If Not RadioFile.Checked Then
                                    ComboContentChoose.Enabled = False
                                End If
                        End Select
                    Case FunctionCanRename.Order
                        Select Case ComboContentRange.SelectedIndex
                            Case 0
                                Dim SelectFloor As New FormFloorPos(ComboContentRange)
                                SelectFloor.ShowDialog(Me)
                                SelectFloor.Dispose()
                                If Not RadioFile.Checked Then
                                    If CDec(CType(ComboContentRange.Tag, ChooseData).Data) = 1 Then
                                        ComboContentChoose.Enabled = False
                                    End If
                                End If
                        End Select
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Setting SelectedIndex inside this handler raises the event again. The Changing flag makes
    ''' that nested call return at once, so a reverted selection does not prompt a second time.
    ''' </summary>
    Private Sub ComboContentChoose_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboContentChoose.SelectedIndexChanged
        If Changing Then Return
        Changing = True

        Dim CallCom As ComboBox = sender
        ' Parameters saved earlier are passed to SetInformation only when the combo's Tag still
        ' belongs to the current index. Any other choice starts from Nothing.
        Dim PreviousObj As Object = GetPreviousParameter(CallCom)

        If CallCom.SelectedIndex > -1 Then
            Dim CheckReturn As Object = StrChooseFunctions(CallCom.SelectedIndex).SetInformation(PreviousObj)

            ' A reply of "exit", in any letter case, means the prompt was cancelled. When no
            ' earlier parameters existed, the selection is rolled back. For example, with Tag
            ' {Index=2} and the user picking 3, a cancel resets the index to 2, and with no Tag at
            ' all it resets to 0. A cancel on an index that already had data leaves both the
            ' selection and the Tag unchanged.
            If CheckReturn IsNot Nothing AndAlso CheckReturn.ToString.ToLower = "exit" Then
                If PreviousObj Is Nothing Then
                    If GetLastIndex(CallCom) > -1 Then
                        CallCom.SelectedIndex = GetLastIndex(CallCom)
                    Else
                        CallCom.SelectedIndex = 0
                    End If
                End If
            Else
                ' The reply is stored together with its index, so later reads can tell whether the
                ' data still matches the selection.
                CallCom.Tag = New ChooseData With {.Index = CallCom.SelectedIndex, .Data = CheckReturn}
            End If
        End If

        Changing = False
    End Sub

    Private Sub LinkContentRun_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkContentRun.LinkClicked
        ' Parameters are requested only the first time an item runs. After that, the ChooseData on
        ' the item's Tag is reused and only the confirmation box appears.
        If ListContentFuntions.SelectedItems(0).Tag Is Nothing Then
            Dim FunctionData As FunctionEXData = ContentFunctions(ComboContentFunctions.Text).Item(ListContentFuntions.SelectedItems(0).Index)
            Dim CheckReturn As Object = FunctionData.SetInformation(Nothing)

            If CheckReturn IsNot Nothing AndAlso CheckReturn.ToString.ToLower = "exit" Then Return

            ListContentFuntions.SelectedItems(0).Tag = New ChooseData With {.Index = ListContentFuntions.SelectedItems(0).Index, .Data = CheckReturn}
        End If

        If MsgBox("即将开始该项更改，确认吗？", MsgBoxStyle.YesNo, "开始确认") = MsgBoxResult.Yes Then
            DoWork_Content(Me)
        End If
    End Sub

    Private Sub ButtonSaveChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSaveChange.Click
        RegularChange(Me)
    End Sub

    ''' <summary>
    ''' TextPath.Tag holds the folder currently shown. Both lists are rebuilt from it.
    ''' </summary>
    Friend Sub RefreshShow()
        ReFreshFolders(Me, CStr(TextPath.Tag))
        ReFreshList(Me, CStr(TextPath.Tag))
    End Sub

#Region "辅助函数"
    Private Function GetPreviousParameter(ByRef CallCom As ComboBox) As Object
        ' Data is returned only when Tag exists and its Index equals the current SelectedIndex.
        ' Otherwise the result is Nothing.
        If CallCom.Tag Is Nothing OrElse CType(CallCom.Tag, ChooseData).Index <> CallCom.SelectedIndex Then
            Return Nothing
        Else
            Return CType(CallCom.Tag, ChooseData).Data
        End If
    End Function

    ''' <summary>
    ''' This returns -1 when nothing has been stored yet. Otherwise it returns the index whose data
    ''' is kept in Tag, which may differ from the current selection.
    ''' </summary>
    Private Function GetLastIndex(ByRef CallCom As ComboBox) As Integer
        If CallCom.Tag Is Nothing Then
            Return -1
        Else
            Return CType(CallCom.Tag, ChooseData).Index
        End If
    End Function
#End Region


#Region "目录/文件列表操作"
    Private Sub AddFoldItem(ByRef FileName As String)
        ' The item's Tag keeps the full path, while its visible text comes from GetM. Lookups and
        ' renames always go through the full path.
        Dim FoldItem As ListViewItem = ListFolder.Items.Add(GetM(FileName, "\"))
        FoldItem.Tag = FileName
        FoldItem.ImageIndex = 0
        FoldList.Add(FileName, FoldItem)
    End Sub

    ''' <summary>
    ''' The same ListViewItem is kept and only re-keyed. Its Tag and its key in FoldList must stay
    ''' the same path, or later renames and deletes will not find it.
    ''' </summary>
    Private Sub ReNameFoldItem(ByRef OldName As String, ByRef NewName As String)
        Dim FoldItem As ListViewItem = FoldList.Item(OldName)
        FoldItem.Tag = NewName
        FoldItem.Text = GetM(NewName, "\")
        FoldList.Remove(OldName)
        FoldList.Add(NewName, FoldItem)
    End Sub

    Private Sub DelectFoldItem(ByRef FileName As String)
        ' The item is removed from the ListView first and then from the map, both by the same full
        ' path.
        FoldList.Item(FileName).Remove()
        FoldList.Remove(FileName)
    End Sub

    Private Sub AddFileItem(ByRef FileName As String, ByVal IsFile As Boolean)
        Dim FileItem As ListViewItem = ListFiles.Items.Add(GetM(FileName, "\"))
        FileItem.Tag = FileName
        If IsFile Then
            FileItem.ImageIndex = 0
            ' If the size cannot be read, the error is swallowed and the item is shown without its
            ' size column.
            Try
                FileItem.SubItems.Add(TransformLength(New FileInfo(FileName).Length))
            Catch ex As Exception
            End Try
        Else
            ' Image 1 marks a folder in the file list, and image 0 marks a file.
            FileItem.ImageIndex = 1
        End If
        FileList.Add(FileName, FileItem)
    End Sub

    ''' <summary>
    ''' This works like ReNameFoldItem, but for the file list and FileList.
    ''' </summary>
    Private Sub ReNameFileItem(ByRef OldName As String, ByRef NewName As String)
        Dim FileItem As ListViewItem = FileList.Item(OldName)
        FileItem.Tag = NewName
        FileItem.Text = GetM(NewName, "\")
        FileList.Remove(OldName)
        FileList.Add(NewName, FileItem)
    End Sub

    Private Sub DelectFileItem(ByRef FileName As String)
        FileList.Item(FileName).Remove()
        FileList.Remove(FileName)
    End Sub

    ''' <summary>
    ''' The clipboard object carries both the path list and a four-byte stream under "Preferred
    ''' DropEffect". The Copy flag picks its first byte, 5 or 2, which is exactly the value
    ''' Clip_PasteFiles tests.
    ''' </summary>
    Private Sub Clip_CopyFiles(ByRef FileNames() As String, ByVal Copy As Boolean)
        Dim FileDrop As New DataObject(DataFormats.FileDrop, FileNames)
        Dim CutEffect As Byte() : If Copy Then CutEffect = {5, 0, 0, 0} Else CutEffect = {2, 0, 0, 0}
        Dim DropEffect As New IO.MemoryStream(CutEffect)

        FileDrop.SetData("Preferred DropEffect", DropEffect)

        Clipboard.SetDataObject(FileDrop)
    End Sub

    Private Sub Clip_PasteFiles(ByVal Root As String)
        ' A backslash is added so that the name of each pasted item can be appended directly to
        ' Root.
        Root += "\"
        Dim ClipData As DataObject = Clipboard.GetDataObject
        ' If there is no effect stream or no path list, the method returns without touching any
        ' file. A first byte other than 5 or 2 also does nothing.
        Dim CutEffect As IO.MemoryStream = ClipData.GetData("Preferred DropEffect")
        If CutEffect Is Nothing Then Return
        Dim EffectByte As Byte()
        ReDim EffectByte(3)

        CutEffect.Read(EffectByte, 0, 4)

        Dim FileNames As String() = ClipData.GetData(DataFormats.FileDrop)
        If FileNames Is Nothing Then Return

        If EffectByte(0) = 5 Then
            ' A folder is copied with all it holds. Neither copy overwrites, so an existing name in
            ' Root throws and stops the loop after the earlier files are already copied.
            For Each FName As String In FileNames
                If Directory.Exists(FName) Then CopyDirectory(FName, Root + GetM(FName, "\")) Else File.Copy(FName, Root + GetM(FName, "\"))
            Next
        ElseIf EffectByte(0) = 2 Then
            For Each FName As String In FileNames
                ' Folders and files are moved under the same name into Root.
                If Directory.Exists(FName) Then Directory.Move(FName, Root + GetM(FName, "\")) Else File.Move(FName, Root + GetM(FName, "\"))
            Next
        End If
    End Sub
#End Region

    Private Sub ButtonExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonExit.Click
        Me.Close()
    End Sub

    Private Sub LinkAbout_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkAbout.LinkClicked
        Dim FormAbout As New FormAbout
        FormAbout.ShowDialog(Me)
    End Sub

#End Region

End Class
