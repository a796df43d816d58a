''' <summary>
''' Dialog that exchanges one choice with its caller through the shared MemoryObj. On load it reads
''' a previous index from MemoryObj. On confirm it writes the selected index back. Any other close
''' writes "exit" instead.
''' </summary>
Public Class FormMP3Tag
    Dim GetInf As Boolean = False
    Sub New()
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
    End Sub

    Private Sub FormMP3Tag_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ComboID3V1.SelectedIndex = 0
        If MemoryObj Is Nothing Then Exit Sub
        ' DirectCast needs a boxed Integer here. Any other non-Nothing value, such as a leftover
        ' "exit" string, throws InvalidCastException.
        ComboID3V1.SelectedIndex = DirectCast(MemoryObj, Integer)
    End Sub

    Private Sub FormMP3Tag_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If GetInf = False Then
            MemoryObj = "exit"
        End If
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        MemoryObj = ComboID3V1.SelectedIndex
        ' This must be set before Close, because Close raises FormClosing, which would otherwise
        ' overwrite the index with "exit".
        GetInf = True
        Me.Close()
    End Sub
End Class
