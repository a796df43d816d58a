Imports System.IO
Imports System.Reflection
Imports SLBatchProcessingSystem
Imports Xunit

Public Class MainWindowListTests
    ''' <summary>Raises a control's event as Windows Forms does, through its protected On... method.</summary>
    Private Shared Sub Raise(ByVal Target As Control, ByVal Name As String, ByVal Args As EventArgs)
        ' GetMethod looks up the protected instance method by name, and Invoke passes Args as its
        ' single argument. Name must therefore be an On... method that takes one EventArgs. A
        ' misspelt name makes GetMethod return Nothing, so the call fails there instead of
        ' silently raising nothing.
        Target.GetType.GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Target, {Args})
    End Sub

    Private Shared Function Rows(ByVal List As ListView) As String()
        ' Each row becomes Text=Tag, for example "a3=" & Root & "/a3". The rows are sorted
        ' ordinally, so comparisons with expected arrays do not depend on the order in which the
        ' list shows its items.
        Return List.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "=" & CStr(i.Tag)).OrderBy(Function(s) s, StringComparer.Ordinal).ToArray
    End Function

    ''' <summary>Starts the program as MainProgramTests.StartMain does and opens the folder Root.</summary>
    Friend Shared Function Open(ByVal Root As String, ByRef Initial As FormInitial) As FormMain
        Dim Main = MainProgramTests.StartMain(Initial)
        ReFreshFolders(Main, Root)
        ReFreshList(Main, Root)
        ' The two ReFresh calls start the background loads. Waiting until neither BackFile nor
        ' BackFolder is busy means the returned form already shows Root in both lists.
        MainProgramTests.Pump(Function() Not Main.BackFile.IsBusy AndAlso Not Main.BackFolder.IsBusy)
        Return Main
    End Function

    <Fact>
    Public Sub RenamesAndDeletesLeaveBothListsAsTheDisk()
        ' A fresh GUID-named folder under the temp path keeps runs apart. The Finally block
        ' removes it recursively, together with anything the test leaves inside.
        Dim Root = Path.Combine(Path.GetTempPath, "sl_watch_" & Guid.NewGuid.ToString("N"))
        For Each Name In {"a", "b", "c"}
            Directory.CreateDirectory(Path.Combine(Root, Name))
        Next
        File.WriteAllText(Path.Combine(Root, "x.txt"), "x")
        Dim Initial As FormInitial = Nothing
        Dim Main = Open(Root, Initial)
        Try
            ' The wait needs the load finished and the Watcher raising events. The deletion of b
            ' below happens outside the form, so only the watcher can bring it into the lists.
            Main.RadioFolder.Checked = True
            MainProgramTests.Pump(Function() Not Main.BackFile.IsBusy AndAlso Main.Watcher.EnableRaisingEvents)
            ' Renamed inline twice (the second move starts from the item's new path), b removed outside.
            For Each Name In {"a2", "a3"}
                ' The row is looked up again on each pass by its leading "a", so the second pass
                ' edits the row already renamed to a2. First throws if no such row is shown.
                Raise(Main.ListFiles, "OnAfterLabelEdit", New LabelEditEventArgs(Main.ListFiles.Items.Cast(Of ListViewItem).First(Function(i) i.Text.StartsWith("a")).Index, Name))
                MainProgramTests.Pump(Function() Main.ListFiles.Items.Cast(Of ListViewItem).Any(Function(i) i.Text = Name))
            Next
            Directory.Delete(Path.Combine(Root, "b"))
            ' Tags hold full paths joined with "/", so these rows match only where "/" is the path
            ' separator. b is gone and a has ended as a3.
            Dim Expected = {"a3=" & Root & "/a3", "c=" & Root & "/c"}
            ' Both lists must agree with the disk, so the wait covers both before the asserts.
            MainProgramTests.Pump(Function() Rows(Main.ListFiles).SequenceEqual(Expected) AndAlso Rows(Main.ListFolder).SequenceEqual(Expected))
            Assert.Equal(Expected, Rows(Main.ListFolder))
            Assert.Equal(Expected, Rows(Main.ListFiles))
            ' A folder holding a file, deleted from the menu, goes with its file.
            File.WriteAllText(Path.Combine(Root, "c", "f.txt"), "f")
            For Each Item As ListViewItem In Main.ListFiles.Items
                ' Only c is selected and every other row is cleared, so the menu delete acts on
                ' that single folder.
                Item.Selected = Item.Text = "c"
            Next
            ' The Yes answer is arranged before the click, because the confirmation opens during
            ' PerformClick.
            OnModal(Sub(f) f.DialogResult = DialogResult.Yes)
            Main.删除DToolStripMenuItem.PerformClick()
            ' Only a3 should remain, one row in each list, which is Expected.Take(1) below.
            MainProgramTests.Pump(Function() Rows(Main.ListFiles).Length = 1 AndAlso Rows(Main.ListFolder).Length = 1)
            Assert.False(Directory.Exists(Path.Combine(Root, "c")))
            Assert.Equal(Expected.Take(1), Rows(Main.ListFolder))
            Assert.Equal(Expected.Take(1), Rows(Main.ListFiles))
            ' A folder holding a file, copied and cut from the menu and pasted elsewhere, comes with its file.
            File.WriteAllText(Path.Combine(Root, "a3", "f.txt"), "f")
            ' Items(0) is a3, the only row left, and it stays selected through both passes.
            Main.ListFiles.Items(0).Selected = True
            ' Each pair holds a menu item and a suffix for the target folder. The copy pass leaves
            ' a3 in Root, while the cut pass takes it away, as the check after the loop shows.
            For Each Pair In {({Main.复制CToolStripMenuItem, "_copy"}), ({Main.剪切TToolStripMenuItem, "_cut"})}
                CType(Pair(0), ToolStripMenuItem).PerformClick()
                ' The paste goes to the folder in TextPath, so TextPath is pointed at the new
                ' sibling folder (Root_copy or Root_cut) first.
                Main.TextPath.Text = Directory.CreateDirectory(Root & Pair(1)).FullName
                Main.粘贴PToolStripMenuItem.PerformClick()
                Assert.Equal("f", File.ReadAllText(Path.Combine(Root & Pair(1), "a3", "f.txt")))
                ' The targets lie beside Root, not inside it, so the Finally block would not
                ' remove them.
                Directory.Delete(Root & Pair(1), True)
            Next
            Assert.False(Directory.Exists(Path.Combine(Root, "a3")))
            Main.TextPath.Text = Root
            ' A file renamed, as mv does, then deleted leaves no row.
            Main.RadioFile.Checked = True
            MainProgramTests.Pump(Function() Not Main.BackFile.IsBusy AndAlso Main.Watcher.EnableRaisingEvents)
            ' File.Move inside one folder is a rename, so the row must change to y.txt and not
            ' linger as x.txt.
            File.Move(Path.Combine(Root, "x.txt"), Path.Combine(Root, "y.txt"))
            MainProgramTests.Pump(Function() Main.ListFiles.Items.Cast(Of ListViewItem).Any(Function(i) i.Text = "y.txt"))
            File.Delete(Path.Combine(Root, "y.txt"))
            MainProgramTests.Pump(Function() Main.ListFiles.Items.Count = 0)
            Assert.Empty(Rows(Main.ListFiles))
        Finally
            Main.Close()
            Directory.Delete(Root, True)
        End Try
    End Sub

    <Fact>
    Public Sub OpeningAFolderWhileTheLastOneLoadsShowsTheNewOne()
        Dim Root = Path.Combine(Path.GetTempPath, "sl_nav_" & Guid.NewGuid.ToString("N"))
        For Each Name In {"A", "B"}
            Directory.CreateDirectory(Path.Combine(Root, Name, Name & "1"))
            File.WriteAllText(Path.Combine(Root, Name, Name & ".txt"), Name)
        Next
        Dim Initial As FormInitial = Nothing
        Dim Main = Open(Root, Initial)
        Try
            ' A is opened as a double click opens it, then B while A's loads still run.
            For Each Name In {"A", "B"}
                ' For each name, ReFreshList comes before ReFreshFolders, and B's calls start
                ' without waiting for A's. A late result for A must not replace what B shows.
                ReFreshList(Main, Path.Combine(Root, Name))
                ReFreshFolders(Main, Path.Combine(Root, Name))
            Next
            Dim B = Path.Combine(Root, "B")
            MainProgramTests.Pump(Function() Rows(Main.ListFolder).SequenceEqual({"B1=" & B & "/B1"}) AndAlso Rows(Main.ListFiles).SequenceEqual({"B.txt=" & B & "/B.txt"}))
            ' TextPath must end on B, the folder opened last.
            Assert.Equal(B, Main.TextPath.Text)
            Assert.Equal({"B1=" & B & "/B1"}, Rows(Main.ListFolder))
            Assert.Equal({"B.txt=" & B & "/B.txt"}, Rows(Main.ListFiles))
        Finally
            Main.Close()
            Directory.Delete(Root, True)
        End Try
    End Sub

    <Fact>
    Public Sub DroppingTheSelectionOnAnItemMovesItThere()
        Dim Root = Path.Combine(Path.GetTempPath, "sl_drag_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Root)
        For Each Name In {"A", "B", "C", "D"}
            File.WriteAllText(Path.Combine(Root, Name), Name)
        Next
        Dim Initial As FormInitial = Nothing
        Dim Main = Open(Root, Initial)
        Try
            Dim List = Main.ListFiles
            For Each Item As ListViewItem In List.Items
                Item.Selected = Item.Text = "A"
            Next
            ' The data a drag started in ListFiles_ItemDrag carries: the selection itself.
            Dim Data As New DataObject(List.SelectedItems)
            ' The arguments are data, key state, x, y, allowed effect and current effect. Move is
            ' allowed and the effect starts at None, so the assert shows that OnDragEnter itself
            ' chose Move.
            Dim Enter As New DragEventArgs(Data, 0, 0, 0, DragDropEffects.Move, DragDropEffects.None)
            Raise(List, "OnDragEnter", Enter)
            Assert.Equal(DragDropEffects.Move, Enter.Effect)
            ' The point lies 2 pixels inside the top-left corner of C's bounds. It is converted to
            ' screen coordinates because drag events carry screen points.
            Dim Target = List.PointToScreen(List.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "C").Bounds.Location + New Size(2, 2))
            Raise(List, "OnDragDrop", New DragEventArgs(Data, 0, Target.X, Target.Y, DragDropEffects.Move, Enter.Effect))
            ' The list starts as A, B, C, D. Dropping A on C takes A out and puts it after C,
            ' giving B, C, A, D.
            Assert.Equal({"B", "C", "A", "D"}, List.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
        Finally
            Main.Close()
            Directory.Delete(Root, True)
        End Try
    End Sub

    <Fact>
    Public Sub RightClickOnRefreshGoesUpFromATopLevelFolderToTheRoot()
        Dim Initial As FormInitial = Nothing
        ' /tmp sits one level below "/", so a single step up must reach the root.
        Dim Main = Open("/tmp", Initial)
        Try
            ' A right-button mouse-up on ButtonRefresh is the input that goes up one level. The
            ' next line waits for both reloads to finish.
            Raise(Main.ButtonRefresh, "OnMouseUp", New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0))
            MainProgramTests.Pump(Function() Not Main.BackFile.IsBusy AndAlso Not Main.BackFolder.IsBusy)
            Assert.Equal("/", Main.TextPath.Text)
            ' Contains is used because the root holds other folders besides tmp.
            Assert.Contains("tmp=/tmp", Rows(Main.ListFolder))
        Finally
            Main.Close()
        End Try
    End Sub
End Class
