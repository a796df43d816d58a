' Watermarks a batch of image files with either text or a picture, placed at one exact offset or
' in up to five fixed slots (top-left, top-right, bottom-left, bottom-right, centre). The
' constructor stores the settings, and HandlingFunction_Content branches on IsPicMark and
' IsCommonPos. For each file it loads the image and chooses between a still-image path and a GIF
' path, then writes the result under a name from PluginShared.GetNewName. Still images are drawn
' on in place with GDI+ and saved by PicConvertSLFunction.SaveImage in the format GetPicFormat
' reports. GIFs are reopened by path, marked frame by frame and re-encoded with the Gif.Components
' encoder, keeping each frame's delay. The shared SetParameter shows FormPicWaterMark and returns
' the settings through PluginShared.MemoryObj.
Imports SLVariables
Imports SLBasicFunction

''' <summary>
''' The public constants hold the function's name, group, icon path, description and its accepted
''' extensions, separated by spaces; the integer constants are not read anywhere inside this class.
''' </summary>
Public Class PicWaterMarkSLFunction
    Public Const FunctionName As String = "图像加水印"
    Public Const HandleType As Integer = 3
    Public Const HandleTarget As Integer = 1
    Public Const HandleOption As Integer = 1
    Public Const PriorityLevel As Integer = 200

    ''' <summary>
    ''' Set once by the constructor and only read after that; each branch of
    ''' HandlingFunction_Content casts its Data and PosInf members to the type that the flags
    ''' select.
    ''' </summary>
    Private DInf As FormPicWaterMark.Inf ''包含所有信息的结构体

    Public Const ImagePath As String = "FunctionImages\SLPicWaterMark.png"
    Public Const Group As String = "图像处理"
    Public Const ExtensionName As String = "bmp png jpg jpeg gif ico"
    Public Const Description As String = "对图像进行添加水印处理，支持常见图像格式，包括gif动图加水印（gif图像加水印测试中，可正常运行，但速度较慢）"
    Public Const RequireFileNames As Boolean = True

    ''' <summary>
    ''' OptionParameter is ignored. Parameter must hold a FormPicWaterMark.Inf, or the CType cast
    ''' throws InvalidCastException.
    ''' </summary>
    Public Sub New(ByVal Parameter As Object, ByVal OptionParameter As Object)

        Me.DInf = CType(Parameter, FormPicWaterMark.Inf)


    End Sub

    ''' <summary>
    ''' Raised once per file, before that file is processed, with a whole-number percentage and the
    ''' file's path.
    ''' </summary>
    Public Event ReportProgress(ByVal Progress As Integer, ByVal ProgressInfo As String)

    ''' <summary>
    ''' Runs exactly one of four loops, chosen by mark kind (text or picture) and placement (exact
    ''' offset or fixed slots). Every loop follows the same steps: report progress, load, branch on
    ''' GIF, mark, save, then optionally replace the original. An empty array runs no iteration, so
    ''' the integer division by FileCount never sees zero.
    ''' </summary>
    Public Sub HandlingFunction_Content(ByVal FileNames() As String)

        ' FileCount is only the divisor for the progress percentage.
        Dim FileCount As Integer = FileNames.Count

        ' The ElseIf below covers IsPicMark = True, so exactly one of the two branches runs.
        If Me.DInf.IsPicMark = False Then
            ' For text marks, Data must hold a StrInf, and its PosInf is cast below to either
            ' StrCertainPos or StrCommon.
            Dim DInfStr As FormPicWaterMark.StrInf = CType(Me.DInf.Data, FormPicWaterMark.StrInf)
            ' IsCommonPos False means one mark at an exact offset; True means the five fixed slots.
            Select Case DInfStr.IsCommonPos
                Case False
                    ' One offset description is shared by every file in the batch.
                    Dim DPosInfStrCertainPos As FormPicWaterMark.StrCertainPos = CType(DInfStr.PosInf, FormPicWaterMark.StrCertainPos)

                    For i As Integer = 0 To FileNames.Count - 1
                        ' The percentage counts the current file as already done. With 3 files it
                        ' reports 100\3 = 33, 200\3 = 66 and then 300\3 = 100, and 100 is reported
                        ' before the last file has been marked.
                        RaiseEvent ReportProgress((i + 1) * 100 \ FileCount, FileNames(i))

                        ' Image.FromFile keeps the file open until Dispose, so the image must be
                        ' released before the KillMySelf block can delete the file.
                        Dim TempImage As System.Drawing.Image = System.Drawing.Image.FromFile(FileNames(i))
                        Dim NewName As String = PluginShared.GetNewName(FileNames(i))
                        ' The format is detected from the decoded RawFormat GUID, not from the
                        ' extension, so a GIF stored under another extension still goes to the GIF
                        ' path.
                        If TempImage.RawFormat.Guid = Imaging.ImageFormat.Gif.Guid Then
                            ' Released before the GIF routine reopens the file by path. The
                            ' Dispose further down then runs a second time on the same object, and
                            ' Image accepts repeated Dispose calls.
                            TempImage.Dispose()
                            DoWaterStrCertainGif(FileNames(i), NewName, DPosInfStrCertainPos)
                        Else
                            ' The mark is drawn straight onto the loaded image. Graphics.FromImage
                            ' throws for indexed pixel formats, so a palette-based still image
                            ' stops the batch at this point.
                            DoWaterStrCertain(TempImage, DPosInfStrCertainPos)
                            ' GetPicFormat reads RawFormat, which drawing leaves unchanged, so the
                            ' output keeps the source's encoding under the new name.
                            PicConvertSLFunction.SaveImage(TempImage, NewName, GetPicFormat(TempImage))
                        End If

                        TempImage.Dispose()
                        ' Deletes the source and then moves the marked copy onto its path. Any
                        ' exception in the earlier steps propagates before this point, so the
                        ' original survives a failed write.
                        If Me.DInf.KillMySelf = True Then
                            System.IO.File.Delete(FileNames(i))
                            System.IO.File.Move(NewName, FileNames(i))
                        End If
                    Next
                Case True
                    Dim DPosInfStrCommon As FormPicWaterMark.StrCommon = CType(DInfStr.PosInf, FormPicWaterMark.StrCommon)
                    ' Slot order matters: the helpers number the entries 1 to 5 as top-left,
                    ' top-right, bottom-left, bottom-right and centre.
                    Dim StrCommons() As FormPicWaterMark.StrCommonInf = {DPosInfStrCommon.Text1, DPosInfStrCommon.Text2, DPosInfStrCommon.Text3, DPosInfStrCommon.Text4, DPosInfStrCommon.Text5}

                    For i As Integer = 0 To FileNames.Count - 1
                        RaiseEvent ReportProgress((i + 1) * 100 \ FileCount, FileNames(i))

                        Dim TempImage As System.Drawing.Image = System.Drawing.Image.FromFile(FileNames(i))
                        Dim NewName As String = PluginShared.GetNewName(FileNames(i))
                        If TempImage.RawFormat.Guid = Imaging.ImageFormat.Gif.Guid Then
                            TempImage.Dispose()
                            DoWaterStrCommonGif(FileNames(i), NewName, StrCommons)
                        Else
                            DoWaterStrCommon(TempImage, StrCommons)
                            PicConvertSLFunction.SaveImage(TempImage, NewName, GetPicFormat(TempImage))
                        End If


                        TempImage.Dispose()
                        If Me.DInf.KillMySelf = True Then
                            System.IO.File.Delete(FileNames(i))
                            System.IO.File.Move(NewName, FileNames(i))
                        End If
                    Next
            End Select

        ElseIf Me.DInf.IsPicMark = True Then
            ' For picture marks, Data must hold a PicInf, and its PosInf is cast below to either
            ' PicCertainPos or PicCommon.
            Dim DInfPic As FormPicWaterMark.PicInf = CType(Me.DInf.Data, FormPicWaterMark.PicInf)

            ' An identity colour matrix except for the alpha-scale entry. With Transparency 60,
            ' every mark pixel's alpha is multiplied by 0.6, so 100 leaves the mark unchanged and
            ' 0 makes it invisible.
            Dim ColorMatrixElements()() As Single =
{New Single() {1, 0, 0, 0, 0},
 New Single() {0, 1, 0, 0, 0},
 New Single() {0, 0, 1, 0, 0},
 New Single() {0, 0, 0, DInfPic.Transparency / 100, 0},
 New Single() {0, 0, 0, 0, 1}}

            ' Built once and passed to every DrawImage call, for every file and every slot in the
            ' batch.
            Dim imgAttributes As New System.Drawing.Imaging.ImageAttributes
            ' GDI+ makes mark pixels inside the colour-key range fully transparent; here the
            ' range's low end is TransparentKey and its high end is Color.Transparent.
            imgAttributes.SetColorKey(DInfPic.TransparentKey, Color.Transparent)


            Dim ClrMatrix As New System.Drawing.Imaging.ColorMatrix(ColorMatrixElements)
            ' The matrix, the colour key and the remap table set below all apply together on each
            ' draw that receives these attributes.
            imgAttributes.SetColorMatrix(ClrMatrix)

            Dim ClrMap As New System.Drawing.Imaging.ColorMap
            ' Pure opaque green in the mark is remapped to fully transparent black, so that exact
            ' colour is always dropped, whatever TransparentKey holds.
            ClrMap.OldColor = Color.FromArgb(255, 0, 255, 0)
            ClrMap.NewColor = Color.FromArgb(0, 0, 0, 0)
            Dim ClrMaps() As System.Drawing.Imaging.ColorMap = {ClrMap}
            imgAttributes.SetRemapTable(ClrMaps)


            Select Case DInfPic.IsCommonPos
                Case False
                    ' The same offset, stretch and Pic apply to each file.
                    Dim DPosInfPicCertainPos As FormPicWaterMark.PicCertainPos = CType(DInfPic.PosInf, FormPicWaterMark.PicCertainPos)


                    For i As Integer = 0 To FileNames.Count - 1
                        RaiseEvent ReportProgress((i + 1) * 100 \ FileCount, FileNames(i))
                        ' Loaded here for the same reasons as in the text branch: format detection
                        ' and the file lock that must be released before KillMySelf deletes the
                        ' file.
                        Dim temp As System.Drawing.Image = System.Drawing.Image.FromFile(FileNames(i))
                        Dim NewName As String = PluginShared.GetNewName(FileNames(i))
                        If temp.RawFormat.Guid = Imaging.ImageFormat.Gif.Guid Then
                            temp.Dispose()
                            DoWaterPicCertainGif(FileNames(i), NewName, DPosInfPicCertainPos, imgAttributes)
                        Else
                            ' The still image is marked in place using the shared attributes, then
                            ' saved in its own format.
                            DoWaterPicCertain(temp, DPosInfPicCertainPos, imgAttributes)
                            PicConvertSLFunction.SaveImage(temp, NewName, GetPicFormat(temp))
                        End If

                        temp.Dispose()
                        ' Same replace-original step as in the text branches; temp has already
                        ' been disposed, so the file is no longer locked.
                        If Me.DInf.KillMySelf = True Then
                            System.IO.File.Delete(FileNames(i))
                            System.IO.File.Move(NewName, FileNames(i))
                        End If
                    Next
                Case True
                    Dim DPosInfPicCommon As FormPicWaterMark.PicCommon = CType(DInfPic.PosInf, FormPicWaterMark.PicCommon)
                    ' Slot order here matches the order used in the text branch.
                    Dim DPosInfPicCommons() As FormPicWaterMark.PicCommonInf = {DPosInfPicCommon.Pic1, DPosInfPicCommon.Pic2, DPosInfPicCommon.Pic3, DPosInfPicCommon.Pic4, DPosInfPicCommon.Pic5}

                    For i As Integer = 0 To FileNames.Count - 1
                        RaiseEvent ReportProgress((i + 1) * 100 \ FileCount, FileNames(i))
                        Dim temp As System.Drawing.Image = System.Drawing.Image.FromFile(FileNames(i))
                        Dim NewName As String = PluginShared.GetNewName(FileNames(i))
                        If temp.RawFormat.Guid = Imaging.ImageFormat.Gif.Guid Then
                            temp.Dispose()
                            DoWaterPicCommonGif(FileNames(i), NewName, DPosInfPicCommons, imgAttributes)
                        Else
                            DoWaterPicCommon(temp, DPosInfPicCommons, imgAttributes)
                            PicConvertSLFunction.SaveImage(temp, NewName, GetPicFormat(temp))
                        End If

                        temp.Dispose()
                        If Me.DInf.KillMySelf = True Then
                            System.IO.File.Delete(FileNames(i))
                            System.IO.File.Move(NewName, FileNames(i))
                        End If
                    Next
            End Select
        End If

    End Sub

#Region "水印图像"

    ''' <summary>
    ''' Draws each non-Nothing picture into its slot on OldImage. With EnableXY True, x and y give
    ''' the drawn width and height, and the whole Pic is scaled into that box; otherwise the Pic is
    ''' drawn at its own size. For example, on an 800x600 image, slot 4 with x = 100 and y = 50
    ''' fills the rectangle (700, 550, 100, 50).
    ''' </summary>
    Private Sub DoWaterPicCommon(ByRef OldImage As System.Drawing.Image, ByRef NewImages() As FormPicWaterMark.PicCommonInf, ByRef attr As Imaging.ImageAttributes)
        Using DG As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(OldImage)

            ' The counter is incremented before the Nothing check, so an empty entry still uses up
            ' its slot number, and later entries keep their positions.
            Dim counter As Integer = 0
            For Each aImg As FormPicWaterMark.PicCommonInf In NewImages
                counter = counter + 1
                If aImg Is Nothing Then Continue For
                Select Case counter
                    Case 1
                        If aImg.EnableXY = True Then
                            ' The source rectangle is always the whole Pic in pixels, which is
                            ' what lets the destination box stretch or shrink the mark.
                            DG.DrawImage(aImg.Pic, New Rectangle(0, 0, aImg.x, aImg.y), 0, 0, aImg.Pic.Width, aImg.Pic.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                        Else
                            DG.DrawImage(aImg.Pic, New Rectangle(0, 0, aImg.Pic.Width, aImg.Pic.Height), 0, 0, aImg.Pic.Width, aImg.Pic.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                        End If
                    Case 2
                        If aImg.EnableXY = True Then
                            ' Right-aligned: the left edge is the image width minus the box width,
                            ' so the box ends flush with the right edge.
                            DG.DrawImage(aImg.Pic, New Rectangle(OldImage.Width - aImg.x, 0, aImg.x, aImg.y), 0, 0, aImg.Pic.Width, aImg.Pic.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                        Else
                            DG.DrawImage(aImg.Pic, New Rectangle(OldImage.Width - aImg.Pic.Width, 0, aImg.Pic.Width, aImg.Pic.Height), 0, 0, aImg.Pic.Width, aImg.Pic.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                        End If
                    Case 3
                        If aImg.EnableXY = True Then
                            ' Bottom-aligned: the top edge is the image height minus the box
                            ' height.
                            DG.DrawImage(aImg.Pic, New Rectangle(0, OldImage.Height - aImg.y, aImg.x, aImg.y), 0, 0, aImg.Pic.Width, aImg.Pic.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                        Else
                            DG.DrawImage(aImg.Pic, New Rectangle(0, OldImage.Height - aImg.Pic.Height, aImg.Pic.Width, aImg.Pic.Height), 0, 0, aImg.Pic.Width, aImg.Pic.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                        End If
                    Case 4
                        If aImg.EnableXY = True Then
                            DG.DrawImage(aImg.Pic, New Rectangle(OldImage.Width - aImg.x, OldImage.Height - aImg.y, aImg.x, aImg.y), 0, 0, aImg.Pic.Width, aImg.Pic.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                        Else
                            DG.DrawImage(aImg.Pic, New Rectangle(OldImage.Width - aImg.Pic.Width, OldImage.Height - aImg.Pic.Height, aImg.Pic.Width, aImg.Pic.Height), 0, 0, aImg.Pic.Width, aImg.Pic.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                        End If
                    Case 5
                        If aImg.EnableXY = True Then
                            ' Centred with integer division: an 800x600 image and a 200x100 box
                            ' give a top-left of (300, 250).
                            DG.DrawImage(aImg.Pic, New Rectangle((OldImage.Width - aImg.x) \ 2, (OldImage.Height - aImg.y) \ 2, aImg.x, aImg.y), 0, 0, aImg.Pic.Width, aImg.Pic.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                        Else
                            DG.DrawImage(aImg.Pic, New Rectangle((OldImage.Width - aImg.Pic.Width) \ 2, (OldImage.Height - aImg.Pic.Height) \ 2, aImg.Pic.Width, aImg.Pic.Height), 0, 0, aImg.Pic.Width, aImg.Pic.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                        End If
                End Select
            Next

        End Using
    End Sub

    ''' <summary>
    ''' Re-encodes an animated GIF with picture marks in the five slots. The encoder must be started
    ''' on NewPath before any AddFrame call and finished at the end. The decoder d is used only for
    ''' per-frame delays, while the pixels come from the GDI+ Image, so both must count the file's
    ''' frames the same way for index i to pair them.
    ''' </summary>
    Private Sub DoWaterPicCommonGif(ByRef OldImagePath As String, ByRef NewPath As String, ByRef NewImages() As FormPicWaterMark.PicCommonInf, ByRef attr As Imaging.ImageAttributes)
        Dim e As New Gif.Components.AnimatedGifEncoder
        e.Start(NewPath)

        Dim d As New Gif.Components.GifDecoder
        d.Read(OldImagePath)

        ' A repeat count of 0 asks the encoder to loop the animation indefinitely.
        e.SetRepeat(0)

        ' A second reader of the same file. Disposing it at the end releases the lock before
        ' KillMySelf deletes the source.
        Dim bmp As Image = Image.FromFile(OldImagePath)

        ' For a GIF this list normally holds only the time dimension, so the outer loop runs once.
        For Each _guid As Guid In bmp.FrameDimensionsList
            Dim _frameDimension As New Imaging.FrameDimension(_guid)
            For i As Integer = 0 To bmp.GetFrameCount(_frameDimension) - 1

                ' Selecting the frame changes which frame the Bitmap copy on the next line
                ' captures.
                bmp.SelectActiveFrame(_frameDimension, i)
                Dim Frame As New Bitmap(bmp) ' GDI+ draws on no indexed image: mark a 32-bit copy

                Using g As Graphics = Graphics.FromImage(Frame)

                    Dim counter As Integer = 0
                    For Each aImg As FormPicWaterMark.PicCommonInf In NewImages
                        counter = counter + 1
                        If aImg Is Nothing Then Continue For
                        Select Case counter
                            Case 1
                                If aImg.EnableXY = True Then
                                    g.DrawImage(aImg.Pic, New Rectangle(0, 0, aImg.x, aImg.y), 0, 0, aImg.Pic.Width, aImg.Pic.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                                Else
                                    g.DrawImage(aImg.Pic, New Rectangle(0, 0, aImg.Pic.Width, aImg.Pic.Height), 0, 0, aImg.Pic.Width, aImg.Pic.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                                End If
                            Case 2
                                If aImg.EnableXY = True Then
                                    ' The slot positions use the full image size, which is the
                                    ' same for every frame.
                                    g.DrawImage(aImg.Pic, New Rectangle(bmp.Width - aImg.x, 0, aImg.x, aImg.y), 0, 0, aImg.Pic.Width, aImg.Pic.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                                Else
                                    g.DrawImage(aImg.Pic, New Rectangle(bmp.Width - aImg.Pic.Width, 0, aImg.Pic.Width, aImg.Pic.Height), 0, 0, aImg.Pic.Width, aImg.Pic.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                                End If
                            Case 3
                                If aImg.EnableXY = True Then
                                    g.DrawImage(aImg.Pic, New Rectangle(0, bmp.Height - aImg.y, aImg.x, aImg.y), 0, 0, aImg.Pic.Width, aImg.Pic.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                                Else
                                    g.DrawImage(aImg.Pic, New Rectangle(0, bmp.Height - aImg.Pic.Height, aImg.Pic.Width, aImg.Pic.Height), 0, 0, aImg.Pic.Width, aImg.Pic.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                                End If
                            Case 4
                                If aImg.EnableXY = True Then
                                    g.DrawImage(aImg.Pic, New Rectangle(bmp.Width - aImg.x, bmp.Height - aImg.y, aImg.x, aImg.y), 0, 0, aImg.Pic.Width, aImg.Pic.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                                Else
                                    g.DrawImage(aImg.Pic, New Rectangle(bmp.Width - aImg.Pic.Width, bmp.Height - aImg.Pic.Height, aImg.Pic.Width, aImg.Pic.Height), 0, 0, aImg.Pic.Width, aImg.Pic.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                                End If
                            Case 5
                                If aImg.EnableXY = True Then
                                    g.DrawImage(aImg.Pic, New Rectangle((bmp.Width - aImg.x) \ 2, (bmp.Height - aImg.y) \ 2, aImg.x, aImg.y), 0, 0, aImg.Pic.Width, aImg.Pic.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                                Else
                                    g.DrawImage(aImg.Pic, New Rectangle((bmp.Width - aImg.Pic.Width) \ 2, (bmp.Height - aImg.Pic.Height) \ 2, aImg.Pic.Width, aImg.Pic.Height), 0, 0, aImg.Pic.Width, aImg.Pic.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                                End If
                        End Select
                    Next

                End Using

                ' The delay is set before AddFrame because the encoder applies its current delay
                ' to the frame that is being added.
                e.SetDelay(d.GetDelay(i))
                e.AddFrame(Frame)
            Next
        Next

        ' Finish completes and closes the output file; if it is skipped, the GIF on disk stays
        ' incomplete.
        e.Finish()
        bmp.Dispose()
    End Sub

    ''' <summary>
    ''' Draws one picture at an exact offset. With EnableStretch True, the box uses Width and
    ''' Height, and the Pic is scaled into it; otherwise the box uses the Pic's own size.
    ''' </summary>
    Private Sub DoWaterPicCertain(ByRef OldImage As System.Drawing.Image, ByRef NewImage As FormPicWaterMark.PicCertainPos, ByRef attr As Imaging.ImageAttributes)
        Using DG As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(OldImage)

            ' Left True measures X from the left edge. Left False measures it from the right, so
            ' the mark's right edge sits X pixels inside: an image 800 wide with X = 10 and a mark
            ' 100 wide (Pic, or Width when stretched) gives a left of 690. Top and Y work the same
            ' way vertically.
            Select Case NewImage.Left
                Case Is = False
                    Select Case NewImage.Top
                        Case Is = False
                            If NewImage.EnableStretch = True Then
                                ' Measured from the right and bottom: on an 800x600 image with X =
                                ' 10, Y = 20 and a stretched box of 100x50, the box starts at
                                ' (690, 530).
                                DG.DrawImage(NewImage.Pic, New Rectangle(OldImage.Width - NewImage.X - NewImage.Width, OldImage.Height - NewImage.Y - NewImage.Height, NewImage.Width, NewImage.Height), 0, 0, NewImage.Pic.Width, NewImage.Pic.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                            Else
                                DG.DrawImage(NewImage.Pic, New Rectangle(OldImage.Width - NewImage.X - NewImage.Pic.Width, OldImage.Height - NewImage.Y - NewImage.Pic.Height, NewImage.Pic.Width, NewImage.Pic.Height), 0, 0, NewImage.Pic.Width, NewImage.Pic.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                            End If
                        Case True
                            If NewImage.EnableStretch = True Then
                                ' Right-measured X, but Y is measured from the top edge as given.
                                DG.DrawImage(NewImage.Pic, New Rectangle(OldImage.Width - NewImage.X - NewImage.Width, NewImage.Y, NewImage.Width, NewImage.Height), 0, 0, NewImage.Pic.Width, NewImage.Pic.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                            Else
                                DG.DrawImage(NewImage.Pic, New Rectangle(OldImage.Width - NewImage.X - NewImage.Pic.Width, NewImage.Y, NewImage.Pic.Width, NewImage.Pic.Height), 0, 0, NewImage.Pic.Width, NewImage.Pic.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                            End If
                    End Select
                Case True
                    Select Case NewImage.Top
                        Case Is = False
                            If NewImage.EnableStretch = True Then
                                ' Left-measured X, with Y measured up from the bottom: the box's
                                ' bottom edge ends Y pixels above the image's bottom edge.
                                DG.DrawImage(NewImage.Pic, New Rectangle(NewImage.X, OldImage.Height - NewImage.Y - NewImage.Height, NewImage.Width, NewImage.Height), 0, 0, NewImage.Pic.Width, NewImage.Pic.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                            Else
                                DG.DrawImage(NewImage.Pic, New Rectangle(NewImage.X, OldImage.Height - NewImage.Y - NewImage.Pic.Height, NewImage.Pic.Width, NewImage.Pic.Height), 0, 0, NewImage.Pic.Width, NewImage.Pic.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                            End If
                        Case True
                            If NewImage.EnableStretch = True Then
                                ' Both offsets are used directly as the top-left corner.
                                DG.DrawImage(NewImage.Pic, New Rectangle(NewImage.X, NewImage.Y, NewImage.Width, NewImage.Height), 0, 0, NewImage.Pic.Width, NewImage.Pic.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                            Else
                                DG.DrawImage(NewImage.Pic, New Rectangle(NewImage.X, NewImage.Y, NewImage.Pic.Width, NewImage.Pic.Height), 0, 0, NewImage.Pic.Width, NewImage.Pic.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                            End If
                    End Select
            End Select

        End Using

    End Sub

    ''' <summary>
    ''' The GIF counterpart of DoWaterPicCertain. It follows the same encoder call order as
    ''' DoWaterPicCommonGif, and applies the same offset rules to a 32-bit copy of each frame.
    ''' </summary>
    Private Sub DoWaterPicCertainGif(ByRef OldImagePath As String, ByRef NewPath As String, ByRef NewImage As FormPicWaterMark.PicCertainPos, ByRef attr As Imaging.ImageAttributes)
        Dim e As New Gif.Components.AnimatedGifEncoder
        e.Start(NewPath)

        Dim d As New Gif.Components.GifDecoder
        d.Read(OldImagePath)

        ' A repeat count of 0 loops the output indefinitely.
        e.SetRepeat(0)

        Dim bmp As Image = Image.FromFile(OldImagePath)

        For Each _guid As Guid In bmp.FrameDimensionsList
            Dim _frameDimension As New Imaging.FrameDimension(_guid)
            For i As Integer = 0 To bmp.GetFrameCount(_frameDimension) - 1

                bmp.SelectActiveFrame(_frameDimension, i)
                ' Each frame is copied so it can be drawn on, because GDI+ cannot draw onto an
                ' indexed GIF frame.
                Dim Frame As New Bitmap(bmp)

                Using DG As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Frame)
                    Select Case NewImage.Left
                        Case Is = False
                            Select Case NewImage.Top
                                Case Is = False
                                    If NewImage.EnableStretch = True Then
                                        ' Positions are computed from bmp's size, which is shared
                                        ' by every frame.
                                        DG.DrawImage(NewImage.Pic, New Rectangle(bmp.Width - NewImage.X - NewImage.Width, bmp.Height - NewImage.Y - NewImage.Height, NewImage.Width, NewImage.Height), 0, 0, NewImage.Pic.Width, NewImage.Pic.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                                    Else
                                        DG.DrawImage(NewImage.Pic, New Rectangle(bmp.Width - NewImage.X - NewImage.Pic.Width, bmp.Height - NewImage.Y - NewImage.Pic.Height, NewImage.Pic.Width, NewImage.Pic.Height), 0, 0, NewImage.Pic.Width, NewImage.Pic.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                                    End If
                                Case True
                                    If NewImage.EnableStretch = True Then
                                        DG.DrawImage(NewImage.Pic, New Rectangle(bmp.Width - NewImage.X - NewImage.Width, NewImage.Y, NewImage.Width, NewImage.Height), 0, 0, NewImage.Pic.Width, NewImage.Pic.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                                    Else
                                        DG.DrawImage(NewImage.Pic, New Rectangle(bmp.Width - NewImage.X - NewImage.Pic.Width, NewImage.Y, NewImage.Pic.Width, NewImage.Pic.Height), 0, 0, NewImage.Pic.Width, NewImage.Pic.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                                    End If
                            End Select
                        Case True
                            Select Case NewImage.Top
                                Case Is = False
                                    If NewImage.EnableStretch = True Then
                                        DG.DrawImage(NewImage.Pic, New Rectangle(NewImage.X, bmp.Height - NewImage.Y - NewImage.Height, NewImage.Width, NewImage.Height), 0, 0, NewImage.Pic.Width, NewImage.Pic.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                                    Else
                                        DG.DrawImage(NewImage.Pic, New Rectangle(NewImage.X, bmp.Height - NewImage.Y - NewImage.Pic.Height, NewImage.Pic.Width, NewImage.Pic.Height), 0, 0, NewImage.Pic.Width, NewImage.Pic.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                                    End If
                                Case True
                                    If NewImage.EnableStretch = True Then
                                        DG.DrawImage(NewImage.Pic, New Rectangle(NewImage.X, NewImage.Y, NewImage.Width, NewImage.Height), 0, 0, NewImage.Pic.Width, NewImage.Pic.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                                    Else
                                        DG.DrawImage(NewImage.Pic, New Rectangle(NewImage.X, NewImage.Y, NewImage.Pic.Width, NewImage.Pic.Height), 0, 0, NewImage.Pic.Width, NewImage.Pic.Height, System.Drawing.GraphicsUnit.Pixel, attr)
                                    End If
                            End Select
                    End Select
                End Using

                ' Each output frame keeps the decoder's delay for the same index.
                e.SetDelay(d.GetDelay(i))
                e.AddFrame(Frame)
            Next
        Next

        ' Closes the output before releasing the source file.
        e.Finish()
        bmp.Dispose()
    End Sub

#End Region

#Region "水印文字"

    ''' <summary>
    ''' Writes each non-Nothing text into its slot at its own font and colour. Sizes come from
    ''' TextRenderer.MeasureText, which measures with GDI, while the drawing uses
    ''' Graphics.DrawString (GDI+), so edge alignment follows GDI's measured size.
    ''' </summary>
    Private Sub DoWaterStrCommon(ByRef OldImage As System.Drawing.Image, ByRef NewStrs() As FormPicWaterMark.StrCommonInf)
        Using DG As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(OldImage)

            Dim counter As Integer = 0
            For Each aStr As FormPicWaterMark.StrCommonInf In NewStrs
                ' As with pictures, the counter advances before the Nothing check, so an empty
                ' entry keeps its slot number.
                counter = counter + 1
                If aStr Is Nothing Then Continue For
                ' A new brush per text entry, because each slot can have its own colour; it is
                ' released after drawing.
                Dim Brush As New SolidBrush(aStr.StrColor)
                Select Case counter
                    Case 1
                        ' The point is the text's top-left corner.
                        DG.DrawString(aStr.Text, aStr.StrFont, Brush, New Point(0, 0))
                    Case 2
                        ' Right-aligned: on an 800-wide image, text measuring 120 wide starts at x
                        ' = 680.
                        DG.DrawString(aStr.Text, aStr.StrFont, Brush, New Point(OldImage.Width - TextRenderer.MeasureText(aStr.Text, aStr.StrFont).Width, 0))
                    Case 3
                        DG.DrawString(aStr.Text, aStr.StrFont, Brush, New Point(0, OldImage.Height - TextRenderer.MeasureText(aStr.Text, aStr.StrFont).Height))
                    Case 4
                        ' MeasureText runs once for the width and once more for the height of the
                        ' same text.
                        DG.DrawString(aStr.Text, aStr.StrFont, Brush, New Point(OldImage.Width - TextRenderer.MeasureText(aStr.Text, aStr.StrFont).Width, OldImage.Height - TextRenderer.MeasureText(aStr.Text, aStr.StrFont).Height))
                    Case 5
                        ' Centred with integer division: an 800x600 image and text measuring
                        ' 120x20 give (340, 290).
                        DG.DrawString(aStr.Text, aStr.StrFont, Brush, New Point((OldImage.Width - TextRenderer.MeasureText(aStr.Text, aStr.StrFont).Width) \ 2, (OldImage.Height - TextRenderer.MeasureText(aStr.Text, aStr.StrFont).Height) \ 2))
                End Select
                Brush.Dispose()
            Next

        End Using
    End Sub

    ''' <summary>
    ''' The GIF counterpart of DoWaterStrCommon. It draws the five slot texts onto a 32-bit copy of
    ''' every frame and re-encodes them with the source delays; the encoder must be started before
    ''' the first frame and finished after the last.
    ''' </summary>
    Private Sub DoWaterStrCommonGif(ByRef OldImagePath As String, ByRef NewPath As String, ByRef NewStrs() As FormPicWaterMark.StrCommonInf)
        Dim e As New Gif.Components.AnimatedGifEncoder
        e.Start(NewPath)

        Dim d As New Gif.Components.GifDecoder
        d.Read(OldImagePath)

        ' A repeat count of 0 loops the animation indefinitely.
        e.SetRepeat(0)

        Dim bmp As Image = Image.FromFile(OldImagePath)

        For Each _guid As Guid In bmp.FrameDimensionsList
            Dim _frameDimension As New Imaging.FrameDimension(_guid)
            For i As Integer = 0 To bmp.GetFrameCount(_frameDimension) - 1

                bmp.SelectActiveFrame(_frameDimension, i)
                ' Each frame is copied into a drawable 32-bit bitmap before any text is drawn on
                ' it.
                Dim Frame As New Bitmap(bmp)

                Using g As Graphics = Graphics.FromImage(Frame)
                    Dim counter As Integer = 0
                    For Each aStr As FormPicWaterMark.StrCommonInf In NewStrs
                        counter = counter + 1
                        If aStr Is Nothing Then Continue For
                        Dim Brush As New SolidBrush(aStr.StrColor)
                        Select Case counter
                            Case 1
                                g.DrawString(aStr.Text, aStr.StrFont, Brush, New Point(0, 0))
                            Case 2
                                ' Slot positions use the full image size and the measured text
                                ' size, as in DoWaterStrCommon.
                                g.DrawString(aStr.Text, aStr.StrFont, Brush, New Point(bmp.Width - TextRenderer.MeasureText(aStr.Text, aStr.StrFont).Width, 0))
                            Case 3
                                g.DrawString(aStr.Text, aStr.StrFont, Brush, New Point(0, bmp.Height - TextRenderer.MeasureText(aStr.Text, aStr.StrFont).Height))
                            Case 4
                                g.DrawString(aStr.Text, aStr.StrFont, Brush, New Point(bmp.Width - TextRenderer.MeasureText(aStr.Text, aStr.StrFont).Width, bmp.Height - TextRenderer.MeasureText(aStr.Text, aStr.StrFont).Height))
                            Case 5
                                g.DrawString(aStr.Text, aStr.StrFont, Brush, New Point((bmp.Width - TextRenderer.MeasureText(aStr.Text, aStr.StrFont).Width) \ 2, (bmp.Height - TextRenderer.MeasureText(aStr.Text, aStr.StrFont).Height) \ 2))
                        End Select
                        Brush.Dispose()
                    Next

                End Using

                ' Delay first, then the frame, so the frame is added with its own delay.
                e.SetDelay(d.GetDelay(i))
                e.AddFrame(Frame)
            Next
        Next

        ' Finish writes out the completed GIF; bmp is then released so the source file can be
        ' deleted or replaced.
        e.Finish()
        bmp.Dispose()
    End Sub

    ''' <summary>
    ''' Draws one text at an exact offset, following the same Left/Top rules as DoWaterPicCertain,
    ''' with the measured text size taking the place of the picture size. The Graphics and the brush
    ''' share one Using block, so both are released together.
    ''' </summary>
    Private Sub DoWaterStrCertain(ByRef OldImage As System.Drawing.Image, ByRef NewStr As FormPicWaterMark.StrCertainPos)
        Using DG As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(OldImage), Brush As New SolidBrush(NewStr.StrColor)
            Select Case NewStr.Left
                Case Is = False
                    Select Case NewStr.Top
                        Case Is = False
                            ' Measured from the right and bottom: on an 800x600 image with X = 10,
                            ' Y = 20 and text measuring 120x20, the text starts at (670, 560).
                            DG.DrawString(NewStr.Text, NewStr.StrFont, Brush, New Point(OldImage.Width - NewStr.X - TextRenderer.MeasureText(NewStr.Text, NewStr.StrFont).Width, OldImage.Height - NewStr.Y - TextRenderer.MeasureText(NewStr.Text, NewStr.StrFont).Height))
                        Case True
                            ' Right-measured X, with Y taken directly from the top.
                            DG.DrawString(NewStr.Text, NewStr.StrFont, Brush, New Point(OldImage.Width - NewStr.X - TextRenderer.MeasureText(NewStr.Text, NewStr.StrFont).Width, NewStr.Y))
                    End Select
                Case True
                    Select Case NewStr.Top
                        Case Is = False
                            ' Left-measured X; Y places the text's bottom edge Y pixels above the
                            ' image's bottom edge.
                            DG.DrawString(NewStr.Text, NewStr.StrFont, Brush, New Point(NewStr.X, OldImage.Height - NewStr.Y - TextRenderer.MeasureText(NewStr.Text, NewStr.StrFont).Height))
                        Case True
                            ' Both offsets are used directly as the text's top-left corner.
                            DG.DrawString(NewStr.Text, NewStr.StrFont, Brush, New Point(NewStr.X, NewStr.Y))
                    End Select
            End Select

        End Using
    End Sub

    ''' <summary>
    ''' The GIF counterpart of DoWaterStrCertain, with the same encoder order: Start, then AddFrame
    ''' per frame, then Finish. A new Graphics and brush are created for each frame.
    ''' </summary>
    Private Sub DoWaterStrCertainGif(ByRef OldImagePath As String, ByRef NewPath As String, ByRef NewStr As FormPicWaterMark.StrCertainPos)
        Dim e As New Gif.Components.AnimatedGifEncoder
        e.Start(NewPath)

        Dim d As New Gif.Components.GifDecoder
        d.Read(OldImagePath)

        ' A repeat count of 0 loops the output indefinitely.
        e.SetRepeat(0)

        Dim bmp As Image = Image.FromFile(OldImagePath)

        For Each _guid As Guid In bmp.FrameDimensionsList
            Dim _frameDimension As New Imaging.FrameDimension(_guid)
            For i As Integer = 0 To bmp.GetFrameCount(_frameDimension) - 1

                bmp.SelectActiveFrame(_frameDimension, i)
                ' The Bitmap copy of the selected frame is what the text is drawn on and what the
                ' encoder receives.
                Dim Frame As New Bitmap(bmp)

                Using g As Graphics = Graphics.FromImage(Frame), Brush As New SolidBrush(NewStr.StrColor)
                    Select Case NewStr.Left
                        Case Is = False
                            Select Case NewStr.Top
                                Case Is = False
                                    ' The same arithmetic as DoWaterStrCertain, using the size of
                                    ' the GIF frame.
                                    g.DrawString(NewStr.Text, NewStr.StrFont, Brush, New Point(bmp.Width - NewStr.X - TextRenderer.MeasureText(NewStr.Text, NewStr.StrFont).Width, bmp.Height - NewStr.Y - TextRenderer.MeasureText(NewStr.Text, NewStr.StrFont).Height))
                                Case True
                                    g.DrawString(NewStr.Text, NewStr.StrFont, Brush, New Point(bmp.Width - NewStr.X - TextRenderer.MeasureText(NewStr.Text, NewStr.StrFont).Width, NewStr.Y))
                            End Select
                        Case True
                            Select Case NewStr.Top
                                Case Is = False
                                    g.DrawString(NewStr.Text, NewStr.StrFont, Brush, New Point(NewStr.X, bmp.Height - NewStr.Y - TextRenderer.MeasureText(NewStr.Text, NewStr.StrFont).Height))
                                Case True
                                    g.DrawString(NewStr.Text, NewStr.StrFont, Brush, New Point(NewStr.X, NewStr.Y))
                            End Select
                    End Select

                    ' Unlike the other GIF routines, here the frame is handed to the encoder while
                    ' its Graphics and brush are still open.
                    e.SetDelay(d.GetDelay(i))
                    e.AddFrame(Frame)
                End Using
            Next
        Next

        ' The output is finished before the source image is released.
        e.Finish()
        bmp.Dispose()
    End Sub

