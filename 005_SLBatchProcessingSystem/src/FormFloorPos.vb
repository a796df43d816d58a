''' <summary>
''' Edits one number kept in the given combo's Tag as a ChooseData paired with the combo's
''' SelectedIndex. Load restores the number only when that index still matches, and closing by any
''' route overwrites Tag with the current value.
''' </summary>
Public Class FormFloorPos
    Private CallCom As ComboBox
    Public Sub New(ByRef CallCombo As ComboBox)

        ' 此调用是设计工具所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        CallCom = CallCombo
    End Sub

    Private Sub FormFloorPos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If CallCom.Tag IsNot Nothing AndAlso CallCom.Tag.Index = CallCom.SelectedIndex Then
            UpDownPos.Value = CallCom.Tag.Data
        End If
    End Sub

    Private Sub FormFloorPos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        CallCom.Tag = New ModuleInitial.ChooseData With {.Index = CallCom.SelectedIndex, .Data = UpDownPos.Value}
    End Sub
End Class
