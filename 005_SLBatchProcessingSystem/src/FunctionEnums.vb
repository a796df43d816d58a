''' <summary>
''' 筛选函数的处理选项：FileOnly 逐个判断文件名（HandlingFunction_Choose(String)），FileAndFold
''' 一次判断整组路径（HandlingFunction_Choose(String())）。
''' </summary>
Public Enum FunctionHandleOption
    FileOnly = 0
    FileAndFold = 1
End Enum

''' <summary>
''' 内容函数的处理选项：Regular 只处理首层，Order 可选择层数。
''' </summary>
Public Enum FunctionCanRename
    Regular = 0
    Order = 1
End Enum

''' <summary>
''' 内容函数的处理对象，按 HandleTarget 0、1、2 的顺序。
''' </summary>
Public Enum FunctionHandleTarget
    File = 0
    Folder = 1
    Both = 2
End Enum
