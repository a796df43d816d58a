Imports System.Reflection

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the modal windows (dialogs, message boxes) that the programs open with ShowDialog or
''' MsgBox: the handler runs on the next timer tick inside the modal loop.
''' </summary>
Public Module UiHelper
    ''' <summary>
    ''' Runs each handler in turn on the next modal window that opens, then closes that window
    ''' if the handler left it open.
    ''' </summary>
    Public Sub OnModal(ParamArray handlers As Action(Of Form)())
        Dim queue As New Queue(Of Action(Of Form))(handlers)
        ' Windows already open, such as the dialog whose handler calls this, are not the next one.
        Dim seen As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form))
        Dim tick As New Timer With {.Interval = 50}
        AddHandler tick.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray
                    If f.Modal AndAlso f.Visible AndAlso seen.Add(f) Then
                        Dim handler = queue.Dequeue
                        If queue.Count = 0 Then tick.Stop()
                        handler(f)
                        If f.Visible Then f.Close()
                        Exit For
                    End If
                Next
            End Sub
        tick.Start()
    End Sub

    ''' <summary>The text a message box shows (Mono's MessageBoxForm keeps it in msgbox_text).</summary>
    Public Function MessageText(box As Form) As String
        Return box.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)
    End Function

    ''' <summary>Shows the message boxes' texts that an action raises, in order.</summary>
    Public Function Messages(action As Action, count As Integer) As List(Of String)
        Dim texts As New List(Of String)
        OnModal(Enumerable.Repeat(Of Action(Of Form))(Sub(f) texts.Add(MessageText(f)), count).ToArray)
        action()
        Return texts
    End Function

    ''' <summary>The shared output folder the programs and plug-ins are built into.</summary>
    Public ReadOnly Property OutputFolder As String
        Get
            Return IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "bin"))
        End Get
    End Property
End Module
