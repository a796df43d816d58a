' Holds UI text and helpers shared by the main form's modules. GetFileNames collects the full
' paths of the checked or selected file items. SetFormState locks and unlocks the form's top-level
' controls, and HaveNullCombo looks for an empty combo in a ComboList. A call to SetFormState with
' False must come before the matching call with True, because it records the save button and
' choose combo states that the True call puts back.
Imports System.Windows.Forms
Imports ControlLibrary
Imports Microsoft.VisualBasic

Module ModuleShared
    Friend DateTypeStr As String() = {"创建日期", "最后更改日期", "最后访问日期"}

    Friend RenameFileToolTip As String = "文件重命名数据，右键单击可添加、删除项"
    Friend RenameFoldToolTip As String = "目录命名数据，右键单击可添加、删除项"
    Friend SensiToolTip As String = "敏感度，如分类不合意可调整以满足需要"

    ''' <summary>
    ''' These fields hold one saved state only. A second locking call before unlocking would
    ''' overwrite them with the disabled values.
    ''' </summary>
    Private PreviousState As Boolean
    Private PreviousStateContent As Boolean
    ''' <summary>
    ''' Full paths are taken from item Tags, from the checked items when Check is ticked and from
    ''' the selected items otherwise.
    ''' </summary>
    Friend Function GetFileNames(ByRef Owner As FormMain) As String()
        With Owner
            Dim FilesStr As String()
            Dim i As Integer = 0
            If .Check.Checked Then
                ReDim FilesStr(.ListFiles.CheckedItems.Count - 1)
                For Each LV As ListViewItem In .ListFiles.CheckedItems
                    FilesStr(i) = LV.Tag
                    i += 1
                Next
            Else
                ReDim FilesStr(.ListFiles.SelectedItems.Count - 1)
                For Each LV As ListViewItem In .ListFiles.SelectedItems
                    FilesStr(i) = LV.Tag
                    i += 1
                Next
            End If
            GetFileNames = FilesStr
        End With
    End Function

    Friend Sub SetFormState(ByRef Owner As FormMain, ByVal State As Boolean)
        With Owner
            If State Then
                ' Only the form's direct child controls are switched. Nested controls follow the
                ' Enabled state of their container.
                For Each Con As Control In .Controls
                    Con.Enabled = True
                Next
                .PictureWait.Visible = False

                .ButtonSaveChange.Enabled = PreviousState
                .ComboContentChoose.Enabled = PreviousStateContent
            Else
                PreviousState = .ButtonSaveChange.Enabled
                PreviousStateContent = .ComboContentChoose.Enabled
                For Each Con As Control In .Controls
                    Con.Enabled = False
                Next
                ' The wait picture is enabled again after the loop, so it remains active while
                ' everything else is locked.
                .PictureWait.Enabled = True
                .PictureWait.Visible = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' This returns True as soon as any combo on any line has empty text. It returns False when
    ''' every combo has text, or when there are no lines at all.
    ''' </summary>
    Friend Function HaveNullCombo(ByRef CheckComboList As ComboList) As Boolean
        With CheckComboList
            For i As Integer = 0 To .Lines.Count - 1
                For j As Integer = 0 To .Lines(i).ComboCount - 1
                    If .Lines(i).Combos(j).Text = "" Then
                        Return True
                    End If
                Next
            Next
        End With
        Return False
    End Function
End Module
