''' <summary>
''' A dialog that edits one text-splitting setting, exchanged through PluginShared.MemoryObj as a
''' TXTSplitInf. On load it builds a default heading pattern and then, if MemoryObj holds an object,
''' restores the controls from it. The OK click reads the controls into a new TXTSplitInf and writes
''' it back. The mode is split by size, by character count, or by heading, where the heading is a
''' combo pattern or a regex. The CheckedChanged handlers keep only the chosen mode's inputs
''' enabled. GetInf must be set before Close so the closing handler leaves the result in place.
''' </summary>
Public Class FormTXTSplit
    ''' <summary>
    ''' 是否已获得信息
    ''' </summary>
    ''' <remarks>如果未获得任何信息将关闭窗口则需要将MemoryObj置为"exit"</remarks>
    Private GetInf As Boolean = False

    Private Sub FormTXTSplit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Selecting the third unit also raises ComboLength_SelectedIndexChanged, which sets
        ' UpDownLength.Maximum for that unit.
        Me.ComboLength.SelectedIndex = 2
        Me.ComboListFormat.Lines.IntervalValue = 5
        With Me.ComboListFormat.Lines.Add
            .SplitLength = 5
            ' Every combo in the row lists the FormatStr items, so combo indexes 0 and 1 refer to
            ' them and index -1 means typed text.
            For Each item As String In PluginShared.FormatStr
                .DefaultComboItems.Add(item)
            Next
        End With
        ' The default heading pattern is five combos on the row added above. Numeric indexes
        ' select items of PluginShared.FormatStr, and text entries are typed literally.
        Me.ComboListFormat.Lines(0).AddCombo(-1).SelectedIndex = 0
        Me.ComboListFormat.Lines(0).AddCombo(-1).SelectedIndex = 1
        Me.ComboListFormat.Lines(0).AddCombo(-1).Text = "第"
        Me.ComboListFormat.Lines(0).AddCombo(-1).SelectedIndex = 1
        Me.ComboListFormat.Lines(0).AddCombo(-1).Text = "章"
        ' With no stored object the defaults above stay. Anything other than Nothing must be a
        ' TXTSplitInf, or the cast below throws.
        If PluginShared.MemoryObj Is Nothing Then
            Exit Sub
        End If
        Dim inf As TXTSplitInf = CType(PluginShared.MemoryObj, TXTSplitInf)
        Select Case inf.HandleType
            Case 0
                Me.RadioLength.Checked = True
                Dim fSize As Int64 = inf.FCount
                Dim tmpI As Byte = 0
                ' Divides up to the largest unit, at most Gb, that holds the size exactly. For
                ' example, 3,145,728 bytes becomes 3 with unit index 2 (Mb), and 1500 Kb stays
                ' 1500 Kb.
                Do While fSize >= 1024 AndAlso fSize Mod 1024 = 0 AndAlso tmpI < Me.ComboLength.Items.Count - 1
                    fSize \= 1024
                    tmpI += 1
                Loop
                ' The unit is set before the value because the unit change lowers or raises the
                ' maximum that the value must fit.
                Me.ComboLength.SelectedIndex = tmpI
                Me.UpDownLength.Value = fSize
            Case 1
                Me.RadioString.Checked = True
                Me.UpDownString.Value = inf.Count
            Case 2
                Me.RadioFormat.Checked = True
                Select Case inf.FormatType
                    Case 0
                        Me.RadioRedundanceFormat.Checked = True
                        ' The default pattern is cleared so the saved entries replace it rather
                        ' than append to it.
                        Me.ComboListFormat.Lines(0).Clear()
                        For Each o As PluginShared.ChooseData In inf.FormatInfo
                            ' Saved entries with any index other than -1, 0 or 1 are skipped.
                            Select Case o.Index
                                Case -1
                                    Me.ComboListFormat.Lines(0).AddCombo(-1).Text = DirectCast(o.Data, String)
                                Case 0, 1
                                    Me.ComboListFormat.Lines(0).AddCombo(-1).SelectedIndex = o.Index
                            End Select
                        Next
                        ' A SearchLimit of -1 means no limit and leaves the checkbox off.
                        ' ButtonOK_Click writes -1 for that case.
                        If inf.SearchLimit = -1 Then
                            Me.CheckFormatLimit.Checked = False
                        Else
                            Me.CheckFormatLimit.Checked = True
                            Me.UpDownFormatLimit.Value = inf.SearchLimit
                        End If
                    Case 1
                        Me.RadioRedundanceRegex.Checked = True
                        Me.TextRegex.Text = inf.RegexInfo
                End Select
                Select Case inf.RenameType
                    Case 0
                        Me.RadioRNFormat.Checked = True
                    Case 1
                        Me.RadioRNLine.Checked = True
                    Case 2
                        Me.RadioRNIndex.Checked = True
                End Select
        End Select
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Dim retinf As New TXTSplitInf
        If Me.RadioLength.Checked Then
            '按大小分割
            retinf.HandleType = 0
            ' The byte count is value × 1024^unit index. For example, 3 with Mb (index 2) gives
            ' 3,145,728. The Maximum set per unit keeps the product within Long.
            retinf.FCount = CLng((Long.Parse(CStr(Me.UpDownLength.Value)) * (1024 ^ Me.ComboLength.SelectedIndex)))
        ElseIf Me.RadioString.Checked Then
            '按字数分割
            retinf.HandleType = 1
            retinf.Count = Integer.Parse(CStr(Me.UpDownString.Value))
        ElseIf Me.RadioFormat.Checked Then
            '按格式分割
            retinf.HandleType = 2
            If Me.RadioRedundanceFormat.Checked Then
                retinf.FormatType = 0
                ' The array gets one slot per combo. A combo whose SelectedIndex is outside -1..1
                ' leaves its slot Nothing.
                ReDim retinf.FormatInfo(Me.ComboListFormat.Lines(0).ComboCount - 1)
                For I As Integer = 0 To Me.ComboListFormat.Lines(0).ComboCount - 1
                    Select Case Me.ComboListFormat.Lines(0).Combos(I).SelectedIndex
                        Case -1
                            ' Only typed entries keep their text. List entries store just the
                            ' index, which the load code maps back to the same FormatStr item.
                            retinf.FormatInfo(I) = New PluginShared.ChooseData With {.Index = Me.ComboListFormat.Lines(0).Combos(I).SelectedIndex, .Data = Me.ComboListFormat.Lines(0).Combos(I).Text}
                        Case 0, 1
                            retinf.FormatInfo(I) = New PluginShared.ChooseData With {.Index = Me.ComboListFormat.Lines(0).Combos(I).SelectedIndex}
                    End Select
                Next
                If Me.CheckFormatLimit.Checked Then
                    retinf.SearchLimit = Integer.Parse(CStr(Me.UpDownFormatLimit.Value))
                Else
                    ' -1 stands for no search limit, the same marker the load code tests.
                    retinf.SearchLimit = -1
                End If
            ElseIf Me.RadioRedundanceRegex.Checked Then
                retinf.FormatType = 1
                retinf.RegexInfo = Me.TextRegex.Text
            End If
            If Me.RadioRNFormat.Checked Then
                retinf.RenameType = 0
            ElseIf Me.RadioRNLine.Checked Then
                retinf.RenameType = 1
            ElseIf Me.RadioRNIndex.Checked Then
                retinf.RenameType = 2
            End If
        End If
        ' KillMySelf is copied whatever mode is chosen.
        retinf.KillMySelf = Me.CheckKillMySelf.Checked
        PluginShared.MemoryObj = retinf
        ' The flag is set before Close because Close raises FormClosing, which would otherwise
        ' replace retinf.
        Me.GetInf = True
        Me.Close()
    End Sub

    Private Sub FormTXTSplit_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Me.GetInf = False Then PluginShared.MemoryObj = "exit"
    End Sub

    ''' <summary>
    ''' One handler serves all three mode radios, so each change re-derives every enabled state from
    ''' the current checks.
    ''' </summary>
    Private Sub Radio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioLength.CheckedChanged, RadioString.CheckedChanged, RadioFormat.CheckedChanged
        Me.UpDownLength.Enabled = Me.RadioLength.Checked
        Me.ComboLength.Enabled = Me.RadioLength.Checked
        Me.UpDownString.Enabled = Me.RadioString.Checked
        Me.Panel1.Enabled = Me.RadioFormat.Checked
        Me.Panel2.Enabled = Me.RadioFormat.Checked
    End Sub

    Private Sub ComboLength_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboLength.SelectedIndexChanged
        If Me.ComboLength.SelectedIndex > -1 Then
            ' With Kb (index 1) the maximum becomes Long.MaxValue / 1024, about 9.0 × 10^15, so
            ' the OK multiplication cannot exceed Long.
            Dim unit As Decimal = CDec(1024 ^ Me.ComboLength.SelectedIndex)
            Me.UpDownLength.Maximum = Long.MaxValue / unit
        End If
    End Sub

    Private Sub RadioRedundance_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioRedundanceFormat.CheckedChanged, RadioRedundanceRegex.CheckedChanged
        Me.ComboListFormat.Enabled = Me.RadioRedundanceFormat.Checked
        Me.CheckFormatLimit.Enabled = Me.RadioRedundanceFormat.Checked
        Me.TextRegex.Enabled = Me.RadioRedundanceRegex.Checked
    End Sub

    ''' <summary>
    ''' EnabledChanged is handled too. When the regex radio disables the checkbox, the up-down is
    ''' disabled even if the box stays checked.
    ''' </summary>
    Private Sub CheckFormatLimit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckFormatLimit.EnabledChanged, CheckFormatLimit.CheckedChanged
        Me.UpDownFormatLimit.Enabled = Me.CheckFormatLimit.Checked
        If Me.UpDownFormatLimit.Enabled Then
            ' The up-down ends up enabled only when the checkbox is both checked and enabled.
            Me.UpDownFormatLimit.Enabled = Me.CheckFormatLimit.Enabled
        End If
    End Sub
End Class
