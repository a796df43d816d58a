' Lets the user edit a custom date format for the item selected in a caller's combo box, with a
' live preview. On close, the text and selected index are stored on the combo's Tag, and they are
' reloaded only if the same item is still selected.
Imports System.Windows.Forms

Public Class FormChooseDateFormat
    Dim CallCom As ComboBox


#Region "初始化类 自定义窗体函数"
    ''' <summary>
    ''' 自定义窗体函数
    ''' </summary>
    Public Sub New(ByRef CallCombo As ComboBox)
        '调用自身窗体类初始化函数
        InitializeComponent()
        Me.CallCom = CallCombo
    End Sub


#End Region
    Private Sub FormChooseDateFormat_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If CallCom.Tag Is Nothing Then Exit Sub
        ' Tag is read late-bound as a ChooseData. A format saved for a different combo index is
        ' ignored, so TextFormat keeps its initial text.
        If CallCom.Tag.Index = CallCom.SelectedIndex Then
            Me.TextFormat.Text = CallCom.Tag.Data
        End If
    End Sub

    Private Sub FormChooseDateFormat_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim tempData As ModuleInitial.ChooseData
        tempData.Index = Me.CallCom.SelectedIndex
        tempData.Data = Me.TextFormat.Text
        ' This runs on every close, however the form was closed, so the last edited text always
        ' replaces the previous Tag value.
        Me.CallCom.Tag = tempData
    End Sub

    Private Sub TextFormat_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextFormat.TextChanged
        ' Each keystroke pushes the text straight into the preview's CustomFormat.
        Me.DateView.CustomFormat = Me.TextFormat.Text
    End Sub
End Class
