''' <summary>
''' Pairs an integer ConvertInf code with a KillMySelf flag as one value.
''' </summary>
Friend Structure TXTConvertInf
    Public ConvertInf As Integer
    Public KillMySelf As Boolean
End Structure
