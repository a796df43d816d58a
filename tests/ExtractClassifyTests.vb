Imports System.IO
Imports System.Reflection
Imports SLBatchProcessingSystem
Imports Xunit

Public Class ExtractClassifyTests
    ''' <summary>
    ''' Opens FormMain on a new temp folder holding the given files (relative paths), listed as
    ''' the window lists them, every file checked.
    ''' </summary>
    Private Shared Function Open(ByRef Initial As FormInitial, ByVal Root As String, ParamArray Names As String()) As FormMain
        ' Each file's content is its own relative name, so an output file can later be traced back
        ' to its source.
        For Each Name In Names
            ' Names may hold a subfolder, which must exist before the file is written.
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(Root, Name)))
            File.WriteAllText(Path.Combine(Root, Name), Name)
        Next
        Dim Main = MainWindowListTests.Open(Root, Initial)
        ' Check turns on the list's checkboxes; every item is then ticked so the runs act on all
        ' files.
        Main.Check.Checked = True
        For Each Item As ListViewItem In Main.ListFiles.Items
            Item.Checked = True
        Next
        Return Main
    End Function

    ''' <summary>Presses OK on a preview that a worker thread shows, on that thread.</summary>
    Private Shared Sub PressOK(ByVal f As Form)
        ' Invoke runs the delegate on the thread that created the preview, which is the worker;
        ' closing it lets that worker's dialog call return.
        f.Invoke(Sub()
                     f.AcceptButton.PerformClick()
                     f.Close()
                 End Sub)
    End Sub

    Private Shared Sub Click(ByVal Link As LinkLabel)
        ' OnLinkClicked is protected, so reflection raises LinkClicked as a click would, with the
        ' label's first link.
        Link.GetType.GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Link, {New LinkLabelLinkClickedEventArgs(Link.Links(0))})
    End Sub

    ''' <summary>Clicks the link and waits until the run it starts gives the window back.</summary>
    Private Shared Sub RunLink(ByVal Main As FormMain, ByVal Link As LinkLabel)
        Click(Link)
        ' The run is over once LinkClassify is enabled again; Pump gives up after about five
        ' seconds.
        MainProgramTests.Pump(Function() Main.LinkClassify.Enabled)
    End Sub

    <Fact>
    Public Sub ExtractToKeepsTheSeparatorsTypedAndRefusesQuestionMark()
        Dim Initial As FormInitial = Nothing
        Dim Main = MainProgramTests.StartMain(Initial)
        Try
            Dim Combo As ComboBox = Main.LimitComboExtractTo
            ' WndProc is protected; each character is fed as a WM_CHAR (0x102) message, the path
            ' typed keys take, so no keyboard focus is needed. The '?' is refused while both
            ' separators stay.
            Dim WndProc = GetType(ComboBox).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance)
            Combo.Text = ""
            For Each c In "D:\o/t?"
                WndProc.Invoke(Combo, {Message.Create(Combo.Handle, &H102, New IntPtr(AscW(c)), IntPtr.Zero)})
            Next
            Assert.Equal("D:\o/t", Combo.Text)
        Finally
            Main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ExtractNamesTheFilesAfterTheirFolders()
        Dim Root = Path.Combine(Path.GetTempPath, "sl_extract_" & Guid.NewGuid.ToString("N"))
        Dim Initial As FormInitial = Nothing
        Dim Main = Open(Initial, Root, "A/1.txt", "B/2.txt")
        Try
            Directory.CreateDirectory(Path.Combine(Root, "out"))
            Main.ComboListExtract.Lines(0).Combos(0).SelectedIndex = 1
            Main.LimitComboExtractTo.SelectedIndex = -1
            Main.LimitComboExtractTo.Text = Path.Combine(Root, "out")
            Main.ComboExtractAction.SelectedIndex = 1
            ' The handler is registered before the click, since the preview appears during the
            ' run.
            OnModal(AddressOf PressOK)
            RunLink(Main, Main.LinkExtractTo)
            ' Each output is named after its source's folder, and A holds the text of A/1.txt.
            Assert.Equal({"A", "B"}, Directory.GetFiles(Path.Combine(Root, "out")).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
            Assert.Equal("A/1.txt", File.ReadAllText(Path.Combine(Root, "out", "A")))
        Finally
            Main.Close()
            Directory.Delete(Root, True)
        End Try
    End Sub

    <Fact>
    Public Sub DateClassifyGroupsFilesThatShareATime()
        Dim Root = Path.Combine(Path.GetTempPath, "sl_date_" & Guid.NewGuid.ToString("N"))
        Dim Initial As FormInitial = Nothing
        Dim Main = Open(Initial, Root, "a.txt", "b.txt", "c.txt", "d.txt", "e.txt")
        Try
            ' a and b share 10:00, c and d follow a minute apart, and e is a day later; the
            ' preview is expected to put a to d in one group and e alone.
            For Each T In {("a", #1/1/2020 10:00:00 AM#), ("b", #1/1/2020 10:00:00 AM#), ("c", #1/1/2020 10:01:00 AM#), ("d", #1/1/2020 10:02:00 AM#), ("e", #1/2/2020 10:00:00 AM#)}
                File.SetLastWriteTime(Path.Combine(Root, T.Item1 & ".txt"), T.Item2)
            Next
            Main.ComboClassifyType2.SelectedIndex = 1
            Main.ComboListClassify.Lines(0).Combos(0).SelectedIndex = 1
            Main.ComboListClassify.Lines(1).Combos(0).Text = "组"
            Dim Groups As New List(Of String)
            ' Each child of the preview's root is a group; its leaves' first letters, sorted and
            ' joined, give strings such as "abcd".
            OnModal(Sub(f) Groups.AddRange(CType(f, FormClassifyInf).TreeInf.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) String.Concat(n.Nodes.Cast(Of TreeNode).Select(Function(c) c.Text(0)).OrderBy(Function(c) c)))))
            RunLink(Main, Main.LinkClassify)
            Assert.Equal({"abcd", "e"}, Groups)
        Finally
            Main.Close()
            Directory.Delete(Root, True)
        End Try
    End Sub

    <Fact>
    Public Sub SmartClassifyCountsTheItemsItTakes()
        Dim Root = Path.Combine(Path.GetTempPath, "sl_one_" & Guid.NewGuid.ToString("N"))
        Dim Initial As FormInitial = Nothing
        Dim Main = Open(Initial, Root, "A/a.txt", "B/b.txt", "C/c.txt")
        Try
            Main.RadioFolder.Checked = True
            ' Switching to folders relists through BackFile; wait until it is idle and lists the
            ' three folders.
            MainProgramTests.Pump(Function() Not Main.BackFile.IsBusy AndAlso Main.ListFiles.Items.Count = 3)
            ' Three folders selected, of which only A is ticked: with checkboxes shown, one is too few.
            For Each Item As ListViewItem In Main.ListFiles.Items
                Item.Selected = True
                Item.Checked = Item.Text = "A"
            Next
            Main.ComboClassifyType2.SelectedIndex = 1
            Main.ComboListClassify.Lines(1).Combos(0).Text = "组"
            ' Messages collects the message-box texts of the action; the one expected says too few
            ' items are selected to classify.
            Assert.Equal({"选定的文件（夹）个数过少，无法进行分类！"}, Messages(Sub() RunLink(Main, Main.LinkClassify), 1))
            ' Without checkboxes the three selected folders are taken.
            Main.Check.Checked = False
            Dim Leaves = 0
            OnModal(Sub(f) Leaves = CType(f, FormClassifyInf).TreeInf.Nodes(0).Nodes.Cast(Of TreeNode).Sum(Function(n) n.Nodes.Count))
            RunLink(Main, Main.LinkClassify)
            ' Each of the three folders appears as one leaf in the preview tree.
            Assert.Equal(3, Leaves)
        Finally
            ' A run that never gave the window back leaves the wait picture up, and Close would ask.
            Main.PictureWait.Visible = False : Main.Close()
            Directory.Delete(Root, True)
        End Try
    End Sub

    <Fact>
    Public Sub ClassifyPreviewOpensEveryTime()
        Dim Root = Path.Combine(Path.GetTempPath, "sl_preview_" & Guid.NewGuid.ToString("N"))
        Dim Initial As FormInitial = Nothing
        Dim Main = Open(Initial, Root, "a.txt", "b.txt", "c.txt")
        Try
            Main.ComboListClassify.Lines(1).Combos(0).Text = "组"
            Dim Opened As New List(Of Integer), Clicks = 0
            ' The window's own message loop runs meanwhile, as in the program: the preview is
            ' built while that loop waits for X events.
            Dim Tick As New Timer With {.Interval = 100}
            AddHandler Tick.Tick, Sub()
                                      ' A tick during a run does nothing; the next click waits
                                      ' until the link is enabled again.
                                      If Not Main.LinkClassify.Enabled Then Return
                                      If Clicks = 10 Then Tick.Stop() : Application.ExitThread() : Return
                                      Clicks += 1
                                      ' A handler is registered per click, so each preview records
                                      ' how many files its first group holds; the handler only
                                      ' records and presses nothing.
                                      OnModal(Sub(f) Opened.Add(CType(f, FormClassifyInf).TreeInf.Nodes(0).Nodes(0).Nodes.Count))
                                      Click(Main.LinkClassify)
                                  End Sub
            Tick.Start()
            Application.Run()
            Tick.Dispose()
            ' All ten previews show the three files, and with none confirmed no 组 folder was made.
            Assert.Equal(Enumerable.Repeat(3, 10), Opened)
            Assert.False(Directory.Exists(Path.Combine(Root, "组")))
        Finally
            Main.Close()
            Directory.Delete(Root, True)
        End Try
    End Sub
End Class
