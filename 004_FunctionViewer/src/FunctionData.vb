' Describes plugin functions found by reflection: any type in an assembly whose full name ends in
' "SLFunction" becomes a FunctionData whose fields are copied from that type's public shared
' fields. Entries compare and sort by PriorityLevel alone, highest first. Private placeholders
' with no type behind them serve as each category's default entry. FunctionEXData adds
' content-function fields read from the same type, and SetInformation forwards a value to the
' type's shared SetParameter method.
Imports Microsoft.VisualBasic


Public Class FunctionData
    Implements IComparable
    Implements IComparable(Of FunctionData)

    ''' <summary>
    ''' The form routes by HandleType (-1 range, 0 filter, 1 common, 2 replace, 3 content), then by
    ''' HandleTarget or HandleOption within it.
    ''' </summary>
    Public FunctionName As String, HandleType As Integer, HandleTarget As Integer, HandleOption As Integer, PriorityLevel As Integer
    Public FunctionType As System.Type
    Public Sub New(ByVal NewFunctionType As Type)
        FunctionType = NewFunctionType
        If FunctionType IsNot Nothing Then
            ' GetValue(Nothing) reads a shared field and is converted implicitly. If a named field
            ' is missing, GetField returns Nothing and this line throws NullReferenceException.
            FunctionName = FunctionType.GetField("FunctionName").GetValue(Nothing)
            HandleTarget = FunctionType.GetField("HandleTarget").GetValue(Nothing)
            HandleOption = FunctionType.GetField("HandleOption").GetValue(Nothing)
            PriorityLevel = FunctionType.GetField("PriorityLevel").GetValue(Nothing)
            HandleType = FunctionType.GetField("HandleType").GetValue(Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Builds an entry with no type behind it. FunctionType stays Nothing, so SetInformation returns
    ''' Nothing for it.
    ''' </summary>
    Private Sub New(ByVal NewFunctionName As String, ByVal NewHandleType As Integer, ByVal NewHandleTarget As Integer, ByVal NewHandleOption As Integer, ByVal NewPriorityLevel As Integer)
        FunctionName = NewFunctionName
        HandleType = NewHandleType
        HandleTarget = NewHandleTarget
        HandleOption = NewHandleOption
        PriorityLevel = NewPriorityLevel
    End Sub


    ''' <summary>
    ''' All six operators look only at PriorityLevel, so = is true for two different functions of
    ''' equal priority. No operator compares names or types, and a Nothing operand throws.
    ''' </summary>
    Public Shared Operator <(ByVal Func1 As FunctionData, ByVal Func2 As FunctionData) As Boolean
        Return Func1.PriorityLevel < Func2.PriorityLevel
    End Operator

    Public Shared Operator >(ByVal Func1 As FunctionData, ByVal Func2 As FunctionData) As Boolean
        Return Func1.PriorityLevel > Func2.PriorityLevel
    End Operator

    Public Shared Operator >=(ByVal Func1 As FunctionData, ByVal Func2 As FunctionData) As Boolean
        Return Func1.PriorityLevel >= Func2.PriorityLevel
    End Operator

    Public Shared Operator <=(ByVal Func1 As FunctionData, ByVal Func2 As FunctionData) As Boolean
        Return Func1.PriorityLevel <= Func2.PriorityLevel
    End Operator

    Public Shared Operator =(ByVal Func1 As FunctionData, ByVal Func2 As FunctionData) As Boolean
        Return Func1.PriorityLevel = Func2.PriorityLevel
    End Operator

    Public Shared Operator <>(ByVal Func1 As FunctionData, ByVal Func2 As FunctionData) As Boolean
        Return Func1.PriorityLevel <> Func2.PriorityLevel
    End Operator

    ''' <summary>
    ''' The order is reversed so that an ascending sort puts higher priority first: priority 20
    ''' against 10 returns -1. A non-FunctionData or Nothing argument makes the cast or the operator
    ''' throw, and the Catch turns that into -1.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        Try
            Dim BaseData As FunctionData = obj
            If Me = BaseData Then
                Return 0
            ElseIf Me > BaseData Then
                Return -1
            Else
                Return 1
            End If
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' The same reversed rule applies as in the Object overload, but there is no Catch, so other
    ''' must not be Nothing.
    ''' </summary>
    Public Function CompareTo(ByVal other As FunctionData) As Integer Implements IComparable(Of FunctionData).CompareTo
        If Me = other Then
            Return 0
        ElseIf Me > other Then
            Return -1
        Else
            Return 1
        End If
    End Function

    '外部访问函数：获得范围类型空数据
    Public Shared Function GetNullRangeFunction() As FunctionData
        ' Placeholders use priority 10000, so they sort ahead of any plugin entry with a lower
        ' PriorityLevel; HandleTarget and HandleOption stay 0.
        Return New FunctionData("全名", -1, 0, 0, 10000)
    End Function

    '外部访问函数：获得筛选类型空数据
    Public Shared Function GetNullChooseFunction() As FunctionData
        Return New FunctionData("全部", 0, 0, 0, 10000)
    End Function

    '外部访问函数：获得通配修改类型空数据
    Public Shared Function GetNullCommonFunction() As FunctionData
        Return New FunctionData("该文件名", 1, 0, 0, 10000)
    End Function

    '外部访问函数：获得逻辑替换类型空数据
    Public Shared Function GetNullReplaceFunction(ByVal FuncName As String) As FunctionData
        ' Unlike the other placeholders, the caller supplies the display name.
        Return New FunctionData(FuncName, 2, 0, 0, 10000)
    End Function

    '外部访问函数：设置信息
    Public Function SetInformation(ByRef PreviousParameter As Object) As Object
        ' Otherwise the shared SetParameter is invoked with one argument. Because the argument
        ' travels inside a new array, a ByRef change made by SetParameter is not copied back to
        ' PreviousParameter.
        If FunctionType Is Nothing Then Return Nothing
        Return FunctionType.GetMethod("SetParameter").Invoke(Nothing, New Object() {PreviousParameter})
    End Function

    '外部访问函数：从程序集中获得函数数据列表
    Public Shared Function GetFunctions(ByVal NewDllAssembly As System.Reflection.Assembly) As FunctionData()
        Dim NewList As New List(Of FunctionData)
        ' One entry is created per matching type, in the order GetTypes returns them.
        For Each RenameType As Type In GetRenameTypes(NewDllAssembly)
            NewList.Add(New FunctionData(RenameType))
        Next
        Return NewList.ToArray
    End Function

    '外部访问函数：从dll中获得改名函数列表
    Public Shared Function GetRenameTypes(ByRef DllAssembly As System.Reflection.Assembly) As System.Type()
        Dim NewList As New List(Of System.Type)
        For Each OneType As Type In DllAssembly.GetTypes
            ' Count here is the number of characters in the name, so names shorter than ten
            ' characters are skipped. "Demo.UpperSLFunction" matches because its last ten
            ' characters are "SLFunction".
            If OneType.FullName.Count >= 10 Then
                If Microsoft.VisualBasic.Right(OneType.FullName, 10) = "SLFunction" Then
                    NewList.Add(OneType)
                End If
            End If
        Next
        Return NewList.ToArray
    End Function
End Class

Public Class FunctionEXData
    Inherits FunctionData
    ''' <summary>
    ''' These are extra fields carried only by content functions (HandleType 3); the form shows each
    ''' one as a column.
    ''' </summary>
    Public ImagePath As String, Group As String, ExtensionName As HashSet(Of String), Description As String, RequireFileNames As Boolean

    Public Sub New(ByVal NewFunctionType As Type)
        MyBase.New(NewFunctionType)
        ImagePath = FunctionType.GetField("ImagePath").GetValue(Nothing)
        Group = FunctionType.GetField("Group").GetValue(Nothing)
        ' The text is lowercased, split on spaces with empty pieces dropped, and stored as a set:
        ' "JPG  png jpg" becomes {jpg, png}.
        ExtensionName = New HashSet(Of String)(CStr(FunctionType.GetField("ExtensionName").GetValue(Nothing)).ToLower.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries))
        Description = FunctionType.GetField("Description").GetValue(Nothing)
        ' The value is read as Object and converted to Boolean implicitly; a value that cannot
        ' convert throws InvalidCastException.
        RequireFileNames = FunctionType.GetField("RequireFileNames").GetValue(Nothing)
    End Sub

    ''' <summary>
    ''' Every field is read again from the same type rather than copied from OFunctionData. A
    ''' placeholder with no FunctionType cannot be converted and fails at the first GetField.
    ''' </summary>
    Public Sub New(ByVal OFunctionData As FunctionData)
        MyBase.New(OFunctionData.FunctionType)
        ImagePath = FunctionType.GetField("ImagePath").GetValue(Nothing)
        Group = FunctionType.GetField("Group").GetValue(Nothing)
        ExtensionName = New HashSet(Of String)(CStr(FunctionType.GetField("ExtensionName").GetValue(Nothing)).ToLower.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries))
        Description = FunctionType.GetField("Description").GetValue(Nothing)
        RequireFileNames = FunctionType.GetField("RequireFileNames").GetValue(Nothing)
    End Sub
End Class
