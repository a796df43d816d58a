''' <summary>
''' Fills and reads a two-line combo panel for building batch operations, in either file mode or
''' folder mode depending on RadioFile. InitialCommon builds the panel once, and RefreshCommon
''' refills its items whenever the mode's function tables apply. ChooseItemCommon runs a
''' range/choose selection on a thread-pool thread and hands the result to DoTickCommon.
''' TmpChangeCommon turns the second line's combos into ChooseData pieces, and TempChangeCommon
''' builds a new name per file from them off the UI thread. FinishChange then writes the names back
''' through the form's own thread. Both flows disable the form first and re-enable it only in their
''' completion callbacks.
''' </summary>
Module ModuleCommon
    Friend CommonFileFunctions() As FunctionData
    Friend CommonFoldFunctions() As FunctionData

    Friend Sub InitialCommon(ByRef Owner As FormMain)
        Owner.ComboListCommon.Lines.IntervalValue = 18
        ' The first line added gets two fixed drop-down combos, and RefreshCommon later reads them
        ' as Lines(0).Combos(0) and Combos(1). The second is left without combos and becomes
        ' Lines(1), whose combos are added at run time.
        Dim LineTwo As ControlLibrary.ComboLine = Owner.ComboListCommon.Lines.Add
        Dim LineThree As ControlLibrary.ComboLine = Owner.ComboListCommon.Lines.Add

        With LineTwo
            .DefaultDropDownStyle = ComboBoxStyle.DropDownList
            .EnableContextMenu = False
            .AddCombo(-1)
            .AddCombo(-1)
        End With

        With LineThree
            ' Combos added to this line later inherit the forbidden characters and tooltip, so the
            ' typed parts of a new name are limited as they are for renaming.
            .DefaultForbiddenString = ForbiddenString
            .DefaultToolTipText = RenameFileToolTip
        End With
    End Sub

    Friend Sub RefreshCommon(ByRef Owner As FormMain)
        Dim Line As ControlLibrary.ComboLine
        Dim LimitCombo As ControlLibrary.LimitCombo
        Dim RangeFunction As FunctionData
        Dim ChooseFunction As FunctionData
        Dim CommonFunction As FunctionData

        With Owner
            ' The mode picks which function tables fill the combos. Both branches must keep the
            ' same order so that a combo's SelectedIndex indexes the same array that
            ' ChooseItemCommon and TmpChangeCommon later read.
            Select Case .RadioFile.Checked
                Case False
                    LimitCombo = .ComboListCommon.Lines(0).Combos(0)
                    LimitCombo.Items.Clear()
                    For Each RangeFunction In RangeFoldFunctions
                        LimitCombo.Items.Add(RangeFunction.FunctionName)
                    Next

                    LimitCombo = .ComboListCommon.Lines(0).Combos(1)
                    LimitCombo.Items.Clear()
                    For Each ChooseFunction In ChooseFoldFunctions
                        LimitCombo.Items.Add(ChooseFunction.FunctionName)
                    Next
                    LimitCombo.SelectedIndex = 0

                    ' Clearing the line drops every user-added combo. Its DefaultComboItems then
                    ' give each new combo the function names.
                    Line = .ComboListCommon.Lines(1)
                    Line.Clear()
                    Line.DefaultComboItems.Clear()
                    For Each CommonFunction In CommonFoldFunctions
                        Line.DefaultComboItems.Add(CommonFunction.FunctionName)
                    Next

                Case True
                    With Owner
                        LimitCombo = .ComboListCommon.Lines(0).Combos(0)
                        LimitCombo.Items.Clear()
                        For Each RangeFunction In RangeFileFunctions
                            LimitCombo.Items.Add(RangeFunction.FunctionName)
                        Next

                        LimitCombo = .ComboListCommon.Lines(0).Combos(1)
                        LimitCombo.Items.Clear()
                        For Each ChooseFunction In ChooseFileFunctions
                            LimitCombo.Items.Add(ChooseFunction.FunctionName)
                        Next

                        LimitCombo.SelectedIndex = 0

                        Line = .ComboListCommon.Lines(1)
                        Line.Clear()
                        Line.DefaultComboItems.Clear()
                        For Each CommonFunction In CommonFileFunctions
                            Line.DefaultComboItems.Add(CommonFunction.FunctionName)
                        Next
                    End With
            End Select

            ' Selecting index 0 assumes every table for the current mode has at least one entry,
            ' since an empty item list cannot hold that selection.
            .ComboListCommon.Lines(0).Combos(0).SelectedIndex = 0
            .ComboListCommon.Lines(0).Combos(1).SelectedIndex = 0
            ' A single fresh combo is added so the name line always starts with one piece, which
            ' is the first common function.
            .ComboListCommon.Lines(1).AddCombo(-1).SelectedIndex = 0

            .TabCommon.Refresh()
        End With
    End Sub

    Friend Sub ChooseItemCommon(ByVal Owner As FormMain)
        Call SetFormState(Owner, False)
        Dim CompleteCallBack As New ModuleChoose.DoTickName(AddressOf DoTickCommon)
        Dim RangeLimitData As Object
        Dim ChooseLimitData As Object
        Dim RangeFunction As FunctionData
        Dim ChooseFunction As FunctionData

        ' A selection is required in both combos, because SelectedIndex -1 would index outside the
        ' function arrays.
        With Owner.ComboListCommon.Lines(0)
            If Owner.RadioFile.Checked Then
                RangeFunction = RangeFileFunctions(.Combos(0).SelectedIndex)
            Else
                RangeFunction = RangeFoldFunctions(.Combos(0).SelectedIndex)
            End If

            ' A combo's Tag, when set, carries a ChooseData whose Data is the extra limit passed
            ' to the function. With no Tag, Nothing is passed.
            If .Combos(0).Tag Is Nothing Then
                RangeLimitData = Nothing
            Else
                RangeLimitData = CType(.Combos(0).Tag, ChooseData).Data
            End If

            If Owner.RadioFile.Checked Then
                ChooseFunction = ChooseFileFunctions(.Combos(1).SelectedIndex)
            Else
                ChooseFunction = ChooseFoldFunctions(.Combos(1).SelectedIndex)
            End If

            If .Combos(1).Tag Is Nothing Then
                ChooseLimitData = Nothing
            Else
                ChooseLimitData = CType(.Combos(1).Tag, ChooseData).Data
            End If
        End With

        Dim DoChooseInstance As New DoChooseDelegate(AddressOf ChooseChoose)
        ' BeginInvoke runs ChooseChoose on a thread-pool thread, so this method returns while the
        ' form stays disabled. DoTickCommon is passed along as the completion callback.
        DoChooseInstance.BeginInvoke(Owner, GetFileNames(Owner), RangeFunction, ChooseFunction, RangeLimitData, ChooseLimitData, CompleteCallBack, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' TickName is read by position against CheckedItems or SelectedItems, depending on Check, and
    ''' must have at least that many entries. Each item's Checked and Selected are both set to its
    ''' flag, so a False entry unchecks and deselects it.
    ''' </summary>
    Private Sub DoTickCommon(ByRef Owner As FormMain, ByRef TickName() As Boolean)
        With Owner.ListFiles
            Dim Index As Integer = 0
            Dim ParentItem As ListViewItem

            If Owner.Check.Checked Then
                For Each ParentItem In .CheckedItems
                    With ParentItem
                        .Checked = TickName(Index)
                        .Selected = TickName(Index)
                    End With
                    Index += 1
                Next

            Else
                Dim SelectedItem As ListViewItem
                For Each SelectedItem In .SelectedItems
                    With SelectedItem
                        .Checked = TickName(Index)
                        .Selected = TickName(Index)
                    End With
                    Index += 1
                Next
            End If
        End With
        ' This is the point where the form disabled by ChooseItemCommon is re-enabled.
        Call SetFormState(Owner, True)
    End Sub

    ''' <summary>
    ''' Signature used to run TempChangeCommon asynchronously. CompleteCallBack travels with the
    ''' call so the worker can post its result back.
    ''' </summary>
    Private Delegate Sub DoTmpChangeCommon(ByRef Owner As FormMain, ByRef FileNames() As String, ByVal Data() As ChooseData, ByVal CompleteCallBack As DoTmpChangeName)
    Friend Delegate Sub DoTmpChangeName(ByRef Owner As FormMain, ByRef RtNames() As String)

    Friend Sub TmpChangeCommon(ByRef Owner As FormMain)
        With Owner
            ' Every control stays disabled until FinishChange, or a Catch below, calls SetFormState.
            For Each TmpControl As Control In .Controls
                TmpControl.Enabled = False
            Next

            ' The wait picture is re-enabled after the loop so it stays active while everything
            ' else is disabled.
            .PictureWait.Enabled = True
            .PictureWait.Visible = True

            Dim CompleteCallBack As New DoTmpChangeName(AddressOf FinishChange)
            Dim TmpChangeInstance As New DoTmpChangeCommon(AddressOf TempChangeCommon)
            ' One ChooseData is made per combo on the name line, kept in display order, since
            ' TempChangeCommon joins the pieces in this order.
            Dim DataParameter(.ComboListCommon.Lines(1).ComboCount - 1) As ChooseData

            If .RadioFile.Checked Then
                For I As Integer = 0 To .ComboListCommon.Lines(1).ComboCount - 1
                    Dim TmpIndex As Integer = .ComboListCommon.Lines(1).Combos(I).SelectedIndex

                    ' A combo with no list selection holds typed text. It is stored as a literal
                    ' piece marked with Index -1.
                    If TmpIndex = -1 Then
                        With DataParameter(I)
                            .Index = -1
                            .Data = Owner.ComboListCommon.Lines(1).Combos(I).Text
                        End With
                    Else
                        Try
                            With DataParameter(I)
                                .Index = 0
                                ' A listed function becomes a FunctionWorker built from the
                                ' combo's entry in CommonFileFunctions and its Tag data, and Index
                                ' 0 marks it for TempChangeCommon.
                                .Data = New FunctionWorker(CommonFileFunctions(Owner.ComboListCommon.Lines(1).Combos(I).SelectedIndex), CType(Owner.ComboListCommon.Lines(1).Combos(I).Tag, ChooseData).Data, Nothing)
                            End With
                        Catch ex As Exception
                            ' Any failure while building a worker shows a message, restores the
                            ' form and returns before anything runs, so no names change.
                            MsgBox("执行应用模块：" + ex.Source + "时发生致命错误：" + vbCrLf + ex.Message + vbCrLf + "执行的工作即将中断！")
                            Call SetFormState(Owner, True)
                            Exit Sub
                        End Try
                    End If
                Next
            Else
                For I As Integer = 0 To .ComboListCommon.Lines(1).ComboCount - 1
                    Dim TmpIndex As Integer = .ComboListCommon.Lines(1).Combos(I).SelectedIndex

                    If TmpIndex = -1 Then
                        With DataParameter(I)
                            .Index = -1
                            .Data = Owner.ComboListCommon.Lines(1).Combos(I).Text
                        End With
                    Else
                        Try
                            With DataParameter(I)
                                .Index = 0
                                .Data = New FunctionWorker(CommonFoldFunctions(Owner.ComboListCommon.Lines(1).Combos(I).SelectedIndex), CType(Owner.ComboListCommon.Lines(1).Combos(I).Tag, ChooseData).Data, Nothing)
                            End With
                        Catch ex As Exception
                            MsgBox("执行应用模块：" + ex.Source + "时发生致命错误：" + vbCrLf + ex.Message + vbCrLf + "执行的工作即将中断！")
                            Call SetFormState(Owner, True)
                            Exit Sub
                        End Try
                    End If
                Next
            End If

            ' Files and pieces are captured here on the UI thread. The worker then reads only
            ' these values, apart from the form reference it uses to post back.
            TmpChangeInstance.BeginInvoke(Owner, GetFileNames(Owner), DataParameter, CompleteCallBack, Nothing, Nothing)
        End With
    End Sub

    ''' <summary>
    ''' This runs on a thread-pool thread. For each file, each piece is appended in order. For
    ''' example, pieces ["IMG_", worker returning "001"] give "IMG_001" for every file whose worker
    ''' call yields "001".
    ''' </summary>
    Private Sub TempChangeCommon(ByRef Owner As FormMain, ByRef FileNames() As String, ByVal Data() As ChooseData, ByVal CompleteCallBack As DoTmpChangeName)
        ' Entries start as Nothing. In VB, Nothing += "x" gives "x", so the first piece needs no
        ' special case. With no pieces at all, every entry stays Nothing and FinishChange renames
        ' nothing.
        Dim RtNames(FileNames.Count - 1) As String
        Dim Interrupted As Boolean = False

        For I As Integer = 0 To FileNames.Count - 1
            For J As Integer = 0 To Data.Count - 1
                Dim TmpIndex As Integer = Data(J).Index

                If TmpIndex = -1 Then
                    ' A literal piece is appended unchanged to every file's name.
                    RtNames(I) += DirectCast(Data(J).Data, String)
                Else
                    Dim TmpWorker As FunctionWorker = DirectCast(Data(J).Data, FunctionWorker)

                    Try
                        ' Each worker gets the current file name as its only argument, so a
                        ' function piece can vary per file.
                        RtNames(I) += TmpWorker.DoWork(New Object() {FileNames(I)})
                    Catch ex As Exception
                        MsgBox("执行应用模块：" & ex.Source & "时发生致命错误：" & vbCrLf & ex.Message & vbCrLf & "执行的工作即将中断！")
                        Interrupted = True
                        ' After a worker fails, this file's partly built name is dropped, so it and
                        ' the files not yet processed keep Nothing. The array is still posted back.
                        RtNames(I) = Nothing
                        Exit For
                    End Try
                End If
            Next
            ' The outer loop also stops, so later files are never processed.
            If Interrupted Then Exit For
        Next
        ' Control.BeginInvoke posts FinishChange to the form's thread, because list items must not
        ' be changed from this worker thread.
        Call Owner.BeginInvoke(CompleteCallBack, New Object() {Owner, RtNames})
    End Sub

    ''' <summary>
    ''' RtNames is matched to list items by position, walking CheckedItems or SelectedItems just as
    ''' DoTickCommon does. Its length must equal that item count. An item whose entry is Nothing
    ''' keeps its name.
    ''' </summary>
    Private Sub FinishChange(ByRef Owner As FormMain, ByRef RtNames() As String)
        With Owner.ListFiles
            Dim Index As Integer = 0
            Dim ParentItem As ListViewItem

            If Owner.Check.Checked Then
                For Each ParentItem In .CheckedItems
                    If RtNames(Index) IsNot Nothing Then ParentItem.Text = RtNames(Index)
                    Index += 1
                Next

            Else
                Dim SelectedItem As ListViewItem
                For Each SelectedItem In .SelectedItems
                    If RtNames(Index) IsNot Nothing Then SelectedItem.Text = RtNames(Index)
                    Index += 1
                Next
            End If
        End With
        Call SetFormState(Owner, True)
        ' The save button is enabled even after an interrupted run, since the list may already
        ' hold some new names.
        Owner.ButtonSaveChange.Enabled = True
    End Sub
End Module
