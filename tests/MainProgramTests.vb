Imports System.IO
Imports System.Reflection
Imports SLBasicFunction
Imports SLBatchProcessingSystem
Imports Xunit

Public Class MainProgramTests
    ''' <summary>
    ''' Starts the program as My.Application does: FormInitial loads the plug-ins beside the exe
    ''' (tests/bin, where ValvoNia is copied) and opens FormMain.
    ''' </summary>
    Friend Shared Function StartMain(ByRef Initial As FormInitial) As FormMain
        ' FormInitial is shown and opens FormMain itself; the loop pumps messages until that
        ' window exists and both its listing workers are idle, and after 250 rounds of 20 ms it
        ' throws.
        Initial = New FormInitial
        Initial.Show()
        For i = 1 To 250
            Application.DoEvents()
            Dim Main = Application.OpenForms.OfType(Of FormMain).FirstOrDefault
            If Main IsNot Nothing AndAlso Not Main.BackFile.IsBusy AndAlso Not Main.BackFolder.IsBusy Then Return Main
            Threading.Thread.Sleep(20)
        Next
        Throw New TimeoutException("FormMain did not open")
    End Function

    ''' <summary>
    ''' Up to 250 rounds of DoEvents and a 20 ms sleep, about five seconds; it returns quietly on
    ''' timeout, so callers assert the condition themselves.
    ''' </summary>
    Friend Shared Sub Pump(ByVal Done As Func(Of Boolean))
        For i = 1 To 250
            Application.DoEvents()
            If Done() Then Exit For
            Threading.Thread.Sleep(20)
        Next
        ' One more round lets handlers queued by the last change run before the caller checks.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Each item becomes text through CStr, so tests can compare item lists as string arrays.
    ''' </summary>
    Friend Shared Function Items(ByVal Combo As Object) As String()
        Return CType(Combo, ComboBox).Items.Cast(Of Object).Select(Function(o) CStr(o)).ToArray
    End Function

    Private Shared Function Data(ByVal FunctionType As Type) As FunctionData
        Return New FunctionData(FunctionType)
    End Function

    <Fact>
    Public Sub StartFillsEveryTabFromThePluginsAndClosingEndsIt()
        Dim Initial As FormInitial = Nothing
        Dim Main = StartMain(Initial)
        Try
            ' The shared ForbiddenString holds at least the backslash and the bar.
            Assert.Contains("\"c, ForbiddenString)
            Assert.Contains("|"c, ForbiddenString)
            Dim Range = Items(Main.ComboListCommon.Lines(0).Combos(0))
            ' Each combo checked here begins with a built-in entry such as 全名, 全部 or 该文件名, with
            ' the plug-ins' entries after it.
            Assert.Equal("全名", Range(0))
            Assert.Contains("文件名", Range)
            Dim Choose = Items(Main.ComboListCommon.Lines(0).Combos(1))
            Assert.Equal("全部", Choose(0))
            Assert.Contains("正则表达式", Choose)
            Dim Common = Items(Main.ComboListCommon.Lines(1).Combos(0))
            Assert.Equal("该文件名", Common(0))
            Assert.Contains("序号", Common)
            Assert.Equal("全名", Items(Main.ComboListReplace.Lines(0).Combos(0))(0))
            Assert.Equal("全部", Items(Main.ComboExtractChoose)(0))
            Assert.Contains("正则表达式", Items(Main.ComboExtractChoose))
            ' Four built-in classify kinds come first, then the range entries, starting with 全名.
            Assert.Equal({"筛选分类", "日期智能分类", "大小智能分类", "名称长度智能分类", "全名"}, Items(Main.ComboClassifyType2).Take(5))
            Assert.Contains("文件名", Items(Main.ComboClassifyType2))
            Assert.Contains("图像处理", Items(Main.ComboContentFunctions))
            Assert.Contains("文字处理", Items(Main.ComboContentFunctions))
            Assert.Equal("全部", Items(Main.ComboContentChoose)(0))
            Main.ComboContentFunctions.SelectedItem = "文字处理"
            ' Choosing a content group fills ListContentFuntions with that group's modules.
            Assert.Contains("文本合并", Main.ListContentFuntions.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
        Finally
            Main.Close()
        End Try
        ' Closing FormMain is expected to dispose FormInitial as well, in a later turn of the
        ' message loop, hence the Pump.
        Pump(Function() Initial.IsDisposed)
        Assert.True(Initial.IsDisposed)
    End Sub

    <Fact>
    Public Sub TheWindowListsAFoldersFilesAndFoldersWithSizes()
        Dim Root = Path.Combine(Path.GetTempPath, "sl_main_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Path.Combine(Root, "子目录"))
        ' 2048 zero bytes show as 2Kb and 100 as 100B, by TransformLength's rules.
        File.WriteAllBytes(Path.Combine(Root, "汉字.txt"), New Byte(2047) {})
        File.WriteAllBytes(Path.Combine(Root, "b.bin"), New Byte(99) {})
        Dim Initial As FormInitial = Nothing
        Dim Main = StartMain(Initial)
        Try
            ' Both calls start background listings; the Pump waits until the two workers are idle.
            ReFreshFolders(Main, Root)
            ReFreshList(Main, Root)
            Pump(Function() Not Main.BackFile.IsBusy AndAlso Not Main.BackFolder.IsBusy)
            ' Ordinal sorting puts b.bin before the Chinese name, whose code points are higher.
            Dim Files = Main.ListFiles.Items.Cast(Of ListViewItem).OrderBy(Function(i) i.Text, StringComparer.Ordinal).Select(Function(i) i.Text & " " & i.SubItems(1).Text)
            Assert.Equal({"b.bin 100B", "汉字.txt 2Kb"}, Files)
            Assert.Equal({"子目录"}, Main.ListFolder.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
            ' In folder mode BackFile relists the file list with the subfolder.
            Main.RadioFolder.Checked = True
            Pump(Function() Not Main.BackFile.IsBusy)
            Assert.Equal({"子目录"}, Main.ListFiles.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
        Finally
            Main.Close()
            Directory.Delete(Root, True)
        End Try
    End Sub

    <Fact>
    Public Sub FunctionWorkerRunsThePluginsOfEachHandleType()
        Dim Dir = Path.Combine(Path.GetTempPath, "sl_worker_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Dir)
        Try
            ' Read as start and length, {1, 1} is the a of a.txt, where the range placeholder in
            ' the next test gives {1, 5}, all five characters.
            Assert.Equal({1, 1}, New FunctionWorker(Data(GetType(ValvoNia.FileNameRangeSLFunction)), Nothing, Nothing).DoWork("a.txt"))
            ' The second argument carries the plug-in's settings, here a regular expression.
            Dim Regex As New FunctionWorker(Data(GetType(ValvoNia.Choose7SLFunction)), "^a", Nothing)
            Assert.Equal({True, False}, {Regex.DoWork("abc"), Regex.DoWork("bca")})
            Dim Small = Path.Combine(Dir, "small"), Large = Path.Combine(Dir, "large")
            File.WriteAllBytes(Small, New Byte(9) {})
            File.WriteAllBytes(Large, New Byte(99) {})
            Dim Sizes As New FunctionWorker(Data(GetType(ValvoNia.Choose9FileSLFunction)), New Decimal() {0, 50}, Nothing)
            ' With {0, 50} the 10-byte file passes and the 100-byte one does not; the files arrive
            ' as one string array.
            Assert.Equal({True, False}, Sizes.DoWork(New Object() {New String() {Small, Large}}))
            ' One plug-in instance serves every call, so 序号 counts on.
            Dim Index As New FunctionWorker(Data(GetType(ValvoNia.IndexCommonSLFunction)), New String() {"0", "3", "0"}, Nothing)
            ' Settings {"0", "3", "0"} give three-digit numbers from 000, one more per call.
            Assert.Equal({"000", "001"}, {Index.DoWork(New Object() {Small}), Index.DoWork(New Object() {Large})})
            Assert.Equal("a", New FunctionWorker(Data(GetType(ValvoNia.SimplifyLetterReplaceSLFunction)), Nothing, Nothing).DoWork("A"))
            ' The plug-in's own error reaches the caller's Try block.
            Assert.Throws(Of ArgumentException)(Function() New FunctionWorker(Data(GetType(ValvoNia.Choose7SLFunction)), "(", Nothing))
        Finally
            Directory.Delete(Dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub PlaceholdersTakeTheWholeNameAndEveryFile()
        ' Placeholders: the range covers the whole name, start 1 length 5; the choose returns True
        ' for a.txt and Choose1's worker True for each path; the common returns the file name of a
        ' path; the replace returns its input.
        Assert.Equal({1, 5}, New FunctionWorker(FunctionData.GetNullRangeFunction, Nothing, Nothing).DoWork("a.txt"))
        Assert.Equal(True, New FunctionWorker(FunctionData.GetNullChooseFunction, Nothing, Nothing).DoWork("a.txt"))
        Assert.Equal({True, True}, FunctionWorker.GetNullChoose1Worker.DoWork(New Object() {New String() {"/x/a", "/x/b"}}))
        Assert.Equal("a.txt", New FunctionWorker(FunctionData.GetNullCommonFunction, Nothing, Nothing).DoWork(New Object() {"/x/y/a.txt"}))
        Assert.Equal("ab", New FunctionWorker(FunctionData.GetNullReplaceFunction("原样"), Nothing, Nothing).DoWork("ab"))
    End Sub

    <Fact>
    Public Sub ContentProgressReachesTheWindowAndAnsiIsCodePage936()
        Dim Dir = Path.Combine(Path.GetTempPath, "sl_content_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Dir)
        Dim Names = {Path.Combine(Dir, "1.txt"), Path.Combine(Dir, "2.txt")}
        ' The same text as code-page 936 bytes, which the ANSI conversion below must reproduce.
        Dim Gb2312 = Text.Encoding.GetEncoding(936).GetBytes("第一章")
        File.WriteAllBytes(Names(0), Gb2312)
        File.WriteAllText(Names(1), "第一章", Text.Encoding.Unicode)
        Dim Initial As FormInitial = Nothing
        Dim Main = StartMain(Initial)
        Try
            ' ReportProgress is private to ModuleContent; binding it to the callback type makes
            ' the worker report to the window as the program's runs do.
            Dim Report = CType([Delegate].CreateDelegate(GetType(FunctionExWorker.ReportProgressCallBack),
                GetType(FormMain).Assembly.GetType("SLBatchProcessingSystem.ModuleContent").GetMethod("ReportProgress", BindingFlags.NonPublic Or BindingFlags.Static)), FunctionExWorker.ReportProgressCallBack)
            Dim Convert As New FunctionEXData(GetType(ValvoNia.TXTConvertSLFunction))
            Assert.Equal({"txt"}, Convert.ExtensionName)
            ' ConvertInf 3 is expected to rewrite the file as UTF-8 with a byte-order mark.
            Dim Worker As New FunctionExWorker(Convert, New ValvoNia.TXTConvertInf With {.ConvertInf = 3, .KillMySelf = True}, Nothing, Main, Report)
            ' The work runs on a pool thread, so progress must cross to the UI thread; Pump keeps
            ' this thread's loop turning until the label reads 100%.
            Dim Work = Threading.Tasks.Task.Run(Sub() Worker.DoWork(New Object() {Names.Take(1).ToArray}))
            Pump(Function() Work.IsCompleted AndAlso Main.LabelContentProgress.Text = "100%")
            Work.Wait()
            Assert.Equal("100%", Main.LabelContentProgress.Text)
            Assert.Equal("正在处理：" & Names(0), Main.LabelContentProgressText.Text)
            Assert.Equal(New Byte() {&HEF, &HBB, &HBF}.Concat(Text.Encoding.UTF8.GetBytes("第一章")), File.ReadAllBytes(Names(0)))
            ' A UTF-16 file converted to ANSI.
            Call New FunctionExWorker(Convert, New ValvoNia.TXTConvertInf With {.ConvertInf = 0, .KillMySelf = True}, Nothing, Main, Report).DoWork(New Object() {Names.Skip(1).ToArray})
            Assert.Equal(Gb2312, File.ReadAllBytes(Names(1)))
        Finally
            Main.Close()
            Directory.Delete(Dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub ContentModulesThatCannotRunLeaveTheWindowUsable()
        Dim Initial As FormInitial = Nothing
        Dim Main = StartMain(Initial)
        Try
            ' Opening the window refreshed the content tab with no module row selected.
            Assert.False(ContentCheck)
            Main.TabFunction.SelectedTab = Main.TabContent
            Main.ComboContentFunctions.SelectedItem = "文字处理"
            Dim Item = Main.ListContentFuntions.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "文本编码转换")
            Item.Selected = True
            ' Settings of a type the module cannot take.
            Item.Tag = New ChooseData With {.Index = Item.Index, .Data = "UTF-8"}
            Assert.Single(Messages(Sub() DoWork_Content(Main), 1))
            Assert.True(Main.ListFiles.Enabled)
            Assert.False(Main.PictureWait.Visible)
            ' A module with no target.
            ContentFunctions.Add("无目标", New List(Of FunctionEXData) From {New FunctionEXData(GetType(ValvoNia.TXTConvertSLFunction)) With {.HandleTarget = -1}})
            Main.ComboContentFunctions.Items.Add("无目标")
            Main.ComboContentFunctions.SelectedItem = "无目标"
            Main.ListContentFuntions.Items(0).Selected = True
            Assert.False(Main.LinkContentRun.Enabled)
            Assert.False(Main.ComboContentRange.Enabled)
        Finally
            ' ContentFunctions is shared module state, so the extra group is removed even if an
            ' assertion failed.
            ContentFunctions.Remove("无目标")
            Main.PictureWait.Visible = False
            Main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ClassifyByARangeCancelledGoesBackToTheFilterLayout()
        Dim Initial As FormInitial = Nothing
        Dim Main = StartMain(Initial)
        Try
            OnModal(Sub(f) f.Close())
            Main.ComboClassifyType2.SelectedItem = "字符（范围）"
            Assert.Equal(0, Main.ComboClassifyType2.SelectedIndex)
            Assert.Equal("全部", Items(Main.ComboListClassify.Lines(0).Combos(0))(0))
            Assert.Equal(1, Main.ComboListClassify.Lines(2).ComboCount)
        Finally
            Main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ExtractRangeAsksForOneFloor()
        Dim Initial As FormInitial = Nothing
        Dim Main = StartMain(Initial)
        Try
            ' The dialog's position becomes Tag.Data as a Decimal, the type of UpDown.Value, with
            ' Tag.Index the chosen item.
            OnModal(Sub(f) CType(f, FormFloorPos).UpDownPos.Value = 3)
            Main.ComboExtractRange.SelectedIndex = 2
            Dim Tag As ChooseData = Main.ComboExtractRange.Tag
            Assert.Equal(2, Tag.Index)
            Assert.Equal(3D, Tag.Data)
        Finally
            Main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ComparersSortByTextAndByTheBytesASizeStandsFor()
        ' The sizes read 2Kb, 512B and 1.5Mb: 1572864 is 1.5 × 1048576.
        Dim Rows = {({"b", BasicFunction.TransformLength(2048)}), ({"c", BasicFunction.TransformLength(512)}), ({"a", BasicFunction.TransformLength(1572864)})}
        Dim Sort = Function(Sorter As IComparer) Rows.Select(Function(r) New ListViewItem(r)).OrderBy(Function(i) i, Comparer(Of ListViewItem).Create(Function(x, y) Sorter.Compare(x, y))).Select(Function(i) i.Text).ToArray
        Assert.Equal({"a", "b", "c"}, Sort(New ListViewSubItemComparerText With {._Order = SortOrder.Ascending}))
        Assert.Equal({"c", "b", "a"}, Sort(New ListViewSubItemComparerText With {._Order = SortOrder.Descending}))
        ' The length comparer orders by bytes, not text: 512B < 2Kb < 1.5Mb gives c, b, a, which a
        ' text sort of the sizes would not.
        Assert.Equal({"c", "b", "a"}, Sort(New ListViewSubItemComparerFileLength With {._Order = SortOrder.Ascending}))
        Assert.Equal({"a", "b", "c"}, Sort(New ListViewSubItemComparerFileLength With {._Order = SortOrder.Descending}))
    End Sub

    <Fact>
    Public Sub GetMAndGetPCutOnBothSeparators()
        ' With "\" a slash cuts too, and the last of either counts: "C:\a/b\c.txt" splits before
        ' c.txt.
        Assert.Equal("12.txt", BasicFunction.GetM("/tmp/p/12.txt", "\"))
        Assert.Equal("/tmp/p", BasicFunction.GetP("/tmp/p/12.txt", "\"))
        Assert.Equal("c.txt", BasicFunction.GetM("C:\a/b\c.txt", "\"))
        Assert.Equal("C:\a/b", BasicFunction.GetP("C:\a/b\c.txt", "\"))
        ' Only "\" gains "/" as a second separator.
        Assert.Equal("txt", BasicFunction.GetM("x/y.txt", "."))
        Assert.Equal("x/y", BasicFunction.GetP("x/y.txt", "."))
    End Sub
End Class
