' Dialog for editing a text plugin's compression settings, exchanged with its caller through
' PluginShared.MemoryObj. Load builds one combo line from PluginShared.FormatStr, then restores
' the controls from MemoryObj when it is set. ButtonOK validates the input, fills a
' TXTCompressInf, stores it in MemoryObj, sets GetInf and closes. Any close without GetInf set
' writes "exit" to MemoryObj, so the caller can tell a cancel from saved settings. The
' CheckedChanged handlers keep at least one compression mode checked and enable only the inputs
' that belong to the chosen options.
Imports System.Text.RegularExpressions
Public Class FormTXTCompressInf
    ''' <summary>
    ''' Set only after ButtonOK has stored settings; FormClosing reads it to decide whether
    ''' MemoryObj is overwritten with "exit".
    ''' </summary>
    Private GetInf As Boolean = False

    Private Sub FormTXTCompressInf_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Format As String
        Dim LinsData As PluginShared.ChooseData()
        Dim d As PluginShared.ChooseData
        Dim Inf As TXTCompressInf

        ' The format line and its one default combo are built before any saved settings are read,
        ' so they exist even when MemoryObj is Nothing.
        Me.ComboListFormat.Lines.IntervalValue = 5
        With Me.ComboListFormat.Lines.Add
            .SplitLength = 5
            For Each Format In PluginShared.FormatStr
                .DefaultComboItems.Add(Format)
            Next
            Me.ComboListFormat.Lines(0).AddCombo(-1)
        End With

        ' Nothing means there are no earlier settings, so the controls keep their designer
        ' defaults.
        If PluginShared.MemoryObj Is Nothing Then Exit Sub

        Inf = PluginShared.MemoryObj
        Me.CheckRedundance.Checked = Inf.CheckRedundance
        Me.CheckSpace.Checked = Inf.CheckSpace
        Me.CheckSpaceEnd.Checked = Inf.OnlyCheckEnd
        Me.CheckFirstSpace.Checked = Inf.HandleStartSpace
        Me.UpDownSpaceCount.Value = Decimal.Parse(Inf.SpaceCount)
        Me.CheckLine.Checked = Inf.HandleSpaceLine
        ' RedundanceInfo.Index selects the redundancy mode: 0 is the intelligent mode, 1 is the
        ' format list with a ChooseData array in Data, and 2 is a regex with the pattern string in
        ' Data.
        Select Case Inf.RedundanceInfo.Index
            Case 0
                Me.RadioRedundanceIntellegance.Checked = True
            Case 1
                Me.RadioRedundanceFormat.Checked = True
                With Me.ComboListFormat.Lines(0)
                    ' The default combo is dropped, then one combo is added per stored entry:
                    ' Index -1 restores typed text, and 0 or 1 restores a list selection.
                    .Clear()
                    LinsData = Inf.RedundanceInfo.Data
                    For Each d In LinsData
                        Select Case d.Index
                            Case -1
                                .AddCombo(-1).Text = CType(d.Data, String)
                            Case 0, 1
                                .AddCombo(-1).SelectedIndex = d.Index
                            Case Else

                        End Select
                    Next
                End With
            Case 2
                Me.RadioRedundanceRegex.Checked = True
                Me.TextRegex.Text = Inf.RedundanceInfo.Data
        End Select

        ' A SearchLimit of -1 means no limit; a stored 3 checks the box and sets the up-down to 3.
        If Inf.SearchLimit > -1 Then
            Me.CheckFormatLimit.Checked = True
            Me.UpDownFormatLimit.Value = Decimal.Parse(Inf.SearchLimit)
        Else
            Me.CheckFormatLimit.Checked = False
        End If

        Me.CheckKillMySelf.Checked = Inf.KillMySelf
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Dim Inf As TXTCompressInf
        Dim LinsData As PluginShared.ChooseData()
        Dim i As Integer
        Dim Reg As Regex
        Dim ex As Exception

        ' At least one mode is required, which the CheckedChanged handlers below also enforce.
        If Me.CheckSpace.Checked = False AndAlso Me.CheckRedundance.Checked = False Then
            MsgBox("请务必选择其中一样或两样压缩方式！")
            Exit Sub
        End If

        With Inf
            .CheckSpace = Me.CheckSpace.Checked
            .OnlyCheckEnd = Me.CheckSpaceEnd.Checked
            .HandleStartSpace = Me.CheckFirstSpace.Checked
            .SpaceCount = Integer.Parse(Me.UpDownSpaceCount.Value)
            .HandleSpaceLine = Me.CheckLine.Checked
            .CheckRedundance = Me.CheckRedundance.Checked
            If Me.RadioRedundanceIntellegance.Checked = True Then
                .RedundanceInfo = New PluginShared.ChooseData With {.Index = 0}
            ElseIf Me.RadioRedundanceFormat.Checked Then
                ' Builds one ChooseData per combo in the encoding that Load reads back. For
                ' example, a combo with typed "abc" and a combo on item 1 give {Index -1, Data
                ' "abc"} and {Index 1}.
                ReDim LinsData(Me.ComboListFormat.Lines(0).ComboCount - 1)
                For i = 0 To Me.ComboListFormat.Lines(0).ComboCount - 1
                    Select Case Me.ComboListFormat.Lines(0).Combos(i).SelectedIndex
                        Case -1
                            LinsData(i) = New PluginShared.ChooseData With {.Index = Me.ComboListFormat.Lines(0).Combos(i).SelectedIndex, .Data = Me.ComboListFormat.Lines(0).Combos(i).Text}
                        Case 0, 1
                            LinsData(i) = New PluginShared.ChooseData With {.Index = Me.ComboListFormat.Lines(0).Combos(i).SelectedIndex}
                        Case Else

                    End Select
                Next
                .RedundanceInfo = New PluginShared.ChooseData With {.Index = 1, .Data = LinsData}
            ElseIf Me.RadioRedundanceRegex.Checked Then
                ' An empty pattern is rejected before parsing, and the form stays open.
                If Me.TextRegex.Text = "" Then
                    MsgBox("正则表达式为空！", , "未填写")
                    Exit Sub
                End If
                Try
                    ' The Regex is built only to check that the pattern parses. On failure the
                    ' form stays open unless the user answers Yes, which closes it as a cancel.
                    Reg = New Regex(Me.TextRegex.Text)
                Catch ex
                    If MsgBox("正则表达式错误！" & vbNewLine & ex.Message & vbNewLine & "退出本窗口吗？", MsgBoxStyle.YesNo, "正则表达式错误") = MsgBoxResult.Yes Then Me.Close()
                    Exit Sub
                End Try
                .RedundanceInfo = New PluginShared.ChooseData With {.Index = 2, .Data = Me.TextRegex.Text}
            End If
            ' An unchecked limit is stored as -1, the value Load treats as no limit.
            If Me.CheckFormatLimit.Checked Then
                .SearchLimit = Integer.Parse(Me.UpDownFormatLimit.Value)
            Else
                .SearchLimit = -1
            End If
            .KillMySelf = Me.CheckKillMySelf.Checked
        End With
        ' GetInf is set before Close, so FormClosing does not replace these settings with "exit".
        PluginShared.MemoryObj = Inf
        Me.GetInf = True
        Me.Close()
    End Sub

    Private Sub FormTXTCompressInf_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Any close other than through OK, such as the title bar or Yes after a regex error,
        ' reports "exit".
        If GetInf = False Then
            PluginShared.MemoryObj = "exit"
        End If
    End Sub

    Private Sub CheckSpace_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckSpace.CheckedChanged
        ' Unchecking the last checked mode re-checks it. That raises this event again, which then
        ' takes the Else branch with Checked True, so the group stays enabled.
        If Me.CheckRedundance.Checked = False AndAlso Me.CheckSpace.Checked = False Then
            Me.CheckSpace.Checked = True
        Else
            Me.GroupSpace.Enabled = Me.CheckSpace.Checked
        End If
    End Sub

    Private Sub CheckRedundance_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckRedundance.CheckedChanged
        If Me.CheckSpace.Checked = False AndAlso Me.CheckRedundance.Checked = False Then
            Me.CheckRedundance.Checked = True
        Else
            Me.GroupRedundance.Enabled = Me.CheckRedundance.Checked
        End If
    End Sub

    Private Sub CheckSpaceEnd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckSpaceEnd.CheckedChanged
        ' End-only mode disables the start-space and blank-line options, but ButtonOK still saves
        ' their checked values.
        Me.CheckFirstSpace.Enabled = Not Me.CheckSpaceEnd.Checked
        Me.CheckLine.Enabled = Not Me.CheckSpaceEnd.Checked
    End Sub

    Private Sub RadioRedundance_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioRedundanceFormat.CheckedChanged, RadioRedundanceIntellegance.CheckedChanged, RadioRedundanceRegex.CheckedChanged
        ' Only the inputs of the selected redundancy mode are enabled.
        Me.ComboListFormat.Enabled = Me.RadioRedundanceFormat.Checked
        Me.CheckFormatLimit.Enabled = Me.RadioRedundanceFormat.Checked
        Me.TextRegex.Enabled = Me.RadioRedundanceRegex.Checked
    End Sub

    ''' <summary>
    ''' Also handles EnabledChanged, so the up-down follows when a radio change disables this
    ''' checkbox. The up-down is enabled only while the box is both checked and enabled.
    ''' </summary>
    Private Sub CheckFormatLimit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckFormatLimit.EnabledChanged, CheckFormatLimit.CheckedChanged

        Me.UpDownFormatLimit.Enabled = Me.CheckFormatLimit.Checked
        If Me.UpDownFormatLimit.Enabled Then
            Me.UpDownFormatLimit.Enabled = Me.CheckFormatLimit.Enabled
        End If
    End Sub

    Private Sub CheckFirstSpace_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckFirstSpace.CheckedChanged

        ' The space count applies only while start-space handling is checked.
        Me.UpDownSpaceCount.Enabled = Me.CheckFirstSpace.Checked
    End Sub

    Private Sub ComboListFormat_Combo_Removing(ByRef sender As ControlLibrary.ComboList.ComboPos, ByRef Cancel As Boolean) Handles ComboListFormat.Combo_Removing
        ' Refuses to remove the last remaining combo of a line.
        If sender.Lin.ComboCount = 1 Then Cancel = True

    End Sub
End Class
