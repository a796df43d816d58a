''' <summary>
''' Collects a number, a fill count and a non-empty fill string, and restores earlier values from
''' PluginShared.MemoryObj on load. OK stores the three values as strings and sets GetInf before
''' closing, so FormClosing keeps them. Any other close writes "exit" to MemoryObj instead, which
''' separates a cancelled close from a confirmed one.
''' </summary>
Public Class FormStartIndex
    Dim GetInf As Boolean = False

    Private Sub FormStartIndex_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If PluginShared.MemoryObj Is Nothing Then Exit Sub
        Dim MemoryBuffte() As String = PluginShared.MemoryObj
        Me.UpDownNum.Value = Decimal.Parse(MemoryBuffte(0))
        Me.UpDownFill.Value = Decimal.Parse(MemoryBuffte(1))
        Me.TextFillString.Text = MemoryBuffte(2)
    End Sub


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If Me.TextFillString.Text = "" Then
            MsgBox("补位字符不能为空", MsgBoxStyle.OkOnly, "设定错误")
            Exit Sub
        End If
        Dim MemoryBuffte(2) As String
        MemoryBuffte(0) = Me.UpDownNum.Value.ToString
        MemoryBuffte(1) = Me.UpDownFill.Value.ToString
        MemoryBuffte(2) = Me.TextFillString.Text
        ' Must be set before Close, because Close raises FormClosing right away.
        Me.GetInf = True
        PluginShared.MemoryObj = MemoryBuffte
        Me.Close()
    End Sub

    Private Sub FormStartIndex_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Me.GetInf = False Then PluginShared.MemoryObj = "exit"
    End Sub
End Class
