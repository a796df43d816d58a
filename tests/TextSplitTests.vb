Imports System.IO
Imports System.Text
Imports ValvoNia
Imports Xunit

''' <summary>
''' 文本分割 as the main program runs a content function: the parameter from SetParameter goes to
''' the constructor, then HandlingFunction_Content gets the file names and reports progress.
''' </summary>
Public Class TextSplitTests
    Implements IDisposable

    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath, "TextSplitTests" & Guid.NewGuid.ToString("N"))

    Public Sub New()
        ' The parts are written into the same folder as the input, so Parts lists the inputs as
        ' well.
        Directory.CreateDirectory(Folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Folder, True)
    End Sub

    Private Function Run(ByVal Inf As Object, ByVal ParamArray Files() As String) As List(Of Integer)
        Dim Progress As New List(Of Integer)
        Dim Worker As New TXTSplitSLFunction(Inf, Nothing)
        ' Only the percentages are kept, in the order reported.
        AddHandler Worker.ReportProgress, Sub(p, text) Progress.Add(p)
        ' HandlingFunction_Content is called directly, so the progress list is complete when Run
        ' returns.
        Worker.HandlingFunction_Content(Files)
        Return Progress
    End Function

    Private Function Parts() As String()
        Return Directory.GetFiles(Folder).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f, StringComparer.Ordinal).ToArray
    End Function

    <Fact>
    Public Sub FormatSplitsAtTheDialogsDefaultChapterHeadings()
        Dim Book = Path.Combine(Folder, "书.txt")
        ' The text is written as UTF-16 with a byte order mark. The second heading is indented by
        ' two spaces.
        File.WriteAllText(Book, "第1章 开端" & vbCrLf & "一" & vbCrLf & "  第2章 风起" & vbCrLf & "二", Encoding.Unicode)
        ' The dialog's default pattern is 换行符, 任意字符, 第, 任意字符, 章 within 6 characters.
        OnModal(Sub(f)
                    Dim Form = DirectCast(f, FormTXTSplit)
                    Form.RadioFormat.Checked = True
                    Form.CheckKillMySelf.Checked = True
                    Form.ButtonOK.PerformClick()
                End Sub)
        Dim Inf = TXTSplitSLFunction.SetParameter(Nothing)

        ' One file gives a single report of 100.
        Assert.Equal({100}, Run(Inf, Book))
        ' CheckKillMySelf removes 书.txt, so only the parts remain, each named after its matched
        ' heading.
        Assert.Equal({"第1章.txt", "第2章.txt"}, Parts)
        ' The line break before the next heading stays with the first part, and the indent moves
        ' with the second.
        Assert.Equal("第1章 开端" & vbCrLf & "一" & vbCrLf, File.ReadAllText(Path.Combine(Folder, "第1章.txt")))
        Assert.Equal("  第2章 风起" & vbCrLf & "二", File.ReadAllText(Path.Combine(Folder, "第2章.txt")))
        ' The output keeps the input's encoding: the UTF-16 little-endian mark FF FE comes first.
        Assert.Equal(Encoding.Unicode.GetPreamble, File.ReadAllBytes(Path.Combine(Folder, "第1章.txt")).Take(2).ToArray)
    End Sub

    <Fact>
    Public Sub RegexSplitNamesEachPartByItsFirstLine()
        Dim Book = Path.Combine(Folder, "b.txt")
        File.WriteAllText(Book, "intro" & vbCrLf & "Part a:" & vbCrLf & "x" & vbCrLf & "Part b?" & vbCrLf & "y" & vbCrLf & "Part a:" & vbCrLf & "z")
        ' The regex splits at each line that starts with Part, and the text before the first
        ' match, "intro", becomes a part of its own. RenameType 1 names each part by its first
        ' line.
        Run(New TXTSplitInf With {.HandleType = 2, .FormatType = 1, .RegexInfo = "(?m)^Part", .RenameType = 1}, Book)
        ' Characters Windows rejects are dropped; a repeated name gets a counter.
        Assert.Equal({"Part a.txt", "Part a0.txt", "Part b.txt", "b.txt", "intro.txt"}, Parts)
        Assert.Equal("Part b?" & vbCrLf & "y" & vbCrLf, File.ReadAllText(Path.Combine(Folder, "Part b.txt")))
        Assert.Equal("Part a:" & vbCrLf & "z", File.ReadAllText(Path.Combine(Folder, "Part a0.txt")))
    End Sub

    <Fact>
    Public Sub CountSplitsEveryFileIntoNumberedParts()
        Dim A = Path.Combine(Folder, "a.txt"), B = Path.Combine(Folder, "b.txt")
        File.WriteAllText(A, "abcdefghij")
        File.WriteAllText(B, "12345")
        ' Two files give 50 and then 100. Count 4 cuts four characters per part: 10 characters
        ' become 4, 4 and 2, and 5 become 4 and 1. The inputs stay in place.
        Assert.Equal({50, 100}, Run(New TXTSplitInf With {.HandleType = 1, .Count = 4}, A, B))
        Assert.Equal({"a.txt", "a_1.txt", "a_2.txt", "a_3.txt", "b.txt", "b_1.txt", "b_2.txt"}, Parts)
        Assert.Equal({"abcd", "efgh", "ij", "1234", "5"}, {"a_1", "a_2", "a_3", "b_1", "b_2"}.Select(Function(n) File.ReadAllText(Path.Combine(Folder, n & ".txt"))).ToArray)
    End Sub

    <Fact>
    Public Sub SizeSplitKeepsEachFileWithinTheSizeWithItsByteOrderMark()
        Dim Book = Path.Combine(Folder, "c.txt")
        File.WriteAllText(Book, "一二三四五", New UTF8Encoding(True))
        Run(New TXTSplitInf With {.HandleType = 0, .FCount = 10}, Book)
        ' 3 bytes of mark leave room for two 3-byte characters.
        Assert.Equal({"c.txt", "c_1.txt", "c_2.txt", "c_3.txt"}, Parts)
        Assert.Equal({"一二", "三四", "五"}, {"c_1", "c_2", "c_3"}.Select(Function(n) File.ReadAllText(Path.Combine(Folder, n & ".txt"))).ToArray)
        ' 3 bytes of mark plus two 3-byte characters make 9, within the limit of 10, whereas a
        ' third character would make 12.
        Assert.Equal(9L, New FileInfo(Path.Combine(Folder, "c_1.txt")).Length)

        ' The dialog, reopened on a saved size, hands it back unchanged: 1500 Kb, and 1024 Gb.
        For Each Size In {1536000L, 1099511627776L}
            OnModal(Sub(f) DirectCast(f, FormTXTSplit).ButtonOK.PerformClick())
            ' 1536000 is 1500 × 1024 and 1099511627776 is 1024 × 1024³. Each must come back from
            ' the dialog exactly as it went in.
            Assert.Equal(Size, CType(TXTSplitSLFunction.SetParameter(New TXTSplitInf With {.FCount = Size}), TXTSplitInf).FCount)
        Next
    End Sub
End Class
