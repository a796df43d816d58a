' A dialog for one integer setting. It is preloaded from the calling combo's ChooseData when that
' data belongs to the current selection.
Imports System.Windows.Forms

Public Partial Class FormStrLength
    Private CallCom As ComboBox
    Public Sub New(ByRef CallCombo As ComboBox)

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        CallCom = CallCombo
    End Sub

    Private Sub FormStrLength_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        If CallCom.Tag Is Nothing Then Return
        If CallCom.Tag.Index = CallCom.SelectedIndex Then
            UpDownNum.Value = CType(CallCom.Tag.Data, Integer)
        End If
    End Sub

    Private Sub FormStrLength_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' This runs on every close, whether confirmed or not, and stores the current number
        ' against the combo's current index.
        CallCom.Tag = New ChooseData With {.Index = CallCom.SelectedIndex, .Data = Integer.Parse(UpDownNum.Value)}
    End Sub

End Class
