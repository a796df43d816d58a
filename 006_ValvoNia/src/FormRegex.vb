Imports System.Text.RegularExpressions

Public Class FormRegex

#Region "窗体"

    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub

    Private Sub FormRegex_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If PluginShared.MemoryObj Is Nothing Then Exit Sub
        ' Pre-fills the previous pattern; MemoryObj must then be a String.
        TextRegex.Text = CType(PluginShared.MemoryObj, String)
    End Sub

    Private Sub FormRegex_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If GetInf = False Then
            PluginShared.MemoryObj = "exit"
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Set only after a pattern passes both checks in ButtonOK_Click.
    ''' </summary>
    Dim GetInf As Boolean = False

    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonOK.Click
        If TextRegex.Text = "" Then
            MsgBox("正则表达式为空！", MsgBoxStyle.OkOnly, "未填写")
            Exit Sub
        End If
        Try
            ' Built only to validate; an invalid pattern throws, the error is shown and the form
            ' stays open unless the user answers Yes, which closes it as a cancel.
            Dim RE As New Regex(TextRegex.Text)
        Catch ex As Exception
            If MsgBox("正则表达式错误！" & vbNewLine & ex.Message & vbNewLine & "退出本窗口吗？", MsgBoxStyle.YesNo, "正则表达式错误") = MsgBoxResult.Yes Then Me.Close()
            Exit Sub
        End Try
        PluginShared.MemoryObj = TextRegex.Text
        GetInf = True
        Me.Close()
    End Sub
End Class
