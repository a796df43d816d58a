' Shared, stateless helpers for splitting paths, scanning file names by character class,
' converting Chinese script and letter case, padding strings, formatting byte counts and walking
' directory trees. The scanners read forward from a start index and stop at the first character
' outside their class. Most of them test characters through the inclusive range check IsMatch.
' GetP and GetM split a path at its last separator, and CopyDirectory uses GetM to name each
' copied entry. GetEncoding reads only the byte-order mark at the start of a file.
Imports Microsoft.VisualBasic
Imports System
Imports System.Math
Imports System.IO
Imports System.Linq

Public Class BasicFunction
    Public Shared Function GetP(ByVal Ming As String, Optional ByVal G As String = "\") As String
        'Ming = C:\test\p\12.XXX
        'p = C:\test\p
        Dim FindPos As Integer = If(G = "\", Math.Max(InStrRev(Ming, G), InStrRev(Ming, "/")), InStrRev(Ming, G))
        If FindPos = 0 Then Return Ming
        ' A folder directly under the root "/" gives "/", as "C:\media" gives the drive "C:".
        If FindPos = 1 AndAlso Ming.StartsWith("/") Then Return "/"
        Return Left(Ming, FindPos - 1)
    End Function
    Public Shared Function GetM(ByVal Ming As String, Optional ByVal G As String = "\") As String
        'Ming = C:\test\p\12.XXX
        'MM = 12.XXX
        Dim MyStr() As String
        ' "/" is normalised to "\" only for the default separator, so mixed separators split
        ' correctly; a trailing separator makes the last element "".
        MyStr = Split(If(G = "\", Ming.Replace("/", G), Ming), G)
        ' A string with no separator yields one element, so GetM("name") returns "" rather than
        ' "name".
        If MyStr.Count = 1 Then Return ""
        Return MyStr(MyStr.Count - 1)
    End Function

    Public Shared Function FormatPath(ByVal Path As String) As String
        ' Count is the character count; "C:" becomes the root "C:\", longer paths lose trailing
        ' backslashes ("C:\a\" gives "C:\a"), and a length of 3 or less than 2 is kept.
        If Path.Count = 2 Then
            Return Path & "\"
        ElseIf Path.Count > 3 Then
            Return Path.TrimEnd("\"c)
        Else
            Return Path
        End If
    End Function
    ''' <summary>
    ''' Both bounds are inclusive; string literals passed to these ByRef Char parameters go through
    ''' temporaries, so callers' values are never changed.
    ''' </summary>
    Public Shared Function IsMatch(ByRef MatchChar As Char, ByRef FromS As Char, ByRef ToS As Char) As Boolean
        If MatchChar >= FromS AndAlso MatchChar <= ToS Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Shared Function GetLetters(ByRef FileName As String, ByRef StartPos As Integer) As String
        Dim MyString As String = ""
        For n = StartPos To FileName.Count - 1
            If Not IsMatch(FileName(n), "a", "z") AndAlso Not IsMatch(FileName(n), "A", "Z") Then Exit For
            MyString &= FileName(n)
        Next
        Return MyString
    End Function
    Public Shared Function MatchString(ByRef MatchStr As String, ByRef Pos As Integer, ByRef Data As String) As Boolean
        '比较数据
        For n = 0 To Data.Count - 1
            ' Reaching the end of MatchStr before Data is exhausted means no match; an empty Data
            ' always matches.
            If MatchStr.Count = Pos + n Then Return False
            If MatchStr(Pos + n) <> Data(n) Then Return False
        Next
        Return True
    End Function
    Public Shared Function MatchString(ByRef MatchStr As String, ByRef MatchStrCount As Integer, ByRef Pos As Integer, ByRef Data As String) As Boolean
        '比较数据
        For n = 0 To Data.Count - 1
            If MatchStrCount = Pos + n Then Return False
            If MatchStr(Pos + n) <> Data(n) Then Return False
        Next
        Return True
    End Function
    Public Shared Function IsChinese(ByRef CheckChar As Char) As Boolean
        If CheckChar = "" Then Return False

        ' In GB2312 a hanzi takes two bytes, and the lead byte minus &HA0 gives its row; rows 16
        ' to 87 hold the hanzi, so lead byte &HB0 is the first hanzi row.
        Dim MyEncoding As Text.Encoding = Text.Encoding.GetEncoding("GB2312")
        Dim bytes As Byte() = MyEncoding.GetBytes(CheckChar)
        ' ASCII and characters GB2312 cannot encode (replaced by a single "?") give one byte and
        ' so return False.
        If bytes.Count < 2 Then Return False
        Dim hOrder As Integer = bytes(0) - &HA0
        If hOrder >= 16 AndAlso hOrder <= 87 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Shared Function GetSentence(ByRef FileName As String, ByRef StartPos As Integer) As String
        Dim MyString As String = ""
        For n = StartPos To FileName.Count - 1
            If Not IsChinese(FileName(n)) Then Exit For
            MyString &= FileName(n)
        Next
        Return MyString
    End Function
    Public Shared Function GetNum(ByRef FileName As String, ByRef StartPos As Integer) As String
        Dim MyString As String = ""
        For n = StartPos To FileName.Count - 1
            If Not IsMatch(FileName(n), "0", "9") Then Exit For
            MyString &= FileName(n)
        Next
        Return MyString
    End Function
    Public Shared Function MatchNum(ByRef FileName As String, ByRef pos As Integer, ByRef FromS As Decimal, ByRef ToS As Decimal) As Boolean
        Dim MyNum As String = ""
        For n = pos To FileName.Count - 1
            If Not IsMatch(FileName(n), "0", "9") Then Exit For
            MyNum &= FileName(n)
        Next

        ' The caller must place pos on a digit, because CDec fails on the empty run. For "x2023y"
        ' with pos 1 the run is "2023", which is then checked against the inclusive bounds.
        Dim NumI As Decimal = CDec(MyNum)
        If NumI >= FromS AndAlso NumI <= ToS Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Shared Function ExchangeChSimpleComplex(ByVal OData As Char) As String
        '中文简体繁体转换
        ExchangeChSimpleComplex = StrConv(OData, vbTraditionalChinese)
        ' The value is first converted to Traditional; if nothing changed, it is taken as already
        ' Traditional and converted to Simplified, so each call toggles the script.
        If String.Equals(ExchangeChSimpleComplex, OData) Then
            ExchangeChSimpleComplex = StrConv(OData, vbSimplifiedChinese)

        End If
    End Function
    Public Shared Function ExchangeChSimpleComplex(ByVal OData As String) As String
        '中文简体繁体转换
        ExchangeChSimpleComplex = StrConv(OData, vbTraditionalChinese)
        If String.Equals(ExchangeChSimpleComplex, OData) Then
            ExchangeChSimpleComplex = StrConv(OData, vbSimplifiedChinese)

        End If
    End Function
    Public Shared Function ExchangeLetterLit(ByVal OData As Char) As String
        ' The ASCII offset of 32 maps 'a' (97) to 'A' (65); any other character is returned
        ' unchanged.
        If IsMatch(OData, "a", "z") Then Return Chr(Asc(OData) - 32)
        Return OData
    End Function
    Public Shared Function ExchangeLetterBig(ByVal OData As Char) As String
        If IsMatch(OData, "A", "Z") Then Return Chr(Asc(OData) + 32)
        Return OData
    End Function
    Public Shared Function ExchangeLetterAa(ByVal OData As Char) As String
        ' Case toggle: lowercase is raised here and everything else goes to ExchangeLetterBig,
        ' which lowers uppercase.
        If IsMatch(OData, "a", "z") Then Return Chr(Asc(OData) - 32)
        Return ExchangeLetterBig(OData)
    End Function
    Public Shared Function CompleteString(ByRef OData As String, ByRef Fill As Integer, ByRef Content As String) As String
        Select Case Fill
            Case 0
                Return OData
            Case Is > 0
                Dim MyStrP As String = OData
                Dim NowPos As Integer = 0
                ' Left-pads by cycling through Content from its first character. "7" with Fill 3
                ' and "0" gives "007", and "x" with Fill 4 and "ab" gives "abax". Strings already
                ' at Fill length or longer are returned unchanged.
                Do Until MyStrP.Count >= Fill
                    MyStrP = Content(NowPos) & MyStrP
                    NowPos += 1
                    If NowPos = Content.Count Then
                        NowPos = 0
                    End If
                Loop
                Return MyStrP
            Case Else
                Return OData
        End Select
    End Function
    Public Shared Function TransformLength(ByVal Length As Long) As String
        If Length < 1024 Then
            Return Length.ToString & "B"
        End If

        Dim MyNum As Byte = 0
        ' Each pass divides by 1024 and stores the result back into a Long, rounding to whole
        ' numbers; MyNum counts the passes. For 5,000,000 one pass gives 4883, and 4883/1024
        ' rounds to "4.77Mb".
        Do Until Length < 1024 * 1024
            Length = Length / 1024
            MyNum += 1
        Loop
        TransformLength = Math.Round(Length / 1024, 2).ToString
        ' More than three passes leave the number without a unit suffix.
        Select Case MyNum
            Case 0
                TransformLength &= "Kb"
            Case 1
                TransformLength &= "Mb"
            Case 2
                TransformLength &= "Gb"
            Case 3
                TransformLength &= "Tb"
        End Select
    End Function

    Public Shared Function MathFolderLength(ByRef Folder As String) As Decimal
        MathFolderLength = 0
        For Each MyFolder In Directory.GetDirectories(Folder)
            ' Calling with an argument recurses into the subfolder instead of reading the return
            ' variable.
            MathFolderLength += MathFolderLength(MyFolder)
        Next
        For Each myFile In Directory.GetFiles(Folder)
            MathFolderLength += New FileInfo(myFile).Length
        Next
    End Function
    Public Shared Sub CopyDirectory(ByRef sourceDirName As String, ByRef destDirName As String)

        '如果目标路径不存在,则创建目标路径  
        If Not Directory.Exists(destDirName) Then
            ' CreateDirectory also creates any missing parent folders.
            Directory.CreateDirectory(destDirName)
        End If

        For Each myDir In Directory.GetDirectories(sourceDirName)
            ' Each subfolder is mirrored under its last path segment, and the recursion creates it
            ' on entry.
            CopyDirectory(myDir, destDirName & "\" & GetM(myDir))
        Next

        For Each myFile In Directory.GetFiles(sourceDirName)
            ' File.Copy without the overwrite flag throws when the target file already exists.
            File.Copy(myFile, destDirName & "\" & GetM(myFile))
        Next
    End Sub

    Public Shared Function GetEncoding(ByRef TXTFile As String) As Text.Encoding
        ' FileShare.ReadWrite allows the file to be read while another process has it open for
        ' writing.
        Using fs As FileStream = New FileStream(TXTFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            '判断文件长度是否小于两个字节，如果小于则关闭文件流，并返回ANSI编码。  
            If fs.Length < 2 Then
                Return Text.Encoding.Default
            End If

            '文件长度大于两个字节，开始读取前两个字节  
            Dim byte1 As Byte = CType(fs.ReadByte(), Byte)
            Dim byte2 As Byte = CType(fs.ReadByte(), Byte)

            '判断Unicode Big-endian和Unicode little-endian格式  
            '如果byte1的十六进制是“0xFE”，并且byte2的十六进制是“0xFF”，则是Unicode Big-endian编码  
            '如果byte1的十六进制是“0xFF”，并且byte2的十六进制是“0xFE”，则是Unicode little-endian编码  
            If byte1 = 254 AndAlso byte2 = 255 Then
                Return Text.Encoding.BigEndianUnicode
            End If

            ' When the third byte is 255, the FF FE check falls through and ends at Default; a
            ' file of exactly two bytes leaves byte3 at 0 and gives UTF-16 little-endian.
            If byte1 = 255 AndAlso byte2 = 254 Then
                Dim byte3 As Byte
                If fs.Length >= 3 Then byte3 = CType(fs.ReadByte(), Byte)
                If byte3 <> 255 Then
                    Return Text.Encoding.Unicode
                End If
            End If

            '如果前两个字节是EF和BB，那么我们将使用UTF-8编码  
            If byte1 = 239 AndAlso byte2 = 187 Then
                Dim byte3 As Byte
                If fs.Length >= 3 Then byte3 = CType(fs.ReadByte(), Byte)
                If byte3 = 191 Then
                    Return Text.Encoding.UTF8
                End If
            End If

            '如果前两个字节不是上述情况匹配，那么我们使用默认编码格式ANSI  
            Return Text.Encoding.Default
        End Using
    End Function
End Class
