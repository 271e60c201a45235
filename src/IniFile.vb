''' <summary>
''' Reads and writes the key files. A "[Section]" line starts a section, and every other line in it
''' is one of its keys, in file order: "name=value" is a key with a value, and any other line (a
''' binding such as "Keyboard, A, SHIFT", a ";" comment or an empty line) is a key with that line as
''' its name and no value.
''' </summary>
Public Class IniFile
	Private sections As New List(Of IniSection)
	
	''' <summary>
	''' Reads a file. Without merge, the sections held before are dropped first; with it, keys of a
	''' section held already are added to that section.
	''' </summary>
	Public Sub Load(fileName As String, merge As Boolean)
		If Not merge Then sections.Clear()
		' Lines before the first section belong to none and are passed over.
		Dim section As IniSection = Nothing
		For Each line As String In IO.File.ReadAllLines(fileName)
			Dim text As String = line.Trim()
			If text.StartsWith("[") And text.EndsWith("]") Then
				section = AddSection(text.Substring(1, text.Length - 2).Trim())
			ElseIf section IsNot Nothing Then
				Dim equals As Integer = text.IndexOf("="c)
				If equals > 0 Then
					section.AddKey(text.Substring(0, equals).Trim()).Value = text.Substring(equals + 1).Trim()
				Else
					section.AddKey(text)
				End If
			End If
		Next
	End Sub
	
	''' <summary>
	''' Returns the section of that name, or Nothing when none is held.
	''' </summary>
	Public Function GetSection(name As String) As IniSection
		For Each section As IniSection In sections
			If String.Equals(section.Name, name, StringComparison.OrdinalIgnoreCase) Then Return section
		Next
		Return Nothing
	End Function
	
	''' <summary>
	''' Returns the section of that name, added after the others when none is held.
	''' </summary>
	Public Function AddSection(name As String) As IniSection
		Dim section As IniSection = GetSection(name)
		If section Is Nothing Then
			section = New IniSection(name)
			sections.Add(section)
		End If
		Return section
	End Function
	
	''' <summary>
	''' Writes the sections and their keys in the order added. A key without a value is written as
	''' its name alone, so an empty key stays an empty line.
	''' </summary>
	Public Sub Save(fileName As String)
		Dim lines As New List(Of String)
		For Each section As IniSection In sections
			lines.Add("[" & section.Name & "]")
			For Each key As IniSection.IniKey In section.Keys
				If key.Value Is Nothing Then
					lines.Add(key.Name)
				Else
					lines.Add(key.Name & "=" & key.Value)
				End If
			Next
		Next
		IO.File.WriteAllLines(fileName, lines)
	End Sub
	
	Public Class IniSection
		Public ReadOnly Name As String
		Public ReadOnly Keys As New List(Of IniKey)
		
		Friend Sub New(name As String)
			Me.Name = name
		End Sub
		
		''' <summary>
		''' Adds a key after the others, also when one of that name is held already.
		''' </summary>
		Public Function AddKey(name As String) As IniKey
			Dim key As New IniKey(name)
			Keys.Add(key)
			Return key
		End Function
		
		Public Class IniKey
			Public ReadOnly Name As String
			' Nothing for a key without a value.
			Public Value As String = Nothing
			
			Friend Sub New(name As String)
				Me.Name = name
			End Sub
		End Class
	End Class
End Class
