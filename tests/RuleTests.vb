''' <summary>
''' The rules that the jobs rest on.
''' </summary>
Public Class RuleTests
	<Fact>
	Sub PreOrderingPutsModifiersInOneOrder()
		Using form As New MainForm
			' SHIFT is put ahead of CTRL even though it came second.
			Assert.Equal("Keyboard, A, SHIFT, CTRL", form.PreOrdering("Keyboard, A, CTRL, SHIFT"))
			' Spaces split like commas; unknown, repeated and wrongly cased tokens go.
			Assert.Equal("Joystick1, JoyXAxis, ALT, inverse", form.PreOrdering("Joystick1 JoyXAxis inverse,ALT, ALT, shift, Turbo"))
			Assert.Equal("Mouse, MouseXAxis", form.PreOrdering("Mouse,MouseXAxis"))
			' A device with no key fails; any exception type satisfies this check.
			Assert.ThrowsAny(Of Exception)(Function() form.PreOrdering("Keyboard"))
		End Using
	End Sub
	
	<Fact>
	Sub CancelledOpenKeepsTheLayout()
		Using form As MainForm = JobTests.Opened()
			AnswerFile("Open", "Open", Nothing)
			Click(form, "openToolStripButton")
			' Cancelling the dialog leaves the three groups built from Lines.
			Assert.Equal(3, KeyList(form).Groups.Count)
		End Using
	End Sub
	
	<Fact>
	Sub IniFileKeepsEveryLineOfASectionInOrder()
		' "before any section" is dropped, and "[a]" matches "A" because GetSection ignores case,
		' so "Mouse, MouseXAxis" is appended to A. "x=" gives key x an empty value, not Nothing.
		Dim path As String = KeyFile("before any section", "[A]", "name = value", "Keyboard, A, SHIFT", "; comment", "", "[B]", "x=", "[a]", "Mouse, MouseXAxis")
		Dim ini As New IniFile
		ini.Load(path, False)
		Dim keys As List(Of IniFile.IniSection.IniKey) = ini.GetSection("A").Keys
		Assert.Equal({"name", "Keyboard, A, SHIFT", "; comment", "", "Mouse, MouseXAxis"}, keys.Select(Function(k) k.Name).ToArray())
		Assert.Equal({"value", Nothing, Nothing, Nothing, Nothing}, keys.Select(Function(k) k.Value).ToArray())
		Assert.Null(ini.GetSection("Missing"))
		ini.Save(path)
		' Sections are saved with no empty line between them, and the empty key comes back as an
		' empty line.
		Assert.Equal({"[A]", "name=value", "Keyboard, A, SHIFT", "; comment", "", "Mouse, MouseXAxis", "[B]", "x="}, IO.File.ReadAllLines(path))
		' Without merge, a second file replaces the first.
		ini.Load(KeyFile("[C]"), False)
		Assert.Null(ini.GetSection("A"))
		Assert.Empty(ini.GetSection("C").Keys)
	End Sub
	
	''' <summary>
	''' Opens KeyBinder on a row of its own group, as MainForm does.
	''' </summary>
	Private Shared Function Binder(text As String, Optional ByRef row As ListViewItem = Nothing) As KeyBinder
		Dim list As New ListView
		Dim group As New ListViewGroup("HUD.Log")
		' Tag 0 marks the row as the first of its group.
		row = New ListViewItem(text) With {.Tag = 0}
		group.Items.Add(row)
		list.Items.Add(row)
		list.Groups.Add(group)
		Dim form As New KeyBinder(row)
		' Showing the binder without a modal loop lets the test read its controls directly, with
		' no timer.
		form.Show()
		Return form
	End Function
	
	Private Shared Function Checked(form As KeyBinder) As String
		' The texts are joined in the fixed order checkBox1 to checkBox4, whatever order the row
		' listed them in.
		Return String.Join(" ", From box In {"checkBox1", "checkBox2", "checkBox3", "checkBox4"} Where CType(form.Controls(box), CheckBox).Checked Select form.Controls(box).Text)
	End Function
	
	''' <summary>
	''' The first case shows that the binder accepts "ctrl" and "Shift" in any case, while
	''' PreOrdering drops wrongly cased tokens.
	''' </summary>
	<Theory>
	<InlineData("Keyboard, A, ctrl, Shift", "bindingListTastatur", "A", "SHIFT CTRL", "Keyboard, A, SHIFT, CTRL")>
	<InlineData("Keyboard, NumPad2", "bindingListTastatur", "NumPad2", "", "Keyboard, NumPad2")>
	<InlineData("Mouse, MouseXAxis", "bindingListMaus", "MouseXAxis", "", "Mouse, MouseXAxis")>
	<InlineData("Joystick3, JoyButton2, inverse, ALT", "bindingListCOM", "JoyButton2", "ALT inverse", "Joystick3, JoyButton2, ALT, inverse")>
	Sub KeyBinderRestoresTheRowAndAppliesIt(text As String, keyList As String, key As String, modifiers As String, applied As String)
		Dim row As ListViewItem = Nothing
		Using form As KeyBinder = Binder(text, row)
			Assert.Equal(text.Split(","c)(0), form.Controls("typeList").Text)
			' Exactly one key list, the one for the row's device, is visible.
			Assert.Equal({keyList}, From name In {"bindingListTastatur", "bindingListMaus", "bindingListCOM"} Where form.Controls(name).Visible)
			Assert.Equal(key, form.Controls(keyList).Text)
			Assert.Equal(modifiers, Checked(form))
			CType(form.Controls("button2"), Button).PerformClick()
			Assert.Equal(applied, row.Text)
		End Using
	End Sub
	
	<Fact>
	Sub KeyBinderClearResetAndApplyWithoutDevice()
		Dim row As ListViewItem = Nothing
		Using form As KeyBinder = Binder("Keyboard, A, SHIFT", row)
			CType(form.Controls("button1"), Button).PerformClick()
			Assert.Equal("", form.Controls("typeList").Text)
			Assert.Equal("", Checked(form))
			' button1 clears the type and the boxes; button3 then restores them from the row.
			CType(form.Controls("button3"), Button).PerformClick()
			Assert.Equal("A", form.Controls("bindingListTastatur").Text)
			Assert.Equal("SHIFT", Checked(form))
			' Choosing a device shows its key list alone.
			CType(form.Controls("typeList"), ComboBox).SelectedIndex = 1
			Assert.True(form.Controls("bindingListMaus").Visible)
			Assert.False(form.Controls("bindingListTastatur").Visible)
			CType(form.Controls("button1"), Button).PerformClick()
			CType(form.Controls("button2"), Button).PerformClick()
			' Applying with no device chosen turns the row into a grey placeholder.
			Assert.Equal("< Not defined >", row.Text)
			Assert.Equal(Color.Gray, row.ForeColor)
		End Using
	End Sub
End Class
