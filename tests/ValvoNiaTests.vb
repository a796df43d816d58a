Imports System.IO
Imports System.Reflection
Imports FunctionViewer
Imports SLVariables
Imports ValvoNia
Imports ValvoNia.PluginShared
Imports Xunit

''' <summary>
''' Each test queues its OnModal handlers before the call that opens the dialog, because ShowDialog
''' and MsgBox block until closed; the handlers then run from a timer tick inside the modal loop.
''' Tests run one at a time, as the assembly attribute in UiHelper sets, so no two tests share a
''' modal loop.
''' </summary>
Public Class ValvoNiaTests
    <Fact>
    Public Sub PluginFromTheOutputFolderYieldsEveryFunction()
        ' Loaded as FunctionViewer and the main program load the DLLs beside them.
        Dim dll = Assembly.LoadFile(Path.Combine(OutputFolder, "ValvoNia.dll"))
        ' The type names are compared after sorting. So every class whose name ends in SLFunction
        ' must give exactly one entry, and no entry may come from any other type.
        Dim functions = FunctionData.GetFunctions(dll)
        Dim classes = dll.GetTypes.Where(Function(t) t.Name.EndsWith("SLFunction")).Select(Function(t) t.Name)
        Assert.Equal(classes.OrderBy(Function(n) n), functions.Select(Function(f) f.FunctionType.Name).OrderBy(Function(n) n))
        ' Across the whole plug-in, the handle types in use are exactly -1 to 3, with none missing
        ' and none extra.
        Assert.Equal({-1, 0, 1, 2, 3}, functions.Select(Function(f) f.HandleType).Distinct.OrderBy(Function(n) n))
        ' The classes of ReplaceNumberLettersSLFunction.vb: numbers under 数 (5), letters under 单词 (6).
        Dim numbers = functions.Where(Function(f) f.FunctionType.Name Like "*[sr]ReplaceSLFunction" AndAlso f.HandleOption >= 5).
            ToDictionary(Function(f) f.FunctionType.Name, Function(f) {f.HandleType, f.HandleTarget, f.HandleOption, f.PriorityLevel})
        ' Each array holds HandleType, HandleTarget, HandleOption and PriorityLevel. The Like
        ' pattern keeps names ending in rReplaceSLFunction or sReplaceSLFunction, such as
        ' NumberReplace and LettersReplace.
        Assert.Equal({2, 0, 5, 160}, numbers("ConvertTraditionalNumberReplaceSLFunction"))
        Assert.Equal({2, 0, 5, 200}, numbers("MathNumberReplaceSLFunction"))
        Assert.Equal({2, 0, 6, 180}, numbers("ExchangeLettersReplaceSLFunction"))
        Assert.Equal({2, 0, 6, 200}, numbers("SimplifyLettersReplaceSLFunction"))
        Assert.Equal({2, 0, 6, 190}, numbers("TraditinalLettersReplaceSLFunction"))
    End Sub

    <Fact>
    Public Sub IncludeChooseBuildsTheGroupsTheChooseFunctionsRead()
        ' This is captured inside the handler, because the dialog is disposed of once SetParameter
        ' returns.
        Dim forbidden As List(Of Char) = Nothing
        OnModal(Sub(f)
                    Dim form = DirectCast(f, IncludeChoose)
                    Dim line = form.ComboListChoose.Lines(0)
                    forbidden = line.Combos(0).ForbiddenString
                    line.Combos(0).Text = "ab"
                    ' The ScopeLetter handler below must be queued before AddCombo opens that
                    ' dialog. Otherwise this call would block with nothing to drive it.
                    line.AddCombo(2)
                    ' A dialog opened from a handler needs its own OnModal.
                    OnModal(Sub(letter)
                                DirectCast(letter, ScopeLetter).ComboFrom.SelectedIndex = 2
                                DirectCast(letter, ScopeLetter).ComboTo.SelectedIndex = 3
                            End Sub)
                    ' With "ab" typed into the first combo, this line yields three pieces that
                    ' SetParameter reads back as indices -1, 2 and 3.
                    line.AddCombo(-1).SelectedIndex = 3
                    form.ButtonOK.PerformClick()
                End Sub)
        ' Passing Nothing opens an empty IncludeChoose. The value returned after OK is the list of
        ' groups built from the dialog's lines.
        Dim groups = Choose1SLFunction.SetParameter(Nothing)
        ' The first combo forbids ':' as typed text.
        Assert.Contains(":"c, forbidden)
        Dim group = Assert.Single(CType(groups, List(Of ChooseData())))
        Assert.Equal({-1, 2, 3}, group.Select(Function(d) d.Index))
        Assert.Equal("ab", group(0).Data)
        Assert.Equal({"c"c, "f"c}, CType(group(2).Data, ChooseData).Data)
        Dim choose As New Choose1SLFunction(groups, Nothing)
        ' "xab9e" has "ab", a digit and the letter e, which lies within c to f. "xab9z" fails only
        ' because z is outside that range. "xabe" fails because it has no digit.
        Assert.True(choose.HandlingFunction_Choose("xab9e"))
        Assert.False(choose.HandlingFunction_Choose("xab9z"))
        Assert.False(choose.HandlingFunction_Choose("xabe"))

        ' Reopened, it shows the groups again; a second group with two number ranges is added,
        ' which one run of digits can satisfy both.
        Dim shown As String() = Nothing
        ' This reopens the dialog with the groups from the first run, so the existing line must
        ' come back with its three texts.
        OnModal(Sub(f)
                    Dim form = DirectCast(f, IncludeChoose)
                    Dim line = form.ComboListChoose.Lines(0)
                    shown = {line.Combos(0).Text, line.Combos(1).Text, line.Combos(2).Text}
                    form.ButtonAdd.PerformClick()
                    ' Both handlers are queued at once and run in the order the two ScopeNum
                    ' dialogs open: 10 to 20 for the first combo, then 15 to 30 for the combo
                    ' added after it.
                    OnModal(Sub(num)
                                DirectCast(num, ScopeNum).UpDownFrom.Value = 10
                                DirectCast(num, ScopeNum).UpDownTo.Value = 20
                            End Sub,
                            Sub(num)
                                DirectCast(num, ScopeNum).UpDownFrom.Value = 15
                                DirectCast(num, ScopeNum).UpDownTo.Value = 30
                            End Sub)
                    ' Choosing index 4 in a combo opens a ScopeNum dialog, which the handlers
                    ' queued above consume.
                    form.ComboListChoose.Lines(1).Combos(0).SelectedIndex = 4
                    form.ComboListChoose.Lines(1).AddCombo(-1).SelectedIndex = 4
                    form.ButtonOK.PerformClick()
                End Sub)
        choose = New Choose1SLFunction(Choose1SLFunction.SetParameter(groups), Nothing)
        Assert.Equal({"ab", "数字", "字母（c到f）"}, shown)
        ' The groups are alternatives. "xab9e" still passes through the first group, since 9 lies
        ' outside both number ranges. "no15" passes only through the second group, because 15 lies
        ' within both 10–20 and 15–30. "no12" and "no25" each satisfy only one of the ranges.
        Assert.True(choose.HandlingFunction_Choose("xab9e"))
        Assert.True(choose.HandlingFunction_Choose("no15"))
        Assert.False(choose.HandlingFunction_Choose("no12"))
        Assert.False(choose.HandlingFunction_Choose("no25"))

        ' Closing without OK makes SetParameter give up the string "exit" instead of a group list.
        OnModal(Sub(f) f.Close())
        Assert.Equal("exit", Choose1SLFunction.SetParameter(groups))
    End Sub

    <Fact>
    Public Sub ChooseDateTypeReturnsTheStampAndFormat()
        Dim preview As String = Nothing
        OnModal(Sub(f)
                    Dim form = DirectCast(f, ChooseDateType)
                    ' Index 1 comes back as ChangeType 1. The format typed here is also mirrored
                    ' into the preview picker's CustomFormat.
                    form.ComboType.SelectedIndex = 1
                    form.TextFormat.Text = "yyyyMMdd"
                    preview = form.DateView.CustomFormat
                    form.ButtonOK.PerformClick()
                End Sub)
        Dim inf = CType(DateFileSLFunction.SetParameter(Nothing), DateType)
        Assert.Equal({"1", "yyyyMMdd", "yyyyMMdd"}, {inf.ChangeType.ToString, inf.DateFormat, preview})

        Dim reopened As Integer = -1
        ' The handler only reads the value, so OnModal closes the form afterwards. That close
        ' yields "exit" while the previous choice is still shown.
        OnModal(Sub(f) reopened = DirectCast(f, ChooseDateType).ComboType.SelectedIndex)
        Assert.Equal("exit", DateFileSLFunction.SetParameter(inf))
        Assert.Equal(1, reopened)
    End Sub

    <Fact>
    Public Sub FormMathRefusesAFormulaThatDoesNotCompile()
        Dim texts As List(Of String) = Nothing
        Dim stayed As Boolean
        OnModal(Sub(f)
                    Dim form = DirectCast(f, FormMath)
                    form.TextFormula.Text = "x * y"
                    ' Messages queues its own OnModal for the message box, nested inside this
                    ' dialog's handler. The refused OK must leave FormMath open so the formula can
                    ' be corrected.
                    texts = Messages(Sub() form.ButtonOK.PerformClick(), 1)
                    stayed = form.Visible
                    form.TextFormula.Text = "x*2+1"
                    form.ButtonOK.PerformClick()
                End Sub)
        Dim formula = MathNumberReplaceSLFunction.SetParameter(Nothing)
        Assert.True(stayed)
        Assert.StartsWith("公式错误！", texts.Single)
        ' The error text names the unknown identifier y as a separate word.
        Assert.Matches("\Wy\W", texts.Single)
        Assert.Equal("x*2+1", formula)
        ' The formula "x*2+1" applied to "12" gives 12*2+1 = 25.
        Assert.Equal("25", New MathNumberReplaceSLFunction(formula, Nothing).HandlingFunction_Replace("12"))

        OnModal(Sub(f) f.Close())
        ' Closing the form without OK gives "exit".
        Assert.Equal("exit", MathNumReplaceSLFunction.SetParameter(formula))
    End Sub

    <Fact>
    Public Sub FormScopeStrTakesItsFormulaFromFormMath()
        OnModal(Sub(f)
                    Dim form = DirectCast(f, FormScopeStr)
                    ' FormMath is opened from inside FormScopeStr, so its handler is queued before
                    ' the selection that opens it.
                    OnModal(Sub(math)
                                DirectCast(math, FormMath).TextFormula.Text = "x \ 2"
                                DirectCast(math, FormMath).ButtonOK.PerformClick()
                            End Sub)
                    form.ComboTo.SelectedIndex = 2
                    form.ButtonOK.PerformClick()
                End Sub)
        Dim range = ScopeStrReplaceSLFunction.SetParameter(Nothing)
        ' "x \ 2" is integer division. With eight input characters, 8 \ 2 = 4, which matches the
        ' four characters kept.
        Assert.Equal("abcd", New ScopeStrReplaceSLFunction(range, Nothing).HandlingFunction_Replace("abcdefgh"))
    End Sub

    <Fact>
    Public Sub FormComplementNeedsAFill()
        Dim texts As List(Of String) = Nothing
        OnModal(Sub(f)
                    Dim form = DirectCast(f, FormComplement)
                    form.UpDownCount.Value = 5
                    form.TextFill.Text = ""
                    ' An empty fill is refused with a message, and the form stays open, so the
                    ' second OK below still reaches it.
                    texts = Messages(Sub() form.ButtonOK.PerformClick(), 1)
                    form.TextFill.Text = "0"
                    form.ButtonOK.PerformClick()
                End Sub)
        Dim fill = CompleteNumberReplaceSLFunction.SetParameter(Nothing)
        Assert.Equal({"补位字符不能为空"}, texts)
        ' SetParameter returns the count and the fill character as strings.
        Assert.Equal({"5", "0"}, fill)
        ' "12" is padded on the left with "0" up to five characters.
        Assert.Equal("00012", New CompleteNumReplaceSLFunction(fill, Nothing).HandlingFunction_Replace("12"))

        Dim reopened As Decimal
        ' When reopened with the earlier result, the form shows the count 5 again. Closing it
        ' instead of pressing OK gives "exit".
        OnModal(Sub(f) reopened = DirectCast(f, FormComplement).UpDownCount.Value)
        Assert.Equal("exit", CompleteNumReplaceSLFunction.SetParameter(fill))
        Assert.Equal(5D, reopened)
    End Sub

    <Fact>
    Public Sub TextCompressFillsAnIndentWiderThanTheOriginal()
        ' A random folder under the temp path keeps runs apart. The Finally block removes the
        ' folder even when an assertion fails.
        Dim folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath, Path.GetRandomFileName)).FullName
        Try
            Dim file = Path.Combine(folder, "a.txt")
            For Each merge In {True, False}
                ' The file is rewritten on each pass because the previous pass changed it in
                ' place.
                IO.File.WriteAllText(file, "ab" & vbCrLf & " c")
                ' " c" has a one-space indent. With SpaceCount 4 it becomes four spaces, so the
                ' indent grows rather than shrinks. This holds whether HandleSpaceLine is True or
                ' False.
                Call New TXTCompressSLFunction(New TXTCompressInf With {.CheckSpace = True, .HandleStartSpace = True, .SpaceCount = 4, .HandleSpaceLine = merge, .KillMySelf = True}, Nothing).HandlingFunction_Content({file})
                Assert.Equal("ab" & vbCrLf & "    c", IO.File.ReadAllText(file))
            Next
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub FormPicWaterMarkReturnsATextMarkTheJobDraws()
        Dim texts As List(Of String) = Nothing
        OnModal(Sub(f)
                    Dim form = DirectCast(f, FormPicWaterMark)
                    ' Pressing OK with no mark text is refused with a message, and the form stays
                    ' open for the rest of the handler.
                    texts = Messages(Sub() form.ButtonOK.PerformClick(), 1)
                    form.TextMark.Text = "WM"
                    form.ComboLeft.SelectedIndex = 1
                    form.UpDownX.Value = 5
                    form.ButtonOK.PerformClick()
                End Sub)
        Dim inf = CType(PicWaterMarkSLFunction.SetParameter(Nothing), FormPicWaterMark.Inf)
        Assert.Equal({"水印文字不能为空！"}, texts)
        Assert.False(inf.IsPicMark)
        Dim str = CType(inf.Data, FormPicWaterMark.StrInf)
        Assert.False(str.IsCommonPos)
        Dim pos = CType(str.PosInf, FormPicWaterMark.StrCertainPos)
        ' Picking index 1 in ComboLeft sets Left to False. Y is never set here, so its value of 10
        ' is the one the form opens with.
        Assert.Equal({"WM", "False", "True", "5", "10"}, {pos.Text, pos.Left.ToString, pos.Top.ToString, pos.X.ToString, pos.Y.ToString})

        ' The mark lands 5 px from the right edge, 10 px from the top.
        Dim folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath, Path.GetRandomFileName)).FullName
        Try
            Dim file = Path.Combine(folder, "p.png")
            ' A plain white 200 by 80 picture makes any pixel with a red value below 128 count as
            ' drawn text.
            Using blank As New Bitmap(200, 80), g = Graphics.FromImage(blank)
                g.Clear(Color.White)
                blank.Save(file, Imaging.ImageFormat.Png)
            End Using
            Call New PicWaterMarkSLFunction(inf, Nothing).HandlingFunction_Content({file})
            ' The marked copy is saved beside the original as p0.png.
            Using marked As New Bitmap(Path.Combine(folder, "p0.png"))
                ' ink reports whether any pixel in columns x0 to x1-1 has a red value below 128,
                ' checking all 80 rows.
                Dim ink = Function(x0 As Integer, x1 As Integer) Enumerable.Range(x0, x1 - x0).Any(Function(x) Enumerable.Range(0, 80).Any(Function(y) marked.GetPixel(x, y).R < 128))
                ' The text must sit in the right half of the picture and leave the last four
                ' columns, 196 to 199, blank. This is consistent with the 5 px margin from the
                ' right edge.
                Assert.True(ink(100, 195))
                Assert.False(ink(0, 100))
                Assert.False(ink(196, 200))
            End Using
        Finally
            Directory.Delete(folder, True)
        End Try

        ' Closing the form without OK gives "exit".
        OnModal(Sub(f) f.Close())
        Assert.Equal("exit", PicWaterMarkSLFunction.SetParameter(inf))
    End Sub

    <Fact>
    Public Sub FormPicWaterMarkReopensPictureSlots()
        Dim pic As New Bitmap(8, 8)
        ' Only slot 5 is filled in the previous settings. Its position is x = 30, y = 20, and
        ' EnableXY is on.
        Dim previous As New FormPicWaterMark.Inf With {.IsPicMark = True, .KillMySelf = True, .Data = New FormPicWaterMark.PicInf With {
            .IsCommonPos = True, .Transparency = 40, .TransparentKey = Color.Red,
            .PosInf = New FormPicWaterMark.PicCommon With {.Pic5 = New FormPicWaterMark.PicCommonInf With {.Pic = pic, .EnableXY = True, .x = 30, .y = 20}}}}
        Dim shown As Object() = Nothing
        OnModal(Sub(f)
                    Dim form = DirectCast(f, FormPicWaterMark)
                    form.ComboSlot.SelectedIndex = 4
                    ' Index 4 selects slot 5. The form is expected to show it as checked, with the
                    ' same Bitmap, and with the value 30 in UpDownWidth.
                    shown = {form.CheckSlot.Checked, form.PictureMark.Image, form.UpDownWidth.Value}
                    ' Slot 左上 is taken into use with the same picture at its own size.
                    form.ComboSlot.SelectedIndex = 0
                    form.CheckSlot.Checked = True
                    ' With CheckSize off, the new slot is saved with EnableXY False.
                    form.CheckSize.Checked = False
                    form.ButtonOK.PerformClick()
                End Sub)
        Dim inf = CType(PicWaterMarkSLFunction.SetParameter(previous), FormPicWaterMark.Inf)
        Assert.Equal({True, pic, 30D}, shown)
        Assert.True(inf.IsPicMark AndAlso inf.KillMySelf)
        Dim picInf = CType(inf.Data, FormPicWaterMark.PicInf)
        Assert.Equal({"True", "40", Color.Red.ToArgb.ToString}, {picInf.IsCommonPos.ToString, picInf.Transparency.ToString, picInf.TransparentKey.ToArgb.ToString})
        Dim slots = CType(picInf.PosInf, FormPicWaterMark.PicCommon)
        ' Assert.Same shows that both slots hold the very Bitmap passed in, not a copy. Slot 5
        ' keeps its earlier settings unchanged.
        Assert.Same(pic, slots.Pic1.Pic)
        Assert.Same(pic, slots.Pic5.Pic)
        Assert.True(slots.Pic2 Is Nothing AndAlso slots.Pic3 Is Nothing AndAlso slots.Pic4 Is Nothing)
        Assert.False(slots.Pic1.EnableXY)
        Assert.Equal({True, 30, 20}, {slots.Pic5.EnableXY, slots.Pic5.x, slots.Pic5.y})
    End Sub

    <Fact>
    Public Sub FormScopeFileLengthReopensTheSizesItWasGiven()
        Dim shown As String() = Nothing
        OnModal(Sub(f)
                    Dim form = DirectCast(f, FormScopeFileLength)
                    ' The handler only reads the units shown, and OnModal closes the form
                    ' afterwards.
                    shown = {form.UpDownFrom.Value & form.ComboFrom.Text, form.UpDownTo.Value & form.ComboTo.Text}
                End Sub)
        ' 1500 bytes is no whole number of Kb, and 1024 Gb has no larger unit.
        Dim range = Choose9FileSLFunction.SetParameter(New Decimal() {1500, 1099511627776D})
        Assert.Equal({"1500B", "1024Gb"}, shown)
        ' Closing this form without OK returns the range it was given, unchanged, instead of
        ' "exit".
        Assert.Equal(New Decimal() {1500, 1099511627776D}, range)
    End Sub

    <Fact>
    Public Sub FormScopeDateHandsBackTheRangeOnClose()
        Dim shown As String = Nothing
        OnModal(Sub(f)
                    Dim form = DirectCast(f, FormScopeDate)
                    form.ComboType.SelectedIndex = 1
                    form.DateFrom.Value = #1/1/2020#
                    form.DateTo.Value = #12/31/2020 3:30:00 PM#
                    ' The shown text is read before the form closes, so it reflects the picker's
                    ' custom format.
                    shown = form.DateTo.Text
                End Sub)
        ' No OK is pressed. The close done by OnModal still returns the range, led by a DateTime
        ' of one tick.
        Dim range = Choose10FileSLFunction.SetParameter(Nothing)
        Assert.Equal("2020年12月31日 15时30分", shown)
        Assert.Equal({New DateTime(1), #1/1/2020#, #12/31/2020 3:30:00 PM#}, range)

        Dim folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath, Path.GetRandomFileName)).FullName
        Try
            Dim inside = Path.Combine(folder, "a"), outside = Path.Combine(folder, "b")
            ' The two files differ only in their last write time, one inside 2020 and one in 2021.
            ' That time is what the range is checked against here.
            File.WriteAllText(inside, "") : File.SetLastWriteTime(inside, #6/1/2020#)
            File.WriteAllText(outside, "") : File.SetLastWriteTime(outside, #6/1/2021#)
            Assert.Equal({True, False}, New Choose10FileSLFunction(range, Nothing).HandlingFunction_Choose({inside, outside}))
        Finally
            Directory.Delete(folder, True)
        End Try

        Dim reopened As Date
        OnModal(Sub(f) reopened = DirectCast(f, FormScopeDate).DateTo.Value)
        ' The folder variant opens the same FormScopeDate and shows the upper bound it was given.
        ' Its return value is not checked.
        Choose10FoldSLFunction.SetParameter(range)
        Assert.Equal(#12/31/2020 3:30:00 PM#, reopened)
    End Sub
End Class
