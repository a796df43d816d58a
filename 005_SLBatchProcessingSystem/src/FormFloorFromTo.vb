''' <summary>
''' Edits a from/to floor range for the combo box passed in: on load it restores the saved pair only
''' if the combo's tag belongs to its current selection, and on close it writes the pair back into
''' the tag.
''' </summary>
Public Class FormFloorFromTo
    Private CallCom As ComboBox
    Public Sub New(ByRef CallCombo As ComboBox)

        ' 此调用是设计工具所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        CallCom = CallCombo
    End Sub

    Private Sub FormFloorFromTo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A tag saved for another selection is ignored, so the defaults stay.
        If CallCom.Tag IsNot Nothing AndAlso CallCom.Tag.Index = CallCom.SelectedIndex Then
            UpDownFrom.Value = CallCom.Tag.Data(0)
            UpDownTo.Value = CallCom.Tag.Data(1)
        End If
    End Sub

    Private Sub FormFloorFromTo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' This runs on every close, including a cancelled one.
        CallCom.Tag = New ModuleInitial.ChooseData With {.Index = CallCom.SelectedIndex, .Data = New Decimal(1) {UpDownFrom.Value, UpDownTo.Value}}
    End Sub

    Private Sub UpDownFrom_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpDownFrom.ValueChanged
        ' This keeps To at or above From: raising From to 5 lifts a To of 3 up to 5.
        UpDownTo.Minimum = UpDownFrom.Value
    End Sub
End Class
