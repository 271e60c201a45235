''' <summary>
''' Drives the program as a user does. A modal window (the warning, a file dialog, KeyBinder) is
''' answered from a Timer on the test's own thread while the window's loop runs.
''' </summary>
Public Module Window
	Public Sub WhenOpen(title As String, answer As Action(Of Form))
		Dim timer As New Timer With {.Interval = 50}
		AddHandler timer.Tick, Sub()
			For Each f As Form In Application.OpenForms
				If f.Text = title AndAlso f.Visible Then
					timer.Stop()
					answer(f)
					Exit For
				End If
			Next
		End Sub
		timer.Start()
	End Sub
	
	''' <summary>
	''' Types the path into the next file dialog and presses its button; Nothing presses Cancel.
	''' </summary>
	Public Sub AnswerFile(title As String, button As String, path As String)
		WhenOpen(title, Sub(f)
			If path IsNot Nothing Then
				Find(Of ComboBox)(f, Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
			End If
			Find(Of Button)(f, Function(b) b.Text = If(path Is Nothing, "Cancel", button)).PerformClick()
		End Sub)
	End Sub
	
	Public Function Find(Of T As Control)(parent As Control, match As Func(Of T, Boolean)) As T
		For Each c As Control In parent.Controls
			If TypeOf c Is T AndAlso match(CType(c, T)) Then Return CType(c, T)
		Next
		Return Nothing
	End Function
	
	''' <summary>
	''' Shows the main window and answers its warning; warningOverWindow tells whether the window
	''' had loaded and was on screen when the warning came (Mono puts it on screen after Load).
	''' </summary>
	Public Function Start(Optional ByRef warningOverWindow As Boolean = False) As MainForm
		Dim form As New MainForm
		Dim answered As Boolean = False
		Dim loaded As Boolean = False
		Dim over As Boolean = False
		AddHandler form.Load, Sub() loaded = True
		WhenOpen("ATTENTION", Sub(f)
			over = loaded And form.Visible
			answered = True
			f.Close()
		End Sub)
		form.Show()
		Pump(Function() answered)
		warningOverWindow = over
		Return form
	End Function
	
	Public Sub Pump(done As Func(Of Boolean))
		Dim until As Date = Now.AddSeconds(10)
		While Not done() And Now < until
			Application.DoEvents()
		End While
	End Sub
	
	Public Function KeyList(form As Form) As ListView
		Return CType(form.Controls("listView1"), ListView)
	End Function
	
	Public Sub Click(form As Form, button As String)
		CType(form.Controls("toolStrip1"), ToolStrip).Items(button).PerformClick()
	End Sub
	
	''' <summary>
	''' Opens the file through the Open button and its dialog.
	''' </summary>
	Public Sub Open(form As Form, path As String)
		AnswerFile("Open", "Open", path)
		Click(form, "openToolStripButton")
	End Sub
	
	''' <summary>
	''' Writes a file in a new folder and returns its path.
	''' </summary>
	Public Function KeyFile(ParamArray lines As String()) As String
		Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
		IO.Directory.CreateDirectory(folder)
		Dim path As String = IO.Path.Combine(folder, "test.ini")
		IO.File.WriteAllLines(path, lines)
		Return path
	End Function
	
	Public Function Texts(group As ListViewGroup) As String()
		Return group.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray()
	End Function
End Module
