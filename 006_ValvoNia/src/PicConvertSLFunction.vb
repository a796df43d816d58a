Imports SLBasicFunction
Imports System.IO
Imports System.Windows.Forms
Imports System.Drawing.Imaging
Imports System.Drawing

Public Class PicConvertSLFunction
    Public Const FunctionName As String = "图像转码" 'Name

    Public Const HandleType As Integer = 3

    Public Const HandleTarget As Integer = 1

    Public Const HandleOption As Integer = 1 '删除源文件

    Public Const PriorityLevel As Integer = 190

    Private ConvertTo As String
    Private KillMySelf As Boolean

    Public Const ImagePath As String = "FunctionImages\SLPicConvert.png" '相对图片路径
    Public Const Group As String = "图像处理" '图片处理、文件操作、文本操作、信息提取、文件管理〜其他、
    Public Const ExtensionName As String = "bmp png jpg jpeg gif ico" '文件扩展名，空格分隔，不写点；如果此空为所有文件
    Public Const Description As String = "对常见的图像格式进行转码，以便缩减图像尺寸或供特定设备浏览" '说明文本
    Public Const RequireFileNames As Boolean = True

    Public Event ReportProgress(ByVal Progress As Integer, ByVal ProgressInfo As String)

    Public Sub New(ByVal Parameter As Object, ByVal OptionParameter As Object)
        ConvertTo = CType(Parameter, PicConvertInf).Format
        KillMySelf = CType(Parameter, PicConvertInf).KillMySelf
    End Sub

    Public Sub HandlingFunction_Content(ByVal FileNames() As String)

        Dim FCount As Integer = FileNames.Count
        Dim I As Integer = 0
        Dim NewFileName As String
        Dim OverWriteAll As Boolean = False
        For Each SourceName In FileNames
            I = I + 1
            ' VB's / divides as Double, so file 3 of 4 reports 75. Progress is sent before the
            ' file is processed, skipped files included.
            RaiseEvent ReportProgress(I / FCount * 100, "正在处理：" & BasicFunction.GetM(SourceName, "\"))

            ' Files already in the target format (in any case, as C.PNG) are skipped and never deleted.
            If BasicFunction.GetM(SourceName, ".").ToLower = ConvertTo Then Continue For

            NewFileName = BasicFunction.GetP(SourceName, ".") & "." & ConvertTo

            If Not OverWriteAll AndAlso File.Exists(NewFileName) Then
                ' Yes overwrites this file, OK overwrites this and every later one, and Cancel
                ' ends the batch, leaving earlier files converted or deleted.
                Select Case (New FormIOError("文件：" & SourceName & "已存在，是否覆盖？")).ShowDialog
                    Case DialogResult.Yes
                    Case DialogResult.OK
                        OverWriteAll = True
                    Case DialogResult.Cancel
                        Exit Sub
                End Select
            End If

            ' Image.FromFile holds the source file open until disposal, so the Using block must
            ' end before File.Delete.
            Using SourceImage As Image = Image.FromFile(SourceName)
                SaveImage(SourceImage, NewFileName, GetFormat(ConvertTo))
            End Using

            ' Reached only after Save succeeded; an exception from Save stops the batch with this
            ' source kept.
            If KillMySelf Then
                File.Delete(SourceName)
            End If
        Next

    End Sub

#Region "设置默认参数"
    Public Shared Function SetParameter(ByVal PreviosParameter As Object) As Object

        MemoryObj = PreviosParameter

        Dim OptionForm As New FormPicConvert
        OptionForm.ShowDialog()
        OptionForm.Dispose()

        Return MemoryObj

    End Function
#End Region

    Private Function GetFormat(ByVal FormatStr As String) As ImageFormat
        Select Case FormatStr.ToLower
            Case "bmp"
                Return ImageFormat.Bmp
            Case "png"
                Return ImageFormat.Png
            Case "jpeg"
                Return ImageFormat.Jpeg
            Case "jpg"
                Return ImageFormat.Jpeg
            Case "ico"
                Return ImageFormat.Icon
            Case "gif"
                Return ImageFormat.Gif
        End Select
    End Function

    ''' <summary>
    ''' Saves Pic in Format. GDI+ has no icon encoder (asked for an icon it writes PNG data), so an
    ''' icon is written here: one 32-bit image of the picture's size, rows bottom up, empty mask.
    ''' </summary>
    Friend Shared Sub SaveImage(ByVal Pic As Image, ByVal FileName As String, ByVal Format As ImageFormat)
        If Format.Guid <> ImageFormat.Icon.Guid Then
            Pic.Save(FileName, Format)
            Exit Sub
        End If
        Using Bmp As New Bitmap(Pic), W As New BinaryWriter(File.Create(FileName))
            Dim MaskRow As Integer = ((Bmp.Width + 31) \ 32) * 4
            ' Header of one image, then its entry: width, height (0 is 256), 1 plane, 32 bits, size, offset
            W.Write(New Byte() {0, 0, 1, 0, 1, 0, Bmp.Width Mod 256, Bmp.Height Mod 256, 0, 0, 1, 0, 32, 0})
            W.Write(40 + (Bmp.Width * 4 + MaskRow) * Bmp.Height)
            W.Write(22)
            ' BITMAPINFOHEADER, whose height counts the colour rows and the mask rows
            W.Write(40) : W.Write(Bmp.Width) : W.Write(Bmp.Height * 2) : W.Write(1S) : W.Write(32S) : W.Write(New Byte(23) {})
            For Y = Bmp.Height - 1 To 0 Step -1
                For X = 0 To Bmp.Width - 1
                    W.Write(Bmp.GetPixel(X, Y).ToArgb) ' little-endian: blue, green, red, alpha
                Next
            Next
            W.Write(New Byte(MaskRow * Bmp.Height - 1) {})
        End Using
    End Sub

End Class
