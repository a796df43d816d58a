''' <summary>
''' Dialog that shows the message passed to its constructor and reports which of three buttons was
''' pressed through DialogResult, which the caller reads after the form closes.
''' </summary>
Public Class FormIOError
    Sub New(ByVal Inf As String)

        '此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        '在 InitializeComponent() 调用之后添加任何初始化。
        LabelInf.Text = Inf
    End Sub

    Private Sub ButtonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOk.Click
        ' Yes is kept apart from the OK that ButtonOkAll returns, so the caller can tell the two
        ' choices apart.
        Me.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.Close()
    End Sub

    Private Sub ButtonOkAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOkAll.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
