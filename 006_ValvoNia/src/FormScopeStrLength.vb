''' <summary>
''' Keeps a from/to length range across openings of this dialog through PluginShared.MemoryObj:
''' loading restores both integers when a value is stored, and closing writes both back.
''' </summary>
Public Class FormScopeStrLength

    Private Sub FormScopeStrLength_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If PluginShared.MemoryObj Is Nothing Then Exit Sub
        Dim MemoryBuffte() As Integer = PluginShared.MemoryObj
        Me.UpDownFrom.Value = Decimal.Parse(MemoryBuffte(0))
        Me.UpDownTo.Value = Decimal.Parse(MemoryBuffte(1))
    End Sub

    Private Sub FormScopeStrLength_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim MemoryBuffte(1) As Integer
        MemoryBuffte(0) = Integer.Parse(Me.UpDownFrom.Value)
        MemoryBuffte(1) = Integer.Parse(Me.UpDownTo.Value)
        PluginShared.MemoryObj = MemoryBuffte
    End Sub

    Private Sub UpDownFrom_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpDownFrom.ValueChanged
        ' Raising Minimum above the current value makes NumericUpDown lift To up to it, so From 5
        ' with To 3 moves To to 5.
        Me.UpDownTo.Minimum = Me.UpDownFrom.Value
    End Sub
End Class
