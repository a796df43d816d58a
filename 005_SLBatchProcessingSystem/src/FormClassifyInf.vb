''' <summary>
''' Shows a tree of classification results for confirmation, with a file count, and disables OK when
''' the tree is empty or any sibling names repeat or are blank. MathCount and HaveRepeat both
''' recurse through the tree, and the buttons only set DialogResult for the caller to read.
''' </summary>
Public Class FormClassifyInf

    Public Sub New(ByRef DataNode As TreeNode)

        ' 此调用是设计工具所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        TreeInf.BeginUpdate()
        TreeInf.Nodes.Add(DataNode)
        LabelFileCount.Text = MathCount(DataNode)
        If DataNode.Nodes.Count = 0 OrElse HaveRepeat(DataNode) Then ButtonOK.Enabled = False
        DataNode.Expand()
        TreeInf.EndUpdate()
    End Sub

    Private Function MathCount(ByRef Node As TreeNode) As Integer
        Dim CountRT As Integer = Nothing
        For Each TN As TreeNode In Node.Nodes
            If TN.Tag Is Nothing Then
                ' Untagged nodes are groups and only tagged nodes count as files. For example, a
                ' group holding two tagged nodes next to one tagged node gives 3, and children of
                ' a tagged node are never counted.
                CountRT += MathCount(TN)
            Else
                CountRT += 1
            End If
        Next
        Return CountRT
    End Function

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Return
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Return
    End Sub

    Private Function HaveRepeat(ByRef RTNode As TreeNode) As Boolean
        For I As Integer = 0 To RTNode.Nodes.Count - 2
            For I2 As Integer = I + 1 To RTNode.Nodes.Count - 1
                If RTNode.Nodes(I).Text = RTNode.Nodes(I2).Text Then Return True
            Next
        Next
        For Each TN As TreeNode In RTNode.Nodes
            ' A blank name is treated like a repeat; the root's own text is never checked, only
            ' its descendants'.
            If TN.Text = "" OrElse HaveRepeat(TN) Then
                Return True
            End If
        Next
        Return False
    End Function
End Class
