Namespace Global.SLVariables
    ''' <summary>
    ''' Dialog for 图像加水印: a text or picture mark, at an exact offset or in the five fixed
    ''' slots, handed back in MemoryObj as an Inf (the shape PicWaterMarkSLFunction reads).
    ''' </summary>
    Public Class FormPicWaterMark

#Region "水印信息"
        ''' <summary>
        ''' The dialog's result: Data is a PicInf when IsPicMark is set, else a StrInf.
        ''' </summary>
        Public Structure Inf
            Public IsPicMark As Boolean
            ''' <summary>A StrInf for a text mark, a PicInf for a picture mark.</summary>
            Public Data As Object
            Public KillMySelf As Boolean
        End Structure

        Public Structure StrInf
            Public IsCommonPos As Boolean
            ''' <summary>A StrCommon when IsCommonPos, else a StrCertainPos.</summary>
            Public PosInf As Object
        End Structure

        Public Structure PicInf
            Public IsCommonPos As Boolean
            ''' <summary>A PicCommon when IsCommonPos, else a PicCertainPos.</summary>
            Public PosInf As Object
            ''' <summary>0 to 100: the share of the picture's own opacity that is kept.</summary>
            Public Transparency As Integer
            ''' <summary>
            ''' Taken from PanelKey's back colour, which the Key button sets.
            ''' </summary>
            Public TransparentKey As Color
        End Structure

        ''' <summary>
        ''' The five slots: top-left, top-right, bottom-left, bottom-right, centre. An unused slot
        ''' is Nothing.
        ''' </summary>
        Public Structure StrCommon
            Public Text1, Text2, Text3, Text4, Text5 As StrCommonInf
        End Structure

        Public Structure PicCommon
            Public Pic1, Pic2, Pic3, Pic4, Pic5 As PicCommonInf
        End Structure

        ''' <summary>
        ''' A class rather than a structure, so that an unused slot can be Nothing in SlotStr and in
        ''' StrCommon.
        ''' </summary>
        Public Class StrCommonInf
            Public Text As String
            Public StrFont As Font
            Public StrColor As Color
        End Class

        Public Class PicCommonInf
            Public Pic As Image
            ''' <summary>With EnableXY, x and y are the width and height the picture is drawn at.</summary>
            Public EnableXY As Boolean
            Public x, y As Integer
        End Class

        ''' <summary>X and Y are measured from the left (Left) or right edge and from the top (Top) or bottom.</summary>
        Public Structure StrCertainPos
            ''' <summary>
            ''' Left and Top are True when ComboLeft and ComboTop are at index 0.
            ''' </summary>
            Public Left, Top As Boolean
            Public X, Y As Integer
            Public Text As String
            Public StrFont As Font
            Public StrColor As Color
        End Structure

        Public Structure PicCertainPos
            Public Left, Top As Boolean
            Public X, Y As Integer
            Public Pic As Image
            ''' <summary>
            ''' Taken from CheckSize, with Width and Height from UpDownWidth and UpDownHeight.
            ''' </summary>
            Public EnableStretch As Boolean
            Public Width, Height As Integer
        End Structure
