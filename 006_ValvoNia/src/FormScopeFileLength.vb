''' <summary>
''' Lets the user pick a size range as a number plus a unit index, where each unit step multiplies
''' by 1024. On close, both bounds are stored in PluginShared.MemoryObj as a two-element Decimal
''' array of byte counts, with From first. On load, that array is split back into a number and a
''' unit. The change handlers keep To at or above From and cap each value so its byte count fits a
''' Decimal.
''' </summary>
Public Class FormScopeFileLength
    Private Sub FormScopeFileLength_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Unit index i scales by 1024^i, so 5 at index 2 is stored as 5242880 bytes.
        PluginShared.MemoryObj = New Decimal() {UpDownFrom.Value * 1024 ^ ComboFrom.SelectedIndex, UpDownTo.Value * 1024 ^ ComboTo.SelectedIndex}
    End Sub
    Private Sub FormScopeFileLength_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ComboFrom.SelectedIndex = 1 : ComboTo.SelectedIndex = 1
        If PluginShared.MemoryObj Is Nothing Then Exit Sub
        Dim TmpObj() = CType(PluginShared.MemoryObj, Decimal())
        Dim Number = TmpObj(0), DividNumber As Byte = 0
        ' Division goes up to the largest unit, at most Gb, that holds the size exactly, so 3072
        ' bytes reloads as 3 Kb and 1536 bytes stays 1536 B.
        While Number >= 1024 AndAlso Number Mod 1024 = 0 AndAlso DividNumber < ComboFrom.Items.Count - 1
            Number \= 1024 : DividNumber += 1
        End While
        ComboFrom.SelectedIndex = DividNumber
        UpDownFrom.Value = Number
        Number = TmpObj(1) : DividNumber = 0
        While Number >= 1024 AndAlso Number Mod 1024 = 0 AndAlso DividNumber < ComboTo.Items.Count - 1
            Number \= 1024 : DividNumber += 1
        End While
        ComboTo.SelectedIndex = DividNumber
        UpDownTo.Value = Number
    End Sub
    Private Sub UpDownFrom_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UpDownFrom.ValueChanged
        ' From is converted into To's unit to set To's minimum, so 2 at index 1 with To at index 0
        ' gives a minimum of 2048.
        UpDownTo.Minimum = UpDownFrom.Value * 1024 ^ ComboFrom.SelectedIndex / 1024 ^ ComboTo.SelectedIndex
    End Sub
    Private Sub Combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboFrom.SelectedIndexChanged, ComboTo.SelectedIndexChanged
        If ComboFrom.SelectedIndex > -1 And ComboTo.SelectedIndex > -1 Then
            ' Dividing by the unit factor keeps value times 1024^index within Decimal range when
            ' it is stored on close.
            UpDownFrom.Maximum = Decimal.MaxValue / CDec(1024 ^ ComboFrom.SelectedIndex)
            UpDownTo.Maximum = Decimal.MaxValue / CDec(1024 ^ ComboTo.SelectedIndex)
            UpDownFrom_ValueChanged(sender, e)
        End If
    End Sub
End Class
