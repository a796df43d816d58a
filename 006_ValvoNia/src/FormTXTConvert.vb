Imports ValvoNia.PluginShared

Public Class FormTXTConvert

    Private Sub FormTXTConvert_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Defaults to ANSI when no earlier choice is stored.
        ComboConvert.SelectedIndex = 0
        If MemoryObj Is Nothing Then Exit Sub
        Dim Inf As TXTConvertInf = CType(MemoryObj, TXTConvertInf)
        ComboConvert.SelectedIndex = Inf.ConvertInf
        CheckKillMySelf.Checked = Inf.KillMySelf
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Dim Inf As TXTConvertInf = New TXTConvertInf
        With Inf
            ' Stores the index, so it relies on the item order ANSI, Unicode, Unicode Big Endian,
            ' UTF-8.
            .ConvertInf = ComboConvert.SelectedIndex
            .KillMySelf = CheckKillMySelf.Checked
        End With
        MemoryObj = Inf
        GetInf = True
        Me.Close()
    End Sub
    Private GetInf As Boolean = False
    ''' <summary>
    ''' Without OK, MemoryObj becomes "exit" so the caller sees a cancel.
    ''' </summary>
    Private Sub FormTXTConvert_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If GetInf = False Then
            PluginShared.MemoryObj = "exit"
        End If
    End Sub
End Class
