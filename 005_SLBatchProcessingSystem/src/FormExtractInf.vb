' Lists the ticked files with their current and new names for confirmation before the batch runs.
' OK is disabled when the caller reports name repeats, and the buttons only set DialogResult.
Imports SLBasicFunction
Public Class FormExtractInf

    Public Sub New(ByRef FileNames As List(Of String), ByRef NewNames As List(Of String), ByVal TickName() As Boolean, ByVal HaveRepeat As Boolean)

        ' 此调用是设计工具所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Dim IC As Integer = Nothing, NLI As ListViewItem, I2 As Integer = Nothing
        For Each S As String In FileNames
            ' TickName is indexed in step with FileNames, but NewNames is indexed only by ticked
            ' files. With ticks True, False, True, the two rows read NewNames(0) and NewNames(1).
            If TickName(IC) Then
                NLI = ListInf.Items.Add(BasicFunction.GetM(S, "\"))
                NLI.SubItems.Add(BasicFunction.GetM(NewNames(I2), "\"))
                NLI.SubItems.Add(S)
                I2 += 1
            End If
            IC += 1
        Next
        If HaveRepeat Then ButtonOK.Enabled = False
    End Sub

    Private Sub FormExtractInf_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LabelFileCount.Text = ListInf.Items.Count.ToString
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Return
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Return
    End Sub
End Class
