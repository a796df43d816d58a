' Defines replacement handlers that share one shape. Each has constants for a display name,
' handling type, target, option and priority level. Each also has a constructor taking a parameter
' and an option parameter, an instance HandlingFunction_Replace that maps a string to its
' replacement, and a Shared SetParameter that yields the constructor's parameter. One handler
' spells out a non-negative integer in financial Chinese numerals, one evaluates a user formula on
' a number through CodeBlocks, and three map each character through BasicFunction letter helpers.
Imports System.CodeDom.Compiler
Imports SLBasicFunction

Public Class ConvertTraditionalNumberReplaceSLFunction

    ''' <summary>
    ''' 转繁体中文数字，中文数字字符串显示函数，生成金额中文字符串白话置用，
    ''' </summary>
    ''' <param name="StrEng">要转种的数字字符串 </param>
    Private Function CChinese(ByVal StrEng As String) As String
        Dim intE As Integer, i As Integer
        Dim strChinese As String, StrTemp As String
        ' Blank input returns an empty string; any other text that is non-numeric or contains a
        ' dot or a minus raises error 513.
        If Not IsNumeric(StrEng) Or StrEng Like "*.*" Or StrEng Like "*-*" Then
            If Trim(StrEng) <> "" Then
                Err.Raise(513, Me.ToString, "无效数字")
            End If
            Return ""
        End If
        Const StrNum As String = "零壹贰叁肆伍陆柒捌玖"
        ' Indexed by the digit position from the right, p = intE - i + 1; positions 1, 5, 9 and 13
        ' are blanks that end a group, and the others give 拾, 佰 or 仟.
        Const StrUnit1 As String = " 拾佰仟 拾佰仟 拾佰仟 拾佰仟"
        ' Indexed by p \ 4 + 1, giving a blank for the lowest group and 万, 亿, 兆 at p = 5, 9, 13.
        Const StrUnit2 As String = " 万亿兆"
        ' The round trip through Decimal drops leading zeros, e.g. "007" becomes "7".
        StrEng = CDec(StrEng)
        intE = Len(StrEng)
        For i = 1 To intE
            StrTemp = Mid(StrNum, Val(Mid(StrEng, i, 1)) + 1, 1)
            ' A zero is dropped when the next digit is also zero or when it ends a group, so a run
            ' of zeros collapses to one 零; a lone "0" keeps 零.
            If StrTemp = "零" And Not intE = 1 Then
                If Mid(StrEng, i + 1, 1) = "0" Or (intE - i + 1) Mod 4 = 1 Then StrTemp = ""
            Else
                StrTemp = StrTemp & Trim(Mid(StrUnit1, intE - i + 1, 1))
            End If
            If (intE - i + 1) Mod 4 = 1 Then
                StrTemp = StrTemp & Mid(StrUnit2, (intE - i + 1) \ 4 + 1, 1)
                If i > 3 Then
                    ' A group of four zeros ending here removes the unit just appended, e.g.
                    ' "100000000" gives 壹亿 with no 万.
                    If Mid(StrEng, i - 3, 4) = "0000" Then StrTemp = Left(StrTemp, Len(StrTemp) - 1)
                End If
            End If
            ' Trim removes the blank padding; e.g. "1005" builds 壹仟, "", 零 and 伍 into 壹仟零伍.
            strChinese = strChinese & Trim(StrTemp)
        Next
        Return strChinese
    End Function


    Public Const FunctionName As String = "转繁体中文数字"
    '繁体中文数字转换 
    Public Const HandleType As Integer = HandleFunctionType.Replace_Handle
    Public Const HandleTarget As Integer = ReplaceFunctionHandleTarget.File_Handle
    Public Const HandleOption As Integer = ReplaceFunctionHandleOption.whole_handle
    Public Const PriorityLevel As Integer = 160

    ''' <summary>
    ''' Stateless, so both arguments are ignored, and SetParameter supplies Nothing.
    ''' </summary>
    Sub New(ByVal Parameter, ByVal OptionParameter)

    End Sub


    Public Function HandlingFunction_Replace(ByVal ReplaceStr As String) As String
        Return CChinese(ReplaceStr)
    End Function

    Public Shared Function SetParameter(ByVal PreviosParameter) As Object
        Return Nothing
    End Function

End Class

Public Class MathNumberReplaceSLFunction


    Public Const FunctionName As String = "计算"

    Public Const HandleType As Integer = HandleFunctionType.Replace_Handle
    Public Const HandleTarget As Integer = ReplaceFunctionHandleTarget.File_Handle
    Public Const HandleOption As Integer = ReplaceFunctionHandleOption.whole_handle
    Public Const PriorityLevel As Integer = 200


    Private MathFunc As CodeBlocks

    Public Sub New(ByVal Parameter, ByVal OptionParameter)
        ' The parameter is the formula text, compiled once in Decimal mode, so a formula that does
        ' not compile raises error 513 at construction.
        MathFunc = New CodeBlocks(DirectCast(Parameter, String), 1)
    End Sub

    Public Function HandlingFunction_Replace(ByVal ReplaceStr As String) As String
        ' Decimal.Parse throws on text that is not a number; e.g. formula "x+1" turns "2" into
        ' "3".
        Return DirectCast(MathFunc.DoWork(Decimal.Parse(ReplaceStr)), Decimal).ToString()
    End Function

    Public Shared Function SetParameter(ByVal PreviosParameter) As Object
        ' MemoryObj holds the value across the modal FormMath dialog, and whatever it holds when
        ' the dialog closes is returned as the new parameter.
        MemoryObj = PreviosParameter
        Dim fm As New FormMath
        fm.ShowDialog()
        Return MemoryObj
    End Function
End Class

Public Class ExchangeLettersReplaceSLFunction

    Public Const FunctionName As String = "大小写转换"
    Public Const HandleType As Integer = HandleFunctionType.Replace_Handle
    Public Const HandleTarget As Integer = ReplaceFunctionHandleTarget.File_Handle
    Public Const HandleOption As Integer = ReplaceFunctionHandleOption.word_handle
    Public Const PriorityLevel As Integer = 180

    Public Sub New(ByVal Parameter, ByVal OptionParameter)

    End Sub


    Public Function HandlingFunction_Replace(ByVal ReplaceStr As String) As String
        Dim StrRet As String = ""
        ' Each character is mapped on its own and the pieces are concatenated in order.
        For i As Integer = 0 To ReplaceStr.Count - 1
            StrRet &= BasicFunction.ExchangeLetterAa(ReplaceStr(i))
        Next
        Return StrRet
    End Function

    Public Shared Function SetParameter(ByVal PreviosParameter) As Object
        Return Nothing
    End Function
End Class

Public Class SimplifyLettersReplaceSLFunction

    Public Const FunctionName As String = "转小写"
    Public Const HandleType As Integer = HandleFunctionType.Replace_Handle
    Public Const HandleTarget As Integer = ReplaceFunctionHandleTarget.File_Handle
    Public Const HandleOption As Integer = ReplaceFunctionHandleOption.word_handle
    Public Const PriorityLevel As Integer = 200

    Public Sub New(ByVal Parameter, ByVal OptionParameter)

    End Sub


    Public Function HandlingFunction_Replace(ByVal ReplaceStr As String) As String
        Dim StrRet As String = ""
        For i As Integer = 0 To ReplaceStr.Count - 1
            StrRet &= BasicFunction.ExchangeLetterBig(ReplaceStr(i))
        Next
        Return StrRet
    End Function

    Public Shared Function SetParameter(ByVal PreviosParameter) As Object
        Return Nothing
    End Function
End Class

Public Class TraditinalLettersReplaceSLFunction

    Public Const FunctionName As String = "转大写"
    Public Const HandleType As Integer = HandleFunctionType.Replace_Handle
    Public Const HandleTarget As Integer = ReplaceFunctionHandleTarget.File_Handle
    Public Const HandleOption As Integer = ReplaceFunctionHandleOption.word_handle
    Public Const PriorityLevel As Integer = 190

    Public Sub New(ByVal Parameter, ByVal OptionParameter)

    End Sub


    Public Function HandlingFunction_Replace(ByVal ReplaceStr As String) As String
        Dim StrRet As String = ""
        For i As Integer = 0 To ReplaceStr.Count - 1
            StrRet &= BasicFunction.ExchangeLetterLit(ReplaceStr(i))
        Next
        Return StrRet
    End Function

    Public Shared Function SetParameter(ByVal PreviosParameter) As Object
        Return Nothing
    End Function
End Class
