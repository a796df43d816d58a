''' <summary>
''' Dialog that edits a PicConvertInf (target format and the KillMySelf flag) passed in and out
''' through the shared MemoryObj. Load restores earlier settings. OK stores the new ones. Closing
''' any other way leaves "exit" in MemoryObj.
''' </summary>
Public Class FormPicConvert

    Dim GetInf As Boolean = False
    Sub New()
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
    End Sub
    Private Sub FormPicConvert_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If GetInf = False Then
            MemoryObj = "exit"
        End If
    End Sub

    Private Sub FormPicConvert_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ComboFormat.SelectedIndex = 0
        If MemoryObj Is Nothing Then Exit Sub
        Dim InfStruct As PicConvertInf = CType(MemoryObj, PicConvertInf)
        ' FindString does a case-insensitive prefix match, so the lowercased format saved by OK
        ' still finds its item. If nothing matches, it returns -1, and the combo is left with no
        ' selection.
        ComboFormat.SelectedIndex = ComboFormat.FindString(InfStruct.Format)
        CheckKillMySelf.Checked = InfStruct.KillMySelf
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Dim InfStruct As New PicConvertInf
        ' The format is stored in lower case no matter how the list item is written.
        InfStruct.Format = ComboFormat.Text.ToLower
        InfStruct.KillMySelf = CheckKillMySelf.Checked
        MemoryObj = InfStruct
        ' This is set before Close so that FormClosing keeps InfStruct rather than replacing it
        ' with "exit".
        GetInf = True
        Me.Close()
    End Sub
End Class
