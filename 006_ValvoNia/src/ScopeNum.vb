' Lets the user choose a number range for the selected entry of a parent form's ComboBox. The
' range is kept in that combo's Tag between openings. Load restores the range only when the Tag's
' Index matches the current selection. Closing saves the range and relabels the item.
Imports System.Windows.Forms
Public Class ScopeNum
    Dim CallCom As ComboBox '父窗体设置数字选择的ComboBox
    Sub New(ByRef CallCombo As ComboBox)
        InitializeComponent()
        CallCom = CallCombo
    End Sub
    Private Sub UpDownFrom_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpDownFrom.ValueChanged
        ' Keeps To from going below From.
        UpDownTo.Minimum = UpDownFrom.Value
    End Sub

    Private Sub FormScopeNum_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        '初始化被赋值的控件的赋值，以便多次使用同一控件
        If CallCom.Tag Is Nothing Then Exit Sub
        If CallCom.Tag.Index = CallCom.SelectedIndex Then
            Dim NumScal() As Decimal = CallCom.Tag.Data
            ' From is set first so that To's minimum is already raised when To is restored.
            UpDownFrom.Value = NumScal(0)
            UpDownTo.Value = NumScal(1)
        End If
    End Sub

    Private Sub FormScopeNum_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '存储数字的输入范围
        Dim NumScal(1) As Decimal
        NumScal(0) = UpDownFrom.Value
        NumScal(1) = UpDownTo.Value
        CallCom.Tag = New PluginShared.ChooseData With {.Index = CallCom.SelectedIndex, .Data = NumScal}
        ' For example, a range of 1 to 5 relabels the item as 数字（1到5）.
        CallCom.Items(CallCom.SelectedIndex) = "数字（" & NumScal(0).ToString & "到" & NumScal(1).ToString & "）"
    End Sub

    Private Sub UpDownTo_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles UpDownTo.MouseUp
        '右击弹出选择最大形菜单
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Shows the menu only for clicks in the right-end strip, as wide as the control is
            ' tall.
            If e.X > (sender.width - sender.height) Then ContextNum.Show(Control.MousePosition)
        End If
    End Sub

    Private Sub 最大值MToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 最大值MToolStripMenuItem.Click
        '通过右击菜单设置数字的最大值
        UpDownTo.Value = Decimal.MaxValue
    End Sub
End Class
