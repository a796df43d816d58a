''' <summary>
''' Groups boolean switches, counts, a ChooseData entry and a KillMySelf flag into one settings
''' value.
''' </summary>
Friend Structure TXTCompressInf
    Public CheckSpace As Boolean
    Public OnlyCheckEnd As Boolean
    Public HandleStartSpace As Boolean
    Public SpaceCount As Integer
    Public HandleSpaceLine As Boolean
    Public CheckRedundance As Boolean
    Public RedundanceInfo As PluginShared.ChooseData
    Public SearchLimit As Integer
    Public KillMySelf As Boolean
End Structure
