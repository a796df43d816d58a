' Stand-in for Microsoft.VisualBasic's StrConv, whose simplified/traditional Chinese conversions
' throw PlatformNotSupportedException under Mono. Compiled into 002 and 006, where it binds before
' the imported one, so their calls reach it unchanged: those two conversions hand the text to
' Debian's opencc (package opencc); every other conversion goes to the real StrConv.
Friend Module StrConvStub
    Friend Function StrConv(ByVal str As String, ByVal Conversion As VbStrConv, Optional ByVal LocaleID As Integer = 0) As String
        If Conversion <> VbStrConv.TraditionalChinese AndAlso Conversion <> VbStrConv.SimplifiedChinese Then
            Return Strings.StrConv(str, Conversion, LocaleID)
        End If
        Dim Info As New ProcessStartInfo("opencc", If(Conversion = VbStrConv.TraditionalChinese, "-c s2t.json", "-c t2s.json"))
        Info.UseShellExecute = False
        Info.RedirectStandardInput = True
        Info.RedirectStandardOutput = True
        Info.StandardOutputEncoding = New Text.UTF8Encoding(False)
        Using P As Process = Process.Start(Info)
            Dim Bytes As Byte() = Text.Encoding.UTF8.GetBytes(str)
            P.StandardInput.BaseStream.Write(Bytes, 0, Bytes.Length)
            P.StandardInput.Close()
            StrConv = P.StandardOutput.ReadToEnd()
            P.WaitForExit()
        End Using
    End Function
End Module
