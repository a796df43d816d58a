''' <summary>
''' Edits a letter range for the selected item of the caller's ComboBox and keeps the result in that
''' ComboBox's Tag. Load fills From with a to z, then A to Z. It restores the saved letters only if
''' the Tag was written for the item now selected. Changing From rebuilds To so it runs from that
''' letter to the end of the same case. Closing writes the index and letters to the Tag and relabels
''' the item.
''' </summary>
Public Class ScopeLetter
    Private CallCom As ComboBox
    Public Sub New(ByRef CallCombo As ComboBox)
        MyBase.New()
        InitializeComponent()
        CallCom = CallCombo
    End Sub
    Private Sub FormScopeLetter_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim ReturnData(1) As Char
        ReturnData(0) = CType(ComboFrom.Text, Char)
        ReturnData(1) = CType(ComboTo.Text, Char)
        CallCom.Tag = New PluginShared.ChooseData With {.Index = CallCom.SelectedIndex, .Data = ReturnData}
        CallCom.Items(CallCom.SelectedIndex) = "字母（" & ReturnData(0) & "到" & ReturnData(1) & "）"
    End Sub
    Private Sub FormScopeLetter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For I As Byte = 97 To 122
            ComboFrom.Items.Add(Chr(I))
        Next
        For I As Byte = 65 To 90
            ComboFrom.Items.Add(Chr(I))
        Next
        ' Setting the index fires the From handler, which fills To before any saved letters are
        ' put back.
        ComboFrom.SelectedIndex = 0
        If CallCom.Tag Is Nothing Then Exit Sub
        If CallCom.Tag.Index = CallCom.SelectedIndex Then
            Dim Obj As Char() = CallCom.Tag.Data
            ComboFrom.Text = Obj(0)
            ComboTo.Text = Obj(1)
        End If
    End Sub
    Private Sub ComboFrom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboFrom.SelectedIndexChanged
        Dim ChToTemp As Char
        ChToTemp = ComboTo.Text
        ComboTo.Items.Clear()
        If Asc(ComboFrom.Text) >= 65 And Asc(ComboFrom.Text) <= 90 Then
            For I As Byte = Asc(ComboFrom.Text) To 90
                ComboTo.Items.Add(Chr(I))
            Next
        Else
            For I As Byte = Asc(ComboFrom.Text) To 122
                ComboTo.Items.Add(Chr(I))
            Next
        End If
        ' The earlier To letter survives if it is still in the rebuilt list; otherwise To falls
        ' back to the From letter.
        If ComboTo.Items.IndexOf(ChToTemp) > -1 Then
            ComboTo.Text = ChToTemp
        Else
            ComboTo.SelectedIndex = 0
        End If
    End Sub
End Class