#End Region

    ''' <summary>
    ''' Maps the loaded image's format back to an ImageFormat so the output keeps the source
    ''' encoding (an icon is written by PicConvertSLFunction.SaveImage). Any format other than GIF,
    ''' BMP, JPEG, PNG or icon returns Nothing.
    ''' </summary>
    Private Function GetPicFormat(ByRef Pic As System.Drawing.Image) As System.Drawing.Imaging.ImageFormat

        ' RawFormat is compared by Guid because RawFormat and the shared ImageFormat properties
        ' are separate objects, so comparing the objects themselves would not match.
        If Pic.RawFormat.Guid = Imaging.ImageFormat.Gif.Guid Then
            Return System.Drawing.Imaging.ImageFormat.Gif
        ElseIf Pic.RawFormat.Guid = Imaging.ImageFormat.Bmp.Guid Then
            Return System.Drawing.Imaging.ImageFormat.Bmp
        ElseIf Pic.RawFormat.Guid = Imaging.ImageFormat.Jpeg.Guid Then
            Return System.Drawing.Imaging.ImageFormat.Jpeg
        ElseIf Pic.RawFormat.Guid = Imaging.ImageFormat.Png.Guid Then
            Return System.Drawing.Imaging.ImageFormat.Png
        ElseIf Pic.RawFormat.Guid = Imaging.ImageFormat.Icon.Guid Then
            Return System.Drawing.Imaging.ImageFormat.Icon
        Else
            Return Nothing
        End If

    End Function


    ''' <summary>
    ''' Shared, so it runs without an instance. The previous parameter is placed in
    ''' PluginShared.MemoryObj and the dialog is shown modally. Whatever PluginShared.MemoryObj holds once
    ''' the dialog closes is returned.
    ''' </summary>
    Public Shared Function SetParameter(ByVal PreviosParameter As Object) As Object
        PluginShared.MemoryObj = PreviosParameter

        Dim FPWM As New FormPicWaterMark
        FPWM.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' explicitly, before the result is read.
        FPWM.Dispose()

        Return PluginShared.MemoryObj
    End Function

End Class
