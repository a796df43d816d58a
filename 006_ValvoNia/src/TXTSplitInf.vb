''' <summary>
''' Bundles integer mode fields, a Long count, a ChooseData array and a regex string into one
''' settings value.
''' </summary>
Friend Structure TXTSplitInf
    Public HandleType As Integer
    Public FCount As Long
    Public Count As Integer
    Public FormatType As Integer
    Public FormatInfo() As PluginShared.ChooseData
    Public SearchLimit As Integer
    Public RegexInfo As String
    Public RenameType As Integer
    Public KillMySelf As Boolean
End Structure