#End Region

        ''' <summary>
        ''' Set only by a successful OK. FormClosing reads it to tell OK apart from any other close.
        ''' </summary>
        Dim GetInf As Boolean = False
        '控件信息获取标记：显示某一位置的设置时不再保存
        Dim IsGettingInformation As Boolean = False
        ''' <summary>
        ''' A single font is shared by the exact-offset text and whichever slot is on screen.
        ''' ShowStr replaces it when a stored setting is shown.
        ''' </summary>
        Dim MarkFont As New Font("宋体", 20)
        ''' <summary>
        ''' Stays Nothing until a picture is browsed for or restored, which OK checks for an
        ''' exact-offset picture mark.
        ''' </summary>
        Dim MarkPic As Image
        '五个常用位置的设置，序号即 ComboSlot 的序号
        Dim SlotStr(4) As StrCommonInf
        ''' <summary>
        ''' Text slots and picture slots live in separate arrays, so switching the kind of mark
        ''' keeps both sets.
        ''' </summary>
        Dim SlotPic(4) As PicCommonInf
        ''' <summary>
        ''' The slot whose settings are on screen. ComboSlot changes it only after SaveSlot has
        ''' stored the previous slot.
        ''' </summary>
        Dim Slot As Integer = 0

        Private Sub FormPicWaterMark_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            ' Suppresses the SelectedIndexChanged and CheckedChanged handlers while controls are
            ' filled, so that a half-loaded state is neither saved into a slot nor laid out.
            IsGettingInformation = True
            ComboLeft.SelectedIndex = 0
            ComboTop.SelectedIndex = 0
            ' Index 0 matches Slot's starting value of 0.
            ComboSlot.SelectedIndex = 0
            ShowFont()
            ' Holds the Inf from an earlier OK; it is Nothing on first use, and the defaults set
            ' above then stand.
            If ValvoNia.PluginShared.MemoryObj IsNot Nothing Then
                Dim Old As Inf = CType(ValvoNia.PluginShared.MemoryObj, Inf)
                CheckKillMySelf.Checked = Old.KillMySelf
                RadioPic.Checked = Old.IsPicMark
                If Old.IsPicMark Then
                    Dim P As PicInf = CType(Old.Data, PicInf)
                    UpDownTransparency.Value = P.Transparency
                    PanelKey.BackColor = P.TransparentKey
                    RadioCommon.Checked = P.IsCommonPos
                    If P.IsCommonPos Then
                        Dim C As PicCommon = CType(P.PosInf, PicCommon)
                        ' Replaces the slot array with the stored slots; unused ones stay Nothing.
                        SlotPic = {C.Pic1, C.Pic2, C.Pic3, C.Pic4, C.Pic5}
                    Else
                        Dim C As PicCertainPos = CType(P.PosInf, PicCertainPos)
                        ShowCertainPos(C.Left, C.Top, C.X, C.Y)
                        ShowPic(C.Pic, C.EnableStretch, C.Width, C.Height)
                    End If
                Else
                    Dim S As StrInf = CType(Old.Data, StrInf)
                    RadioCommon.Checked = S.IsCommonPos
                    If S.IsCommonPos Then
                        Dim C As StrCommon = CType(S.PosInf, StrCommon)
                        SlotStr = {C.Text1, C.Text2, C.Text3, C.Text4, C.Text5}
                    Else
                        Dim C As StrCertainPos = CType(S.PosInf, StrCertainPos)
                        ShowCertainPos(C.Left, C.Top, C.X, C.Y)
                        ShowStr(C.Text, C.StrFont, C.StrColor)
                    End If
                End If
            End If
            ' Cleared before ShowSlot, which sets and clears the flag itself.
            IsGettingInformation = False
            If RadioCommon.Checked Then ShowSlot()
            ' A Nothing sender lays out the panels without the ShowSlot branch, because slot 0 has
            ' just been shown.
            Radio_CheckedChanged(Nothing, Nothing)
        End Sub

        Private Sub ShowCertainPos(ByVal Left As Boolean, ByVal Top As Boolean, ByVal X As Integer, ByVal Y As Integer)
            ' Index 0 means measured from the left or top, the same reading ButtonOK_Click uses.
            ComboLeft.SelectedIndex = If(Left, 0, 1)
            ComboTop.SelectedIndex = If(Top, 0, 1)
            UpDownX.Value = X
            UpDownY.Value = Y
        End Sub

        Private Sub ShowStr(ByVal Text As String, ByVal StrFont As Font, ByVal StrColor As Color)
            TextMark.Text = Text
            MarkFont = StrFont
            PanelColor.BackColor = StrColor
            ShowFont()
        End Sub

        Private Sub ShowPic(ByVal Pic As Image, ByVal EnableSize As Boolean, ByVal Width As Integer, ByVal Height As Integer)
            MarkPic = Pic
            PictureMark.Image = Pic
            CheckSize.Checked = EnableSize
            ' NumericUpDown throws if a stored size lies outside its Minimum and Maximum.
            UpDownWidth.Value = Width
            UpDownHeight.Value = Height
        End Sub

        Private Sub ShowFont()
            ' For the default font this shows "宋体 20".
            LabelFontView.Text = MarkFont.Name & " " & MarkFont.Size.ToString
        End Sub

        ''' <summary>Keeps the fields shown into the current slot (Nothing when it is not used).</summary>
        Private Sub SaveSlot()
            ' Writes only into the array for the current kind of mark; the other kind's slots are
            ' untouched.
            If RadioPic.Checked Then
                ' Cleared first, so an unchecked CheckSlot leaves Nothing. A new object is built
                ' each time, so an Inf returned earlier is never changed.
                SlotPic(Slot) = Nothing
                If CheckSlot.Checked Then SlotPic(Slot) = New PicCommonInf With {.Pic = MarkPic, .EnableXY = CheckSize.Checked, .x = UpDownWidth.Value, .y = UpDownHeight.Value}
            Else
                SlotStr(Slot) = Nothing
                If CheckSlot.Checked Then SlotStr(Slot) = New StrCommonInf With {.Text = TextMark.Text, .StrFont = MarkFont, .StrColor = PanelColor.BackColor}
            End If
        End Sub

        ''' <summary>Shows the current slot's settings for the chosen kind of mark.</summary>
        Private Sub ShowSlot()
            IsGettingInformation = True
            If RadioPic.Checked Then
                ' An unused slot leaves the previous fields on screen; only CheckSlot changes.
                CheckSlot.Checked = SlotPic(Slot) IsNot Nothing
                If CheckSlot.Checked Then ShowPic(SlotPic(Slot).Pic, SlotPic(Slot).EnableXY, SlotPic(Slot).x, SlotPic(Slot).y)
            Else
                CheckSlot.Checked = SlotStr(Slot) IsNot Nothing
                If CheckSlot.Checked Then ShowStr(SlotStr(Slot).Text, SlotStr(Slot).StrFont, SlotStr(Slot).StrColor)
            End If
            IsGettingInformation = False
        End Sub

        Private Sub ComboSlot_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboSlot.SelectedIndexChanged
            ' The order matters. With Slot at 0 and the text "A" on screen, choosing slot 2 first
            ' stores "A" in SlotStr(0), then sets Slot to 2 and shows SlotStr(2). Saving after
            ' Slot changes would put "A" in slot 2.
            If IsGettingInformation Then Exit Sub
            SaveSlot()
            Slot = ComboSlot.SelectedIndex
            ShowSlot()
        End Sub

        Private Sub Radio_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioText.CheckedChanged, RadioPic.CheckedChanged, RadioCertain.CheckedChanged, RadioCommon.CheckedChanged
            ' Skipped while Load or ShowSlot fills controls; Load calls this handler itself once
            ' it is done.
            If IsGettingInformation Then Exit Sub
            PanelText.Visible = RadioText.Checked
            PanelPic.Visible = RadioPic.Checked
            CheckSize.Visible = RadioPic.Checked
            UpDownWidth.Visible = RadioPic.Checked
            UpDownHeight.Visible = RadioPic.Checked
            PanelCertain.Visible = RadioCertain.Checked
            PanelCommon.Visible = RadioCommon.Checked
            ' A change of kind or into the slots shows what the slot holds for that kind.
            If RadioCommon.Checked AndAlso sender IsNot Nothing AndAlso DirectCast(sender, RadioButton).Checked Then ShowSlot()
        End Sub

        Private Sub ButtonFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonFont.Click
            ' The dialog opens on the current font, and Using disposes it after it is read.
            Using Dlg As New FontDialog With {.Font = MarkFont}
                If Dlg.ShowDialog(Me) = DialogResult.OK Then
                    MarkFont = Dlg.Font
                    ShowFont()
                End If
            End Using
        End Sub

        Private Sub ButtonColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonColor.Click, ButtonKey.Click
            ' One handler serves both colour buttons; the sender picks which swatch is set.
            Dim Swatch As Panel = If(sender Is ButtonKey, PanelKey, PanelColor)
            Using Dlg As New ColorDialog With {.Color = Swatch.BackColor}
                If Dlg.ShowDialog(Me) = DialogResult.OK Then Swatch.BackColor = Dlg.Color
            End Using
        End Sub

        Private Sub ButtonBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBrowse.Click
            Using Dlg As New OpenFileDialog With {.Filter = "图像文件|*.bmp;*.png;*.jpg;*.jpeg;*.gif;*.ico"}
                If Dlg.ShowDialog(Me) = DialogResult.OK Then
                    ' Image.FromFile keeps the file open for as long as the image exists.
                    MarkPic = Image.FromFile(Dlg.FileName)
                    PictureMark.Image = MarkPic
                End If
            End Using
        End Sub

        Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
            Dim Result As New Inf With {.IsPicMark = RadioPic.Checked, .KillMySelf = CheckKillMySelf.Checked}
            If RadioCommon.Checked Then
                ' Stores the slot on screen first, so that its edits count in the checks below and
                ' in the result.
                SaveSlot()
                ' AndAlso binds tighter than OrElse, so this reads as (picture mark and no used
                ' picture slot) or (text mark and no used text slot).
                If RadioPic.Checked AndAlso SlotPic.All(Function(Item) Item Is Nothing) OrElse RadioText.Checked AndAlso SlotStr.All(Function(Item) Item Is Nothing) Then
                    MsgBox("请至少使用一个位置！")
                    Exit Sub
                End If
            End If
            If RadioPic.Checked Then
                ' In slot mode, any used slot without a picture blocks OK; at an exact offset, a
                ' picture must have been chosen.
                If RadioCommon.Checked AndAlso SlotPic.Any(Function(Item) Item IsNot Nothing AndAlso Item.Pic Is Nothing) OrElse RadioCertain.Checked AndAlso MarkPic Is Nothing Then
                    MsgBox("请选择水印图片！")
                    Exit Sub
                End If
                Dim P As New PicInf With {.IsCommonPos = RadioCommon.Checked, .Transparency = UpDownTransparency.Value, .TransparentKey = PanelKey.BackColor}
                If RadioCommon.Checked Then
                    ' SlotPic(0) to SlotPic(4) fill Pic1 to Pic5 in ComboSlot order.
                    P.PosInf = New PicCommon With {.Pic1 = SlotPic(0), .Pic2 = SlotPic(1), .Pic3 = SlotPic(2), .Pic4 = SlotPic(3), .Pic5 = SlotPic(4)}
                Else
                    P.PosInf = New PicCertainPos With {.Left = (ComboLeft.SelectedIndex = 0), .Top = (ComboTop.SelectedIndex = 0), .X = UpDownX.Value, .Y = UpDownY.Value, .Pic = MarkPic, .EnableStretch = CheckSize.Checked, .Width = UpDownWidth.Value, .Height = UpDownHeight.Value}
                End If
                Result.Data = P
            Else
                ' An empty text in any used slot, or an empty exact-offset text, blocks OK.
                If RadioCommon.Checked AndAlso SlotStr.Any(Function(Item) Item IsNot Nothing AndAlso Item.Text = "") OrElse RadioCertain.Checked AndAlso TextMark.Text = "" Then
                    MsgBox("水印文字不能为空！")
                    Exit Sub
                End If
                Dim S As New StrInf With {.IsCommonPos = RadioCommon.Checked}
                If RadioCommon.Checked Then
                    S.PosInf = New StrCommon With {.Text1 = SlotStr(0), .Text2 = SlotStr(1), .Text3 = SlotStr(2), .Text4 = SlotStr(3), .Text5 = SlotStr(4)}
                Else
                    S.PosInf = New StrCertainPos With {.Left = (ComboLeft.SelectedIndex = 0), .Top = (ComboTop.SelectedIndex = 0), .X = UpDownX.Value, .Y = UpDownY.Value, .Text = TextMark.Text, .StrFont = MarkFont, .StrColor = PanelColor.BackColor}
                End If
                Result.Data = S
            End If
            ' The caller reads this after the dialog closes; anything other than "exit" is an Inf.
            ValvoNia.PluginShared.MemoryObj = Result
            Me.GetInf = True
            Me.Close()
        End Sub

        Private Sub FormPicWaterMark_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
            ' Any close other than OK, including the window's close button, leaves "exit" in
            ' MemoryObj.
            If Me.GetInf = False Then ValvoNia.PluginShared.MemoryObj = "exit"
        End Sub
    End Class
End Namespace
