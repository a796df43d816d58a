''' <summary>
''' Dialog for the 补位 functions: the width to fill up to and the fill text, handed back in
''' MemoryObj as String(){width, fill}.
''' </summary>
Public Class FormComplement
    Dim GetInf As Boolean = False

    Private Sub FormComplement_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If PluginShared.MemoryObj Is Nothing Then Exit Sub
        Dim MemoryBuffte() As String = PluginShared.MemoryObj
        Me.UpDownCount.Value = Decimal.Parse(MemoryBuffte(0))
        Me.TextFill.Text = MemoryBuffte(1)
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        ' CompleteString takes the fill characters one by one, so it needs at least one.
        If Me.TextFill.Text = "" Then
            MsgBox("补位字符不能为空", MsgBoxStyle.OkOnly, "设定错误")
            Exit Sub
        End If
        PluginShared.MemoryObj = New String() {Me.UpDownCount.Value.ToString, Me.TextFill.Text}
        Me.GetInf = True
        Me.Close()
    End Sub

    Private Sub FormComplement_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Me.GetInf = False Then PluginShared.MemoryObj = "exit"
    End Sub
End Class
