' Stand-in for the third-party GIF library Gif.Components (AnimatedGifEncoder, GifDecoder) that
' PicWaterMarkSLFunction uses and that no package registry here serves; only the members the
' plug-in calls. System.Drawing quantizes and compresses each frame (a one-frame GIF); the
' encoder joins those frames into one animated GIF, the decoder reads the frame delays of a file.

''' <summary>
''' Writes an animated GIF: Start, SetRepeat, then SetDelay/AddFrame per frame, then Finish.
''' </summary>
Public Class AnimatedGifEncoder
    Private Output As IO.Stream
    Private Repeat As Integer = -1
    Private Delay As Integer
    Private FirstFrame As Boolean

    ''' <summary>Creates the file and waits for the first frame.</summary>
    Public Sub Start(ByVal File As String)
        Output = New IO.FileStream(File, IO.FileMode.Create)
        FirstFrame = True
    End Sub

    ''' <summary>0 loops forever, n loops n times, -1 (the default) plays once.</summary>
    Public Sub SetRepeat(ByVal Iterations As Integer)
        Repeat = Iterations
    End Sub

    ''' <summary>Delay in milliseconds for the frames added after this call.</summary>
    Public Sub SetDelay(ByVal Ms As Integer)
        Delay = CInt(Math.Round(Ms / 10))
    End Sub

    ''' <summary>Appends the image's active frame.</summary>
    Public Sub AddFrame(ByVal Frame As Image)
        Dim G() As Byte
        Using Copy As New Bitmap(Frame), Ms As New IO.MemoryStream
            Copy.Save(Ms, Imaging.ImageFormat.Gif)
            G = Ms.ToArray
        End Using
        Dim Table As Integer = TableLength(G(10))
        If FirstFrame Then
            ' Header and logical screen (size of the first frame, no global colour table), then
            ' the NETSCAPE2.0 loop block.
            Write(Text.Encoding.ASCII.GetBytes("GIF89a"))
            Write({G(6), G(7), G(8), G(9), CByte(G(10) And &H70), 0, 0})
            If Repeat >= 0 Then
                Write({&H21, &HFF, 11})
                Write(Text.Encoding.ASCII.GetBytes("NETSCAPE2.0"))
                Write({3, 1, CByte(Repeat And &HFF), CByte(Repeat >> 8 And &HFF), 0})
            End If
            FirstFrame = False
        End If
        Dim Control As Byte = 0, Transparent As Byte = 0
        Dim Pos As Integer = 13 + Table
        Do While G(Pos) = &H21
            If G(Pos + 1) = &HF9 Then Control = G(Pos + 3) And 1 : Transparent = G(Pos + 6)
            Pos = SkipBlocks(G, Pos + 2)
        Loop
        ' Graphic control: the delay, and the frame's transparent index if it has one.
        Write({&H21, &HF9, 4, Control, CByte(Delay And &HFF), CByte(Delay >> 8 And &HFF), Transparent, 0})
        ' Image descriptor; the one-frame GIF's global colour table becomes the local one.
        Dim Descriptor(9) As Byte
        Array.Copy(G, Pos, Descriptor, 0, 10)
        If Table > 0 AndAlso (Descriptor(9) And &H80) = 0 Then Descriptor(9) = CByte((Descriptor(9) And &H40) Or &H80 Or (G(10) And 7))
        Write(Descriptor)
        If Table > 0 AndAlso (G(Pos + 9) And &H80) = 0 Then Output.Write(G, 13, Table)
        ' Then the frame's own colour table, if any, and its compressed data.
        Dim DataEnd As Integer = SkipBlocks(G, Pos + 11 + TableLength(G(Pos + 9)))
        Output.Write(G, Pos + 10, DataEnd - Pos - 10)
    End Sub

    ''' <summary>Writes the trailer and closes the file.</summary>
    Public Sub Finish()
        Output.WriteByte(&H3B)
        Output.Close()
    End Sub

    Private Sub Write(ByVal Bytes() As Byte)
        Output.Write(Bytes, 0, Bytes.Length)
    End Sub
End Class

''' <summary>
''' Reads a GIF file's frames and their delays.
''' </summary>
Public Class GifDecoder
    Private Delays As New List(Of Integer)

    Public Sub Read(ByVal File As String)
        Dim G() As Byte = IO.File.ReadAllBytes(File)
        Dim Delay As Integer = 0
        Dim Pos As Integer = 13 + TableLength(G(10))
        Delays.Clear()
        Do While Pos < G.Length
            Select Case G(Pos)
                Case &H21
                    ' A graphic control extension sets the delay (in 1/100 s) of the next image.
                    If G(Pos + 1) = &HF9 Then Delay = (G(Pos + 4) Or CInt(G(Pos + 5)) << 8) * 10
                    Pos = SkipBlocks(G, Pos + 2)
                Case &H2C
                    Delays.Add(Delay)
                    Delay = 0
                    Pos = SkipBlocks(G, Pos + 11 + TableLength(G(Pos + 9)))
                Case Else
                    Exit Do
            End Select
        Loop
    End Sub

    ''' <summary>The delay of frame N in milliseconds.</summary>
    Public Function GetDelay(ByVal N As Integer) As Integer
        Return Delays(N)
    End Function
End Class

Friend Module GifBlocks
    ''' <summary>Bytes of the colour table that a packed field announces (0 without one).</summary>
    Friend Function TableLength(ByVal Packed As Byte) As Integer
        If (Packed And &H80) = 0 Then Return 0
        Return 3 * (2 << (Packed And 7))
    End Function

    ''' <summary>Skips the data sub-blocks starting at Pos and returns the position after them.</summary>
    Friend Function SkipBlocks(ByVal G() As Byte, ByVal Pos As Integer) As Integer
        Do While G(Pos) <> 0
            Pos += G(Pos) + 1
        Loop
        Return Pos + 1
    End Function
End Module
