Imports System.Drawing.Imaging
Imports System.IO
Imports SLBatchProcessingSystem
Imports SLVariables
Imports ValvoNia
Imports Xunit

''' <summary>
''' The plug-in jobs, each run as the main program runs it: the dialog of SetParameter
''' where there is one, then FunctionWorker or FunctionExWorker with the plug-in class.
''' </summary>
Public Class PluginFixTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance for each test, so every test gets its own random folder. Dispose
    ''' deletes it with everything the plug-ins wrote.
    ''' </summary>
    Private ReadOnly Dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath, Path.GetRandomFileName)).FullName

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Dir, True)
    End Sub

    Private Shared Function Worker(plugin As Type, parameter As Object) As FunctionWorker
        ' FunctionData is built from the plug-in type, and parameter carries what SetParameter
        ' returned or a value the test builds itself.
        Return New FunctionWorker(New FunctionData(plugin), parameter, Nothing)
    End Function

    <Fact>
    Public Sub ChineseNumeralsRefuseADecimalWithTheirOwnMessage()
        For Each Plugin In {GetType(ConvertSimpleNumberReplaceSLFunction), GetType(ConvertTraditionalNumberReplaceSLFunction)}
            ' ThrowsAny accepts any exception type, so only the message is pinned. The input 1.5
            ' is the decimal being refused.
            Assert.Equal("无效数字", Assert.ThrowsAny(Of Exception)(Function() Worker(Plugin, Nothing).DoWork("1.5")).Message)
        Next
    End Sub

    <Fact>
    Public Sub ChineseConversionGoesBothWays()
        Dim exchange = Worker(GetType(ExchangeChReplaceSLFunction), Nothing)
        ' One worker converts both ways: simplified input comes back traditional and traditional
        ' comes back simplified. The .txt extension passes through unchanged.
        Assert.Equal("漢字.txt", exchange.DoWork("汉字.txt"))
        Assert.Equal("汉字.txt", exchange.DoWork("漢字.txt"))
        Assert.Equal("繁體字", Worker(GetType(TraditinalSentenceReplaceSLFunction), Nothing).DoWork("繁体字"))
        Assert.Equal("简", Worker(GetType(SimplifyChReplaceSLFunction), Nothing).DoWork("簡"))
    End Sub

    <Fact>
    Public Sub PinyinReadsTheShippedDictionary()
        ' The old directory is restored in Finally, so later tests resolve relative paths as
        ' before.
        Dim old = Environment.CurrentDirectory
        ' The start command runs the programs from their folder, where Data\ is copied.
        Environment.CurrentDirectory = Application.StartupPath
        ' Another reader that lets others only read stands for a read-only file.
        Try
            ' The relative path resolves against the current directory set above. Holding the file
            ' open with FileShare.Read lets the plug-in open it only if it asks for read access
            ' alone.
            Using held As New FileStream(Path.Combine("Data", "PinyinDictionary.bin"), FileMode.Open, FileAccess.Read, FileShare.Read)
                Dim ch = Worker(GetType(PinyinChReplaceSLFunction), Nothing)
                ' Each character goes through its own DoWork call, and the readings come back
                ' without tone marks.
                Assert.Equal({"zhong", "wen"}, "中文".Select(Function(c) CStr(ch.DoWork(c.ToString))).ToArray)
                ' The sentence plug-in joins the readings without spaces, works on traditional
                ' characters too, and keeps the extension.
                Assert.Equal("hanzi.txt", Worker(GetType(PinyinSentenceReplaceSLFunction), Nothing).DoWork("漢字.txt"))
            End Using
        Finally
            Environment.CurrentDirectory = old
        End Try
    End Sub

    <Fact>
    Public Sub RegexDialogKeepsThePatternAndCancelLeavesExit()
        ' The callback fills in the dialog that SetParameter opens and confirms it. It is set up
        ' first because the dialog is modal and opens inside the call.
        OnModal(Sub(f)
                    DirectCast(f, FormRegex).TextRegex.Text = "^a\d+\.txt$"
                    DirectCast(f, FormRegex).ButtonOK.PerformClick()
                End Sub)
        Dim pattern = Choose7SLFunction.SetParameter(Nothing)
        Dim choose = Worker(GetType(Choose7SLFunction), pattern)
        ' DoWork returns a Boolean per name: a12.txt matches ^a\d+\.txt$, while b12.txt fails at
        ' its first letter.
        Assert.Equal({True, False}, {choose.DoWork("a12.txt"), choose.DoWork("b12.txt")})
        OnModal(Sub(f) f.Close())
        ' Closing the dialog without OK makes SetParameter return "exit" instead of handing back
        ' the pattern it was given.
        Assert.Equal("exit", Choose7SLFunction.SetParameter(pattern))
    End Sub

    <Fact>
    Public Sub IndexFillsWithTheChosenText()
        OnModal(Sub(f)
                    Dim d = DirectCast(f, FormStartIndex)
                    ' The count starts at 1 and is filled to width 3 with "0". The same worker
                    ' keeps counting, so two calls give 001 and then 002.
                    d.UpDownNum.Value = 1
                    d.UpDownFill.Value = 3
                    d.TextFillString.Text = "0"
                    d.OK_Button.PerformClick()
                End Sub)
        Dim index = Worker(GetType(IndexCommonSLFunction), IndexCommonSLFunction.SetParameter(Nothing))
        Assert.Equal({"001", "002"}, {index.DoWork("a.txt"), index.DoWork("b.txt")})
    End Sub

    <Fact>
    Public Sub DateNamesByTheChosenFormat()
        Dim file = Path.Combine(Dir, "a.txt")
        IO.File.WriteAllText(file, "")
        ' Both times are set after the file is written, because writing the file would move them.
        IO.File.SetLastWriteTime(file, New DateTime(2021, 3, 4, 5, 6, 7))
        Directory.SetLastAccessTime(Dir, New DateTime(2020, 1, 2))
        OnModal(Sub(f)
                    Dim d = DirectCast(f, ChooseDateType)
                    ' Index 1 of ComboType is expected to pick the file's last write time,
                    ' formatted here with dots instead of colons.
                    d.ComboType.SelectedIndex = 1
                    d.TextFormat.Text = "yyyy-MM-dd HH.mm.ss"
                    d.ButtonOK.PerformClick()
                End Sub)
        Assert.Equal("2021-03-04 05.06.07", Worker(GetType(DateFileSLFunction), DateFileSLFunction.SetParameter(Nothing)).DoWork(file))
        ' The folder plug-in gets its PluginShared.DateType directly instead of through a dialog.
        ' ChangeType 2 is expected to read the folder's last access time set above, formatted as
        ' yyyyMMdd.
        Dim folderDate As New ValvoNia.PluginShared.DateType With {.ChangeType = 2, .DateFormat = "yyyyMMdd"}
        Assert.Equal("20200102", Worker(GetType(DateFoldSLFunction), folderDate).DoWork(Dir))
    End Sub

    ''' <summary>Three frames of 40x30 in red, green and blue, 200 ms each.</summary>
    Private Function MakeGif(name As String) As String
        Dim file = Path.Combine(Dir, name)
        Dim encoder As New Gif.Components.AnimatedGifEncoder
        encoder.Start(file)
        ' A repeat count of 0 asks the GIF to loop endlessly.
        encoder.SetRepeat(0)
        For Each c In {Color.Red, Color.Lime, Color.Blue}
            Using frame As New Bitmap(40, 30), g = Graphics.FromImage(frame)
                g.Clear(c)
                ' The delay is set before each AddFrame, so all three frames carry the 200 ms that
                ' the watermark test later reads back.
                encoder.SetDelay(200)
                encoder.AddFrame(frame)
            End Using
        Next
        encoder.Finish()
        Return file
    End Function

    ''' <summary>Each frame's colour at the centre and at a point inside the top-left mark.</summary>
    Private Shared Function Frames(file As String) As List(Of Color())
        Dim result As New List(Of Color())
        Using img = Image.FromFile(file)
            For i = 0 To img.GetFrameCount(FrameDimension.Time) - 1
                img.SelectActiveFrame(FrameDimension.Time, i)
                ' Copying into a Bitmap fixes the pixels of the selected frame. (20, 15) is the
                ' centre of a 40 by 30 frame, and (3, 3) falls inside a mark at the top left.
                Using copy As New Bitmap(img)
                    result.Add({copy.GetPixel(20, 15), copy.GetPixel(3, 3)})
                End Using
            Next
        End Using
        Return result
    End Function

    ''' <summary>GIF frames come back through a 256-colour palette.</summary>
    Private Shared Function Near(a As Color, b As Color) As Boolean
        ' The sum of absolute channel differences must stay below 30. For example, (250, 10, 5)
        ' against red (255, 0, 0) gives 5 + 10 + 5 = 20 and passes.
        Return Math.Abs(CInt(a.R) - b.R) + Math.Abs(CInt(a.G) - b.G) + Math.Abs(CInt(a.B) - b.B) < 30
    End Function

    Private Sub RunContent(data As Object, files As String(), reports As List(Of Integer), Optional plugin As Type = Nothing)
        Using owner As New FormMain
            ' Reading Handle forces the owner form's window to exist before the worker receives
            ' it.
            Dim handle = owner.Handle
            ' With plugin left as Nothing, the watermark plug-in runs. Each progress report
            ' appends only its percentage to reports.
            Dim content As New FunctionExWorker(New FunctionEXData(If(plugin, GetType(PicWaterMarkSLFunction))), data, Nothing, owner,
                                                Sub(ByRef f As FormMain, p As Integer, s As String) reports.Add(p))
            ' The file names go in as one array wrapped in an Object array, the single argument
            ' that DoWork receives.
            content.DoWork(New Object() {files})
            ' DoEvents runs any queued window messages before owner is disposed.
            Application.DoEvents()
        End Using
    End Sub

    <Fact>
    Public Sub TextWaterMarkOnPngJpgAndGif()
        Dim files As New List(Of String)
        For Each kind In {ImageFormat.Png, ImageFormat.Jpeg}
            Using img As New Bitmap(40, 30), g = Graphics.FromImage(img)
                g.Clear(Color.Black)
                ' ImageFormat.ToString gives Png and Jpeg, so the files are a.png and a.jpeg.
                files.Add(Path.Combine(Dir, "a." & kind.ToString.ToLower))
                img.Save(files.Last, kind)
            End Using
        Next
        Using img As New Bitmap(40, 30), g = Graphics.FromImage(img), ico = IO.File.Create(Path.Combine(Dir, "a.ico"))
            g.Clear(Color.Black)
            Icon.FromHandle(img.GetHicon).Save(ico)
        End Using
        files.Add(Path.Combine(Dir, "a.ico"))
        files.Add(MakeGif("a.gif"))
        ' A white full-block character at the top-left corner turns pixel (3, 3) white, while the
        ' black corner near (35, 25) stays dark.
        Dim mark As New FormPicWaterMark.StrCertainPos With {.Left = True, .Top = True, .Text = "█", .StrFont = New Font(FontFamily.GenericSansSerif, 10), .StrColor = Color.White}
        Dim reports As New List(Of Integer)
        RunContent(New FormPicWaterMark.Inf With {.Data = New FormPicWaterMark.StrInf With {.PosInf = mark}}, files.ToArray, reports)

        ' Four files give one report each, 100 / 4 = 25 apart: 25, 50, 75, 100.
        Assert.Equal({25, 50, 75, 100}, reports)
        ' Each marked copy is expected beside its input, with 0 appended to the base name.
        For Each marked In {"a0.png", "a0.jpeg", "a0.ico"}
            Using img As New Bitmap(Path.Combine(Dir, marked))
                Assert.True(img.GetPixel(3, 3).GetBrightness > 0.8, marked)
                Assert.True(img.GetPixel(35, 25).GetBrightness < 0.2, marked)
            End Using
        Next
        Dim gif = Frames(Path.Combine(Dir, "a0.gif"))
        ' Each frame keeps its own colour at the centre, so the frames were marked one by one and
        ' kept in order.
        Assert.Equal({True, True, True}, {Near(gif(0)(0), Color.Red), Near(gif(1)(0), Color.Lime), Near(gif(2)(0), Color.Blue)})
        Assert.All(gif, Sub(f) Assert.True(Near(f(1), Color.White)))
        Dim decoder As New Gif.Components.GifDecoder
        decoder.Read(Path.Combine(Dir, "a0.gif"))
        ' The decoder reads the delays back in milliseconds, and all three must still be the 200
        ' set in MakeGif.
        Assert.Equal({200, 200, 200}, {decoder.GetDelay(0), decoder.GetDelay(1), decoder.GetDelay(2)})
    End Sub

    <Fact>
    Public Sub PictureWaterMarkOnGifReplacesTheOriginal()
        Dim file = MakeGif("b.gif")
        Dim pic As New Bitmap(8, 8)
        Using g = Graphics.FromImage(pic)
            g.Clear(Color.Yellow)
        End Using
        ' Only Pic1 of the common slots is filled, holding the 8 by 8 yellow picture.
        Dim slots As New FormPicWaterMark.PicCommon With {.Pic1 = New FormPicWaterMark.PicCommonInf With {.Pic = pic}}
        Dim data As New FormPicWaterMark.PicInf With {.IsCommonPos = True, .PosInf = slots, .Transparency = 100, .TransparentKey = Color.White}
        Dim reports As New List(Of Integer)
        ' With KillMySelf set, b0.gif must not appear and the mark ends up in b.gif itself. One
        ' file gives a single report of 100.
        RunContent(New FormPicWaterMark.Inf With {.IsPicMark = True, .Data = data, .KillMySelf = True}, {file}, reports)

        Assert.Equal({100}, reports)
        Assert.False(IO.File.Exists(Path.Combine(Dir, "b0.gif")))
        Dim gif = Frames(file)
        ' The original file must still hold all three frames after being replaced.
        Assert.Equal(3, gif.Count)
        Assert.All(gif, Sub(f) Assert.True(Near(f(1), Color.Yellow)))
    End Sub

    <Fact>
    Public Sub StretchedPictureMarkSitsInsideTheBottomRightEdge()
        Dim png = Path.Combine(Dir, "s.png")
        Using img As New Bitmap(40, 30)
            img.Save(png, ImageFormat.Png)
        End Using
        Dim pic As New Bitmap(8, 8)
        Using g = Graphics.FromImage(pic)
            g.Clear(Color.Yellow)
        End Using
        ' Stretched to 18 by 15 and kept 22 and 15 inside the right and bottom edges: the mark covers (0..17, 0..14).
        Dim mark As New FormPicWaterMark.PicCertainPos With {.Pic = pic, .X = 22, .Y = 15, .EnableStretch = True, .Width = 18, .Height = 15}
        Dim data As New FormPicWaterMark.PicInf With {.PosInf = mark, .Transparency = 100, .TransparentKey = Color.White}
        RunContent(New FormPicWaterMark.Inf With {.IsPicMark = True, .Data = data}, {png, MakeGif("s.gif")}, New List(Of Integer))

        ' Pixel (3, 3) lies inside the covered area, both in s0.png and in each frame of s0.gif.
        Using img As New Bitmap(Path.Combine(Dir, "s0.png"))
            Assert.True(Near(img.GetPixel(3, 3), Color.Yellow))
        End Using
        Assert.All(Frames(Path.Combine(Dir, "s0.gif")), Sub(f) Assert.True(Near(f(1), Color.Yellow)))
    End Sub

    <Fact>
    Public Sub PicConvertSkipsItsOwnFormatInCapitalsAndWritesIcons()
        Dim upper = Path.Combine(Dir, "c.PNG")
        Using img As New Bitmap(20, 10), g = Graphics.FromImage(img)
            g.Clear(Color.Red)
            img.Save(upper, ImageFormat.Png)
        End Using
        ' The Png pass runs first on a file that is already PNG, though its extension is in
        ' capitals. The Ico pass then writes c.ico.
        For Each kind In {"Png", "Ico"}
            OnModal(Sub(f)
                        Dim d = DirectCast(f, FormPicConvert)
                        ' FindStringExact picks the entry whose text is exactly kind.
                        d.ComboFormat.SelectedIndex = d.ComboFormat.FindStringExact(kind)
                        d.ButtonOK.PerformClick()
                    End Sub)
            RunContent(PicConvertSLFunction.SetParameter(Nothing), {upper}, New List(Of Integer), GetType(PicConvertSLFunction))
        Next

        ' On a case-sensitive file system c.png would be a separate file, so its absence shows
        ' that the Png pass skipped c.PNG.
        Assert.False(IO.File.Exists(Path.Combine(Dir, "c.png")))
        Using ico As New Icon(Path.Combine(Dir, "c.ico")), bmp = ico.ToBitmap
            ' The icon keeps the source size of 20 by 10 and its red fill.
            Assert.Equal({20, 10}, {bmp.Width, bmp.Height})
            Assert.Equal(Color.Red.ToArgb, bmp.GetPixel(5, 5).ToArgb)
        End Using
    End Sub

    <Fact>
    Public Sub MP3TitleOnlyFromAnID3v1Tag()
        Dim tagged = Path.Combine(Dir, "t.mp3")
        ' The file is 100 zero bytes, then "TAGSong", then 121 zero bytes. The last 100 + 7 + 121
        ' - 100 = 128 bytes begin with TAG, which is where an ID3v1 tag sits, and the title
        ' follows right after the three letters.
        Dim tag = New Byte(99) {}.Concat(Text.Encoding.ASCII.GetBytes("TAGSong")).Concat(New Byte(120) {}).ToArray
        IO.File.WriteAllBytes(tagged, tag)
        Dim plain = Path.Combine(Dir, "p.mp3")
        ' These 300 bytes contain no TAG in their last 128, so the title comes back empty.
        IO.File.WriteAllText(plain, New String("a"c, 300))
        Dim title = Worker(GetType(MP3TagCommonSLFunction), 0)
        Assert.Equal({"Song", ""}, {title.DoWork(tagged), title.DoWork(plain)})
    End Sub
End Class
