Partial Module PluginShared
#Region "Class"
	Friend Class DateType
		Friend ChangeType As Integer
		Friend DateFormat As String

	End Class
#End Region

#Region "Structure"
	''' <summary>
	''' Index names the kind of token or the ComboBox selection it belongs to. Data holds that
	''' entry's parameter.
	''' </summary>
	Friend Structure ChooseData
		Dim Index As Integer
		Dim Data As Object
	End Structure
#End Region

#Region "Enum"
	''' <summary>
	''' HandleType of a function: 2 is a replace function.
	''' </summary>
	Friend Enum HandleFunctionType
		Replace_Handle = 2
	End Enum

	''' <summary>
	''' HandleTarget of a replace function: 0 works on the file name.
	''' </summary>
	Friend Enum ReplaceFunctionHandleTarget
		File_Handle = 0
	End Enum

	''' <summary>
	''' HandleOption of a replace function, the kind it replaces: 5 数, 6 单词.
	''' </summary>
	Friend Enum ReplaceFunctionHandleOption
		whole_handle = 5
		word_handle = 6
	End Enum
#End Region

End Module
