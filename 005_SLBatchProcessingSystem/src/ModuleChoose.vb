' Marks which files in a list are chosen by running plug-in function workers, then hands the
' resulting flags back to the main form. ChooseChoose builds one Boolean per file name and fills
' it either per file, through a range worker feeding a choose worker, or in one call over the
' whole list. It then queues the completion callback on the form's thread.
Imports SLBasicFunction.BasicFunction

Module ModuleChoose
    Friend ChooseFileFunctions() As FunctionData
    Friend ChooseFoldFunctions() As FunctionData
    Friend StrChooseFunctions() As FunctionData
    ''' <summary>
    ''' Matches ChooseChoose's signature, so the selection can be started asynchronously through
    ''' this delegate.
    ''' </summary>
    Friend Delegate Sub DoChooseDelegate(ByRef Owner As FormMain, ByRef FileNames As String(), _
                                         ByVal RangeData As FunctionData, _
                                         ByVal Data As FunctionData, _
                                         ByVal RangeArg As Object, _
                                         ByVal ChooseArg As Object, _
                                         ByVal CompleteCallBack As DoTickName)
    Friend Delegate Sub DoTickName(ByRef Owner As FormMain, ByRef TickName() As Boolean)

    Friend Sub ChooseChoose(ByRef Owner As FormMain, ByRef FileNames As String(), _
                            ByVal RangeData As FunctionData, _
                            ByVal Data As FunctionData, _
                            ByVal RangeArg As Object, _
                            ByVal ChooseArg As Object, _
                            ByVal CompleteCallBack As DoTickName)
        ' One flag per file. Entries never assigned stay False, as when Data is Nothing or the
        ' handle option matches neither case.
        Dim B(FileNames.Count - 1) As Boolean
        If Data Is Nothing Then
            Dim GotChoose1 As FunctionWorker = FunctionWorker.GetNullChoose1Worker
        Else
            Dim Choose1 As New FunctionWorker(Data, ChooseArg, Nothing)
            Select Case Data.HandleOption
                Case FunctionHandleOption.FileOnly
                    Dim GotRange As New FunctionWorker(RangeData, RangeArg, Nothing)
                    Dim RangeArr() As Integer
                    Dim TmpStr As String
                    Dim RangeStr As String
                    For J As Integer = 0 To FileNames.Count - 1
                        TmpStr = GetM(FileNames(J), "\")
                        Try
                            RangeArr = DirectCast(GotRange.DoWork(TmpStr), Integer())
                            ' The range worker yields a 1-based inclusive start and end, so {3,5}
                            ' gives Mid(TmpStr, 3, 3), characters 3 through 5.
                            RangeStr = Mid(TmpStr, RangeArr(0), RangeArr(1) - RangeArr(0) + 1)
                            B(J) = DirectCast(Choose1.DoWork(RangeStr), Boolean)
                        Catch ex As Exception
                            MsgBox("执行应用模块：" & ex.Source & "时发生致命错误：" & vbCrLf & _
                                   ex.Message & vbCrLf & _
                                   "执行的工作即将中断！")
                            ' Any failure stops the loop, so this file and all later ones keep
                            ' False.
                            Exit For
                        End Try
                    Next
                Case FunctionHandleOption.FileAndFold
                    ' The whole list goes to the worker at once, wrapped in an object array, and
                    ' the returned Boolean array replaces B.
                    B = DirectCast(Choose1.DoWork(New Object() {FileNames}), Boolean())
            End Select
        End If
        ' BeginInvoke runs the callback on the form's UI thread without waiting for it to finish.
        Owner.BeginInvoke(CompleteCallBack, Owner, B)
    End Sub
End Module
