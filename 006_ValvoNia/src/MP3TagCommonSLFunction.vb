' Returns one text field of an MP3 file's trailing 128-byte tag, chosen by the InfType integer
' given to the constructor. Values 0, 1 and 2 read the 30-byte fields at offsets 3, 33 and 63, and
' 3 reads the 4 bytes at offset 93. A file whose extension is not mp3 gives an empty string
' without being opened.
Imports SLBasicFunction
Imports System.IO

Public Class MP3TagCommonSLFunction
    Public Const FunctionName As String = "MP3信息" 'Name

    Public Const HandleType As Integer = 1

    Public Const HandleTarget As Integer = 1 '文件

    Public Const HandleOption As Integer = 0

    Public Const PriorityLevel As Integer = 160

    Private InfType As Integer

    Public Sub New(ByVal Parameter As Object, ByVal OptionParameter As Object)
        InfType = DirectCast(Parameter, Integer)
    End Sub

    Public Function HandlingFunction_Common(ByVal FileName As String) As String

        If BasicFunction.GetM(FileName, ".").ToLower = "mp3" Then

            Using FS As New FileStream(FileName, FileMode.Open, FileAccess.Read)
                Dim Inf As String
                Dim Bf(127) As Byte
                ' Seeking 128 bytes back from the end needs a file of at least 128 bytes; a
                ' shorter file makes the seek throw instead of returning an empty string.
                FS.Seek(-128, SeekOrigin.End)
                FS.Read(Bf, 0, 128)
                ' A file without the tag (it begins "TAG") has no such information.
                If System.Text.Encoding.ASCII.GetString(Bf, 0, 3) <> "TAG" Then Return ""
                Select Case InfType
                    Case 0
                        ' Encoding.Default decodes with the machine's default code page, so how
                        ' non-ASCII bytes come out depends on that setting.
                        Inf = System.Text.Encoding.Default.GetString(Bf, 3, 30).TrimEnd.Replace("\0", "")
                        TrimEnd(Inf)
                        Return Inf
                    Case 1
                        Inf = System.Text.Encoding.Default.GetString(Bf, 33, 30).TrimEnd.Replace("\0", "")
                        TrimEnd(Inf)
                        Return Inf
                    Case 2
                        Inf = System.Text.Encoding.Default.GetString(Bf, 63, 30).TrimEnd.Replace("\0", "")
                        TrimEnd(Inf)
                        Return Inf
                    Case 3
                        Inf = System.Text.Encoding.Default.GetString(Bf, 93, 4).TrimEnd.Replace("\0", "")
                        TrimEnd(Inf)
                        Return Inf
                End Select
            End Using
        Else
            Return ""
        End If


    End Function

    ''' <summary>
    ''' Cuts the array just before its first zero character, so A, B, zero, C becomes A, B. A zero
    ''' in the first slot leaves an empty array, and an array with no zero is left as it is.
    ''' </summary>
    Private Sub TrimEnd(ByRef chars() As Char)
        For i = 0 To chars.Count - 1
            If Asc(chars(i)) = 0 Then
                ReDim Preserve chars(i - 1)
                Exit For
            End If
        Next
    End Sub

#Region "设置默认参数"
    Public Shared Function SetParameter(ByVal PreviosParameter As Object) As Object

        MemoryObj = PreviosParameter

        Dim OptionForm As New FormMP3Tag
        OptionForm.ShowDialog()
        OptionForm.Dispose()

        Return MemoryObj

    End Function
#End Region

End Class
