''' <summary>
''' Dialog for the 日期 functions: which time stamp to use and the date format, handed back in
''' MemoryObj as a PluginShared.DateType.
''' </summary>
Public Class ChooseDateType
    Dim GetInf As Boolean = False

    Private Sub ChooseDateType_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ComboType.SelectedIndex = 0
        Me.DateView.CustomFormat = Me.TextFormat.Text
        If PluginShared.MemoryObj Is Nothing Then Exit Sub
        Dim Inf As PluginShared.DateType = CType(PluginShared.MemoryObj, PluginShared.DateType)
        Me.ComboType.SelectedIndex = Inf.ChangeType
        Me.TextFormat.Text = Inf.DateFormat
    End Sub

    Private Sub TextFormat_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextFormat.TextChanged
        ' The preview shows the current time in the typed format.
        Me.DateView.CustomFormat = Me.TextFormat.Text
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        PluginShared.MemoryObj = New PluginShared.DateType With {.ChangeType = Me.ComboType.SelectedIndex, .DateFormat = Me.TextFormat.Text}
        Me.GetInf = True
        Me.Close()
    End Sub

    Private Sub ChooseDateType_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Me.GetInf = False Then PluginShared.MemoryObj = "exit"
    End Sub
End Class
