Imports System.IO
Imports System.Reflection
Imports SLBatchProcessingSystem
Imports ValvoNia
Imports Xunit
Imports MainChooseData = SLBatchProcessingSystem.ModuleInitial.ChooseData

''' <summary>
''' Jobs of the main window, each run in FormMain (or its plug-in dialog) as the program runs it.
''' </summary>
Public Class JobSlipTests
    Implements IDisposable

    Private ReadOnly Root As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath, Path.GetRandomFileName)).FullName
    Private Initial As FormInitial
    Private Main As FormMain

    Public Sub Dispose() Implements IDisposable.Dispose
        ' A test that fails mid-job leaves the wait picture up, and Close would then ask to confirm.
        If Main IsNot Nothing Then Main.PictureWait.Visible = False : Main.Close()
        Directory.Delete(Root, True)
    End Sub

    ''' <summary>Starts the program on a folder holding the given files, all ticked.</summary>
    Private Sub Open(ParamArray Names As String())
        For Each Name In Names
            File.WriteAllText(Path.Combine(Root, Name), "")
        Next
        Main = MainWindowListTests.Open(Root, Initial)
        Click(Main.LinkAll)
    End Sub

    Private Shared Sub Click(Link As LinkLabel)
        GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Link, {New LinkLabelLinkClickedEventArgs(Nothing)})
    End Sub

    Private Function Ticked() As String()
        Return Main.ListFiles.CheckedItems.Cast(Of ListViewItem).Select(Function(i) i.Text).OrderBy(Function(n) n, StringComparer.Ordinal).ToArray
    End Function

    <Fact>
    Public Sub AndFilterOnTheExtensionSkipsANameWithoutOne()
        Open("a.txt", "b.txt", "Makefile", "c.log")
        Dim Line = Main.ComboListCommon.Lines(0)
        Line.Combos(0).SelectedItem = "扩展名"
        OnModal(Sub(f)
                    Dim Form = DirectCast(f, IncludeChoose)
                    Form.ComboListChoose.Lines(0).Combos(0).Text = "txt"
                    Form.ButtonOK.PerformClick()
                End Sub)
        Line.Combos(1).SelectedItem = "含有（并和）"
        Click(Main.LinkChooseCommon)
        MainProgramTests.Pump(Function() Main.ListFiles.Enabled)
        Assert.True(Main.ListFiles.Enabled)
        Assert.Equal({"a.txt", "b.txt"}, Ticked)
    End Sub

    <Fact>
    Public Sub ReplaceListsBeginWithTheirPlaceholderSoClassifyByNameWorksAtOnce()
        Open("a.txt", "b.txt", "c.txt")
        Assert.Equal({"全名", "汉字", "数字", "字母", "句子", "数", "单词"},
                     {ReplaceFunctions0, ReplaceFunctions1, ReplaceFunctions2, ReplaceFunctions3, ReplaceFunctions4, ReplaceFunctions5, ReplaceFunctions6}.Select(Function(l) l(0).FunctionName))
        Main.ComboClassifyType2.SelectedItem = "文件名"
        Click(Main.LinkClassify)
        ' The preview is shown on the worker thread; OK is pressed on that thread.
        Dim Preview As FormClassifyInf = Nothing
        For i = 1 To 250
            Preview = Application.OpenForms.OfType(Of FormClassifyInf).FirstOrDefault
            If Preview IsNot Nothing AndAlso Preview.Visible Then Exit For
            Threading.Thread.Sleep(20)
        Next
        Preview.Invoke(Sub() Preview.ButtonOK.PerformClick())
        MainProgramTests.Pump(Function() Main.ListFiles.Enabled)
        For Each Name In {"a", "b", "c"}
            Assert.True(File.Exists(Path.Combine(Root, Name, Name & ".txt")), Name)
        Next
    End Sub

    <Fact>
    Public Sub ReplaceWithAFailingCalculationShowsTheCompilerAndLeavesTheWindowUsable()
        Open("a12.txt")
        Main.ComboListReplace.Lines(0).Combos(1).SelectedItem = "数" & Chr(1)
        Dim Kind = Main.ComboListReplace.Lines(1).Combos(0)
        Assert.Equal("数" & Chr(1), Kind.SelectedItem)
        ' The placeholder keeps the numbers as they are.
        Click(Main.LinkReplaceReplace)
        MainProgramTests.Pump(Function() Main.ListFiles.Enabled)
        Assert.True(Main.ListFiles.Enabled)
        Assert.Equal({"a12.txt"}, Ticked)
        ' A saved formula that no longer compiles; its dialog, opened with it, is cancelled.
        Dim Calculate = MainProgramTests.Items(Kind).ToList.IndexOf("计算" & Chr(1))
        Kind.Tag = New MainChooseData With {.Index = Calculate, .Data = "x * y"}
        OnModal(Sub(f) f.Close())
        Kind.SelectedIndex = Calculate
        Dim Texts = Messages(Sub() Click(Main.LinkReplaceReplace), 1)
        Assert.Matches("\Wy\W", Texts.Single)
        Assert.True(Main.ListFiles.Enabled)
        ' One that fails on the worker thread for 12: its message comes and the name stays whole.
        Kind.Tag = New MainChooseData With {.Index = Calculate, .Data = "x \ (x - 12)"}
        Texts = Messages(Sub() Click(Main.LinkReplaceReplace), 1)
        MainProgramTests.Pump(Function() Main.ListFiles.Enabled AndAlso Texts.Count = 1)
        Assert.Contains("执行应用模块", Texts.Single)
        Assert.Equal({"a12.txt"}, Ticked)
        ' In 文件名, 字符（范围） up to x \ (x - 3) fails on the three letters of "a12" on the worker
        ' thread: its message comes and the name stays.
        Main.ComboListReplace.Lines(0).Combos(1).SelectedItem = "文件名" & Chr(1)
        OnModal(Sub(f)
                    Dim Form = DirectCast(f, FormScopeStr)
                    OnModal(Sub(math)
                                DirectCast(math, FormMath).TextFormula.Text = "x \ (x - 3)"
                                DirectCast(math, FormMath).ButtonOK.PerformClick()
                            End Sub)
                    Form.ComboTo.SelectedIndex = 2
                    Form.ButtonOK.PerformClick()
                End Sub)
        Main.ComboListReplace.Lines(1).Combos(0).SelectedItem = "字符（范围）" & Chr(1)
        Texts = Messages(Sub() Click(Main.LinkReplaceReplace), 1)
        MainProgramTests.Pump(Function() Main.ListFiles.Enabled AndAlso Texts.Count = 1)
        Assert.Contains("执行应用模块", Texts.Single)
        Assert.Equal({"a12.txt"}, Ticked)
    End Sub

    <Fact>
    Public Sub APreviewWhoseFunctionFailsKeepsTheNames()
        Open("a.mp3")
        OnModal(Sub(f) DirectCast(f, FormMP3Tag).ButtonOK.PerformClick())
        Main.ComboListCommon.Lines(1).Combos(0).SelectedItem = "MP3信息"
        ' An empty a.mp3 has no tag to read.
        Dim Texts = Messages(Sub() Click(Main.LinkChangeCommon), 1)
        MainProgramTests.Pump(Function() Main.ListFiles.Enabled AndAlso Texts.Count = 1)
        Assert.Contains("执行应用模块", Texts.Single)
        Assert.Equal({"a.mp3"}, Ticked)
    End Sub

    <Fact>
    Public Sub SavingNamesRefusesCaseTwinsAndGivesTheWindowBackWhenNothingOrAFailedMove()
        Open("a.txt", "A.txt", "b.txt")
        Dim Save = Sub() GetType(Button).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main.ButtonSaveChange, {EventArgs.Empty})
        ' 该文件名 keeps each name, and a.txt and A.txt are one name on Windows.
        Click(Main.LinkChangeCommon)
        MainProgramTests.Pump(Function() Main.ButtonSaveChange.Enabled)
        Assert.Contains("重复", Messages(Save, 1).Single)
        ' Nothing ticked: the rename, once confirmed, has nothing to move.
        For Each Item As ListViewItem In Main.ListFiles.Items
            Item.Checked = False
        Next
        Messages(Save, 1)
        MainProgramTests.Pump(Function() Main.ListFiles.Enabled)
        Assert.True(Main.ListFiles.Enabled)
        ' a.txt alone onto b.txt, which is there: the move fails and a.txt comes back.
        Main.ListFiles.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "a.txt").Checked = True
        Dim Name = Main.ComboListCommon.Lines(1).Combos(0)
        Name.SelectedIndex = -1 : Name.Text = "b.txt"
        Click(Main.LinkChangeCommon)
        MainProgramTests.Pump(Function() Main.ButtonSaveChange.Enabled)
        Dim Texts = Messages(Save, 2)
        MainProgramTests.Pump(Function() Main.ListFiles.Enabled AndAlso Texts.Count = 2)
        Assert.True(Main.ListFiles.Enabled)
        Assert.Equal({"A.txt", "a.txt", "b.txt"}, Directory.GetFiles(Root).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(n) n, StringComparer.Ordinal))
    End Sub

    <Fact>
    Public Sub TextCompressSettingsComeBackUnchanged()
        OnModal(Sub(f)
                    Dim Form = DirectCast(f, FormTXTCompressInf)
                    Form.CheckRedundance.Checked = True
                    Form.CheckSpace.Checked = False
                    Form.ButtonOK.PerformClick()
                End Sub)
        Dim Saved = TXTCompressSLFunction.SetParameter(Nothing)
        OnModal(Sub(f) DirectCast(f, FormTXTCompressInf).ButtonOK.PerformClick())
        Assert.Equal(Saved, TXTCompressSLFunction.SetParameter(Saved))
        Assert.False(CBool(Saved.GetType.GetField("CheckSpace").GetValue(Saved)))
    End Sub
End Class
