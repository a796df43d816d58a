' Shared plugin helpers: a matcher that measures how far a sequence of ChooseData format items
' fits a string from a given position, a filter that drops control codes and the characters " * /
' : < > ? \ |, a forbidden-character loader, a ComboBox parameter reader and a generator of unused
' paths. MemoryObj is the slot that the plugins' SetParameter methods fill before opening a modal
' settings dialog and read back after it closes. In format items, Index -1 carries a literal
' string in Data, 0 is a CR LF line break and 1 is any run of characters, in line with the labels
' in FormatStr.
Imports SLBasicFunction.BasicFunction

Partial Module PluginShared
	Friend MemoryObj As Object
	Friend FormatStr() As String = {"换行符", "任意字符"}

	''' <summary>
	'''  从后面匹配一个的位置
	''' </summary>
	''' <returns>返回这些文件的长度</returns>
	Friend Function GetFormatLength(ByRef Str As String, ByRef StrCount As Integer, ByRef Pos As Integer, ByRef FormatData() As ChooseData) As Integer
		' Items are consumed in order as WorkingPos advances. After an Index 1 item, the next item
		' is searched for one character at a time instead of having to match at once. With Str
		' "ab" & vbCrLf & "cd", Pos 0 and items {-1 "ab", 0}, the literal moves to 2, the line
		' break moves to 4, and 4 is returned. A failed item, or any item still pending once
		' WorkingPos reaches StrCount, returns 0.
		Dim WorkingPos As Integer = Pos
		Dim CanStar As Boolean = False

		For Each Item As ChooseData In FormatData
			Do
				If WorkingPos > StrCount - 1 Then
					GetFormatLength = 0
					Exit Function
				End If

				If CanStar Then
					Select Case Item.Index
						' Consecutive wildcards act as one, because the flag simply stays set.
						Case 1
							'任意字符

						Case -1
							If MatchString(Str, StrCount, WorkingPos, DirectCast(Item.Data, String)) = False Then
								WorkingPos += 1
								Continue Do
							End If
							WorkingPos += (DirectCast(Item.Data, String).Count)
							CanStar = False
						Case 0
							'换行符
							If WorkingPos < (StrCount - 1) Then
								' A line break is recognised only as the CR LF pair, so a lone CR
								' or LF never matches.
								If Str.Chars(WorkingPos) = ControlChars.Cr AndAlso Str.Chars(WorkingPos + 1) = ControlChars.Lf Then
									WorkingPos += 2
									CanStar = False
									Exit Do
								End If
							End If
							WorkingPos += 1
							Continue Do
					End Select
				Else
					Select Case Item.Index
						Case 0
							'换行符
							If WorkingPos < (StrCount - 1) Then
								If Str.Chars(WorkingPos) = ControlChars.Cr AndAlso Str.Chars(WorkingPos + 1) = ControlChars.Lf Then
									WorkingPos += 2
									Exit Do
								End If
							End If
							GetFormatLength = 0
							Exit Function
						Case 1
							'任意字符
							CanStar = True
						Case -1
							If MatchString(Str, StrCount, WorkingPos, DirectCast(Item.Data, String)) = False Then
								GetFormatLength = 0
								Exit Function
							End If
							WorkingPos += (DirectCast(Item.Data, String).Count)
					End Select

				End If
				Exit Do
			Loop
		Next

		GetFormatLength = WorkingPos - Pos
	End Function
	''' <summary>
	'''  从后面匹配一个的位置（限制任意符号搜索码）
	''' </summary>
	''' <returns>返回这些文件的长度</returns>
	Friend Function GetFormatLength(ByRef Str As String, ByRef StrCount As Integer, ByRef Pos As Integer, ByRef FormatData() As ChooseData, ByRef SearchLimit As Integer) As Integer
		' This matches the same way as the overload above, but SearchLimitCount counts the
		' characters skipped while searching after a wildcard and resets once the next item is
		' found. Because the check runs before each attempt, with SearchLimit 2 the item is tried
		' at the current position and the two after it, and then 0 is returned.
		Dim WorkingPos As Integer = Pos
		Dim CanStar As Boolean = False
		Dim SearchLimitCount As Integer = 0

		For Each Item As ChooseData In FormatData
			Do
				If WorkingPos > StrCount - 1 Then
					GetFormatLength = 0
					Exit Function
				End If

				If CanStar Then
					If SearchLimitCount > SearchLimit Then
						GetFormatLength = 0
						Exit Function
					End If

					Select Case Item.Index
						Case 1
							'任意字符

						Case -1
							If MatchString(Str, StrCount, WorkingPos, DirectCast(Item.Data, String)) = False Then
								WorkingPos += 1
								SearchLimitCount += 1
								Continue Do
							End If
							WorkingPos += (DirectCast(Item.Data, String).Count)
							SearchLimitCount = 0
							CanStar = False
						Case 0
							'换行符
							If WorkingPos < (StrCount - 1) Then
								If Str.Chars(WorkingPos) = ControlChars.Cr AndAlso Str.Chars(WorkingPos + 1) = ControlChars.Lf Then
									WorkingPos += 2
									SearchLimitCount = 0
									CanStar = False
									Exit Do
								End If
							End If
							WorkingPos += 1
							SearchLimitCount += 1
							Continue Do
					End Select
				Else
					Select Case Item.Index
						Case 0
							'换行符
							If WorkingPos < (StrCount - 1) Then
								If Str.Chars(WorkingPos) = ControlChars.Cr AndAlso Str.Chars(WorkingPos + 1) = ControlChars.Lf Then
									WorkingPos += 2
									Exit Do
								End If
							End If
							GetFormatLength = 0
							Exit Function
						Case 1
							'任意字符
							CanStar = True
						Case -1
							If MatchString(Str, StrCount, WorkingPos, DirectCast(Item.Data, String)) = False Then
								GetFormatLength = 0
								Exit Function
							End If
							WorkingPos += (DirectCast(Item.Data, String).Count)
					End Select

				End If
				Exit Do
			Loop
		Next

		GetFormatLength = WorkingPos - Pos
	End Function

	Friend Function GetCorrectString(ByRef Str As String) As String
		' The buffer is sized to the input and then trimmed to the number of kept characters, so
		' "a:b?.txt" becomes "ab.txt". An empty input yields an empty string.
		Dim CorrectStr(Str.Count - 1) As Char
		Dim CorrectP As Integer = 0
		For Each CheckStr As Char In Str
			If AscMatch(CheckStr, 0, 31) Then
				Continue For
			End If

			If AscMatch(CheckStr, 127, 255) Then
				Continue For
			End If

			If AscMatch(CheckStr, 34, 34) Then
				Continue For
			End If

			If AscMatch(CheckStr, 42, 42) Then
				Continue For
			End If

			If AscMatch(CheckStr, 47, 47) Then
				Continue For
			End If

			If AscMatch(CheckStr, 58, 58) Then
				Continue For
			End If

			If AscMatch(CheckStr, 60, 60) Then
				Continue For
			End If

			If AscMatch(CheckStr, 62, 63) Then
				Continue For
			End If

			If AscMatch(CheckStr, 92, 92) Then
				Continue For
			End If

			If AscMatch(CheckStr, 124, 124) Then
				Continue For
			End If

			CorrectStr(CorrectP) = CheckStr
			CorrectP += 1
		Next

		Array.Resize(CorrectStr, CorrectP)
		GetCorrectString = New String(CorrectStr)
	End Function

	Friend Function AscMatch(ByVal CheckChar As Char, ByVal FromS As Integer, ByVal ToS As Integer) As Boolean
		If Asc(CheckChar) >= FromS AndAlso Asc(CheckChar) <= ToS Then
			Return True
		Else
			Return False
		End If
	End Function

	Friend Function GetForbiddenString() As List(Of Char)
		Dim TempList As New List(Of Char)
		' Every character of ForbiddenString.txt in the startup folder becomes one list entry,
		' line-break characters included. ReadAllText throws if the file is missing.
		Dim TempStr As String = IO.File.ReadAllText(Application.StartupPath & "\ForbiddenString.txt")
		For F As Integer = 0 To TempStr.Length - 1
			TempList.Add(TempStr.Chars(F))
		Next
		Return TempList
	End Function


	''' <summary>
	'''  获取ComboBox中的数据
	''' </summary>
	''' <returns>返回text数据所记录的Parameter</returns>
	Friend Function GetPreviousParameter(ByRef CallCom As ComboBox) As Object
		' Tag pairs the list index a parameter was made for with that parameter. If there is no
		' Tag, or the selection has moved to another item, Nothing is returned so the old
		' parameter is not reused.
		If CallCom.Tag Is Nothing OrElse CType(CallCom.Tag, ChooseData).Index <> CallCom.SelectedIndex Then
			GetPreviousParameter = Nothing
		Else
			GetPreviousParameter = CType(CallCom.Tag, ChooseData).Data
		End If
	End Function

	''' <summary>
	''' A path that does not exist is returned unchanged. Otherwise a counter 0, 1, 2… is inserted
	''' between the parts from GetP and GetM, rejoined with ".", until a free path appears; the loop
	''' has no upper bound.
	''' </summary>
	Friend Function GetNewName(ByRef OldName As String) As String
		If Not IO.File.Exists(OldName) Then Return OldName

		Dim FileName As String = GetP(OldName, ".")
		Dim FileClass As String = GetM(OldName, ".")

		Dim FileIndex As Integer = 0
		Do
			Dim TempName As String = FileName & FileIndex.ToString & "." & FileClass
			If IO.File.Exists(TempName) = False Then
				Return TempName
			End If
			FileIndex += 1
		Loop
	End Function
End Module
