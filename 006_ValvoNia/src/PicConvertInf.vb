''' <summary>
''' Carries a format string and a KillMySelf flag together as one settings value.
''' </summary>
Friend Structure PicConvertInf
    Public Format As String
    Public KillMySelf As Boolean
End Structure
