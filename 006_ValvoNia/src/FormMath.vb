''' <summary>
''' Dialog for a formula in x (计算, and the arithmetic kinds of FormScopeStr). The formula is
''' compiled before OK is accepted and handed back in MemoryObj as a String.
''' </summary>
Public Class FormMath
    Dim GetInf As Boolean = False

    Private Sub FormMath_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If PluginShared.MemoryObj Is Nothing Then Exit Sub
        Me.TextFormula.Text = CType(PluginShared.MemoryObj, String)
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        ' FormScopeStr's positions are compiled as integers (StrExtract); the replace functions
        ' compile decimals. FormScopeStr is the only caller that shows this form with an owner.
        Dim GenerateMode As Integer = 1
        If TypeOf Me.Owner Is FormScopeStr Then GenerateMode = 0
        Dim ErrorText As String = CodeBlocks.TryCompile(Me.TextFormula.Text, GenerateMode)
        If ErrorText <> "" Then
            MsgBox("公式错误！" & vbNewLine & ErrorText, MsgBoxStyle.OkOnly, "公式错误")
            Exit Sub
        End If
        PluginShared.MemoryObj = Me.TextFormula.Text
        Me.GetInf = True
        Me.Close()
    End Sub

    Private Sub FormMath_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Me.GetInf = False Then PluginShared.MemoryObj = "exit"
    End Sub
End Class
