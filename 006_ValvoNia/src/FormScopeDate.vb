' Lets the user pick a type index and a date range, defaulting to yesterday's midnight through now
' or restoring the array left in PluginShared.MemoryObj. Because the constructor attaches the
' closing handler, every close writes the choice back there as a three-element DateTime array.
Partial Public Class FormScopeDate

#Region "窗体"

    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        AddHandler Me.FormClosing, AddressOf FormScopeDate_FormClosing
    End Sub

    Private Sub FormScopeDate_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ComboType.SelectedIndex = 0
        DateFrom.Value = Now.Date.AddDays(-1)
        DateTo.Value = Now
        If PluginShared.MemoryObj Is Nothing Then Exit Sub
        Dim Old As DateTime() = CType(PluginShared.MemoryObj, Global.System.DateTime())
        ' The index travels as ticks, so index 2, stored as New DateTime(2), reads back here as 2.
        ComboType.SelectedIndex = CInt(Old(0).Ticks)
        DateFrom.Value = Old(1)
        DateTo.Value = Old(2)
    End Sub

    Private Sub FormScopeDate_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        ' The form has no OK button: every close hands back the type (as Ticks) and the range.
        PluginShared.MemoryObj = New DateTime() {New DateTime(ComboType.SelectedIndex), DateFrom.Value, DateTo.Value}
    End Sub

#End Region

    Private Sub DateFrom_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DateFrom.ValueChanged
        ' DateTo can never be set earlier than DateFrom, which keeps the range ordered.
        DateTo.MinDate = DateFrom.Value
    End Sub

    Private Sub 取现在NToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 取现在NToolStripMenuItem.Click
        DateFrom.Value = Now
    End Sub

    Private Sub 取下限PToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 取下限PToolStripMenuItem.Click
        DateFrom.Value = DateFrom.MinDate
    End Sub

    Private Sub 取现在NToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 取现在NToolStripMenuItem1.Click
        ' If DateFrom is later than now, DateTo.MinDate exceeds Now and this assignment throws, so
        ' the value is left unchanged.
        Try
            DateTo.Value = Now
        Catch ex As Exception
        End Try
    End Sub

    Private Sub 取上限FToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 取上限FToolStripMenuItem.Click
        DateTo.Value = DateFrom.MaxDate
    End Sub

End Class
