Partial Module Function1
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

End Module
