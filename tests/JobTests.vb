<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' One test a job, through the main window's own buttons and handlers.
''' </summary>
Public Class JobTests
	' Listed sections out of the list's order, an unlisted one, a comment, an empty line, modifiers
	' out of order, a group longer than four, "Keyboard, P" in three groups and "Keyboard, F2" in two.
	Public Shared ReadOnly Lines As String() = {
		"[Properties]", "name=test",
		"[SpaceFlight.Pause]", "Keyboard, P", "; a comment", "", "Keyboard, A, CTRL, SHIFT",
		"[Unlisted.Action]", "Keyboard, U",
		"[fcGraphicsDeviceD3D.TakeScreenShot]", "Keyboard, F1", "Keyboard, F2", "Mouse, MouseXAxis", "Keyboard, F4", "Keyboard, P",
		"[HUD.Log]", "Keyboard, P", "Joystick2, JoyButton5, inverse, SHIFT", "Keyboard, F2"}
	
	''' <summary>
	''' Starts the main window and opens Lines in it.
	''' </summary>
	Public Shared Function Opened() As MainForm
		' Start pumps events until the warning is closed, so the Open dialog raised next is the
		' one window the timer set up by Open is waiting for.
		Dim form As MainForm = Start()
		Open(form, KeyFile(Lines))
		Return form
	End Function
	
	''' <summary>
	''' This is the back colour expected on a row whose binding also appears in another group; Color
	''' equality compares all four channels, so the alpha of 128 must match as well.
	''' </summary>
	Shared ReadOnly Red As Color = Color.FromArgb(128, 255, 220, 220)
	
	<Fact>
	Sub StartShowsTheWarningOverTheWindow()
		Dim over As Boolean
		Using form As MainForm = Start(over)
			Assert.True(over)
			Assert.Equal(16, form.Icon.Width)
		End Using
	End Sub
	
	<Fact>
	Sub NewMakesEveryGroupWithFourPlaceholders()
		Using form As MainForm = Start()
			Click(form, "newToolStripButton")
			Dim groups As ListViewGroupCollection = KeyList(form).Groups
			' New is expected to build one group for each listed section, 112 of them, with
			' TakeScreenShot first, however the file orders them.
			Assert.Equal(112, groups.Count)
			Assert.Equal("fcGraphicsDeviceD3D.TakeScreenShot", groups(0).Header)
			For Each group As ListViewGroup In groups
				Assert.Equal({"< Not defined >", "< Not defined >", "< Not defined >", "< Not defined >"}, Texts(group))
				Assert.Equal(Color.Gray, group.Items(3).ForeColor)
			Next
		End Using
	End Sub
	
	<Fact>
	Sub OpenKeepsListedSectionsInListOrder()
		Using form As MainForm = Opened()
			Dim groups As ListViewGroupCollection = KeyList(form).Groups
			' The groups follow the program's list and not the file, where Pause comes first;
			' Properties and Unlisted.Action get no group.
			Assert.Equal({"fcGraphicsDeviceD3D.TakeScreenShot", "SpaceFlight.Pause", "HUD.Log"}, groups.Cast(Of ListViewGroup).Select(Function(g) g.Header).ToArray())
			' TakeScreenShot holds five bindings in Lines, so its group grows past four rows
			' instead of dropping the fifth.
			Assert.Equal(5, groups(0).Items.Count)
			' In Pause the comment and the empty line are dropped, CTRL and SHIFT are reordered,
			' and two placeholders fill the group to four rows.
			Assert.Equal({"Keyboard, P", "Keyboard, A, SHIFT, CTRL", "< Not defined >", "< Not defined >"}, Texts(groups(1)))
			' Tag holds the row's index within its group, 3 for the fourth row.
			Assert.Equal(3, groups(1).Items(3).Tag)
		End Using
	End Sub
	
	<Fact>
	Sub SaveWritesTheGroupsNamedAfterTheFile()
		Using form As MainForm = Opened()
			Dim path As String = IO.Path.Combine(IO.Path.GetDirectoryName(KeyFile()), "my.keys.ini")
			AnswerFile("Save As", "Save", path)
			Click(form, "saveToolStripButton")
			' After each group comes one empty line, and each placeholder is written as an empty
			' line too. Pause therefore ends with three empty lines (two placeholders and the
			' separator), and HUD.Log with two. Unlisted.Action is not written.
			Assert.Equal({"[Properties]", "name=my", "",
				"[fcGraphicsDeviceD3D.TakeScreenShot]", "Keyboard, F1", "Keyboard, F2", "Mouse, MouseXAxis", "Keyboard, F4", "Keyboard, P", "",
				"[SpaceFlight.Pause]", "Keyboard, P", "Keyboard, A, SHIFT, CTRL", "", "", "",
				"[HUD.Log]", "Keyboard, P", "Joystick2, JoyButton5, SHIFT, inverse", "Keyboard, F2", "", ""}, IO.File.ReadAllLines(path))
		End Using
	End Sub
	
	<Fact>
	Sub EditingARowWritesTheNewBindingAndMarksItsDuplicate()
		Using form As MainForm = Opened()
			Click(form, "toolStripButton1")
			Dim list As ListView = KeyList(form)
			' This is Pause's "Keyboard, A, SHIFT, CTRL" row, with Tag 1.
			Dim row As ListViewItem = list.Groups(1).Items(1)
			Dim shown As String = Nothing
			' The timer is armed before the binder opens modally. By the order that
			' RuleTests.Checked reads the boxes, checkBox2 is CTRL and checkBox4 is inverse, so
			' the edit drops CTRL and adds inverse.
			WhenOpen("KeyBinder", Sub(f)
				shown = f.Controls("groupName").Text & " " & f.Controls("bindingNumber").Text & " " & f.Controls("typeList").Text & " " & f.Controls("bindingListTastatur").Text & CType(f.Controls("checkBox2"), CheckBox).Checked
				f.Controls("typeList").Text = "Joystick2"
				f.Controls("bindingListCOM").Text = "JoyButton5"
				CType(f.Controls("checkBox2"), CheckBox).Checked = False
				CType(f.Controls("checkBox4"), CheckBox).Checked = True
				CType(f.Controls("button2"), Button).PerformClick()
			End Sub)
			list.FocusedItem = row
			' Twenty pixels from the left lies inside the first column, so activating the row
			' edits it rather than jumping to a duplicate.
			Cursor.Position = list.PointToScreen(New Point(20, 40))
			form.ListView1ItemActivate(list, EventArgs.Empty)
			' Tag 1 is shown as "Binding 2", and the trailing True is checkBox2 (CTRL) being
			' checked.
			Assert.Equal("SpaceFlight.Pause Binding 2 Keyboard ATrue", shown)
			Assert.Equal("Joystick2, JoyButton5, SHIFT, inverse", row.Text)
			' The edited row now reads like HUD.Log's "Joystick2, JoyButton5, inverse, SHIFT" once
			' that is reordered, so HUD.Log is named as its duplicate.
			Assert.Equal(Color.Black, row.ForeColor)
			Assert.Equal("HUD.Log", row.SubItems(1).Text)
		End Using
	End Sub
	
	<Fact>
	Sub ToggleMarksDuplicatesAndClearsThem()
		Using form As MainForm = Opened()
			Dim list As ListView = KeyList(form)
			Dim pause As ListViewGroup = list.Groups(1)
			Click(form, "toolStripButton1")
			' Pause's "Keyboard, P" also appears in TakeScreenShot and HUD.Log, which are listed
			' in group order and joined with ", ".
			Assert.Equal("fcGraphicsDeviceD3D.TakeScreenShot, HUD.Log", pause.Items(0).SubItems(1).Text)
			Assert.Equal(Red, pause.Items(0).BackColor)
			' A placeholder row gets no duplicate sub-item.
			Assert.Equal(1, pause.Items(3).SubItems.Count)
			' A file opened while the toggle is on is marked at once.
			Open(form, KeyFile(Lines))
			Assert.Equal("fcGraphicsDeviceD3D.TakeScreenShot, SpaceFlight.Pause", list.Groups(2).Items(0).SubItems(1).Text)
			Click(form, "toolStripButton1")
			Assert.All(list.Items.Cast(Of ListViewItem), Sub(i) Assert.Equal(1, i.SubItems.Count))
			' Turning the toggle off removes every sub-item and sets every back colour back to the
			' list's own.
			Assert.All(list.Items.Cast(Of ListViewItem), Sub(i) Assert.Equal(list.BackColor, i.BackColor))
		End Using
	End Sub
	
	<Fact>
	Sub JumpSelectsTheDuplicateInTheChosenGroup()
		Using form As MainForm = Opened()
			Click(form, "toolStripButton1")
			Dim list As ListView = KeyList(form)
			Dim menu As ContextMenuStrip = list.ContextMenuStrip
			' One hundred pixels from the right edge falls in the 400-wide second column, so
			' activation jumps to a duplicate instead of editing.
			Cursor.Position = list.PointToScreen(New Point(list.Width - 100, 40))
			' One other group: its row is selected at once.
			list.FocusedItem = list.Groups(0).Items(1)
			form.ListView1ItemActivate(list, EventArgs.Empty)
			' TakeScreenShot's "Keyboard, F2" occurs elsewhere only as HUD.Log's third row.
			Assert.Same(list.Groups(2).Items(2), list.FocusedItem)
			Assert.True(list.Groups(2).Items(2).Selected)
			' Several: a menu of the group names, and a click selects the row in that group.
			list.FocusedItem = list.Groups(1).Items(0)
			form.ListView1ItemActivate(list, EventArgs.Empty)
			Assert.Equal({"fcGraphicsDeviceD3D.TakeScreenShot", "HUD.Log"}, menu.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text).ToArray())
			' Mono raises ItemClicked for a mouse click on the menu, not for PerformClick.
			form.ContextMenuStrip1ItemClicked(menu, New ToolStripItemClickedEventArgs(menu.Items(1)))
			' Menu item 1 is HUD.Log, and its "Keyboard, P" is that group's first row.
			Assert.Same(list.Groups(2).Items(0), list.FocusedItem)
			Assert.Equal(0, menu.Items.Count)
		End Using
	End Sub
	
	<Fact>
	Sub FirstColumnFollowsTheWindowWidth()
		Using form As MainForm = Start()
			Dim list As ListView = KeyList(form)
			Assert.Equal(form.Width - 430, list.Columns(0).Width)
			form.Width += 100
			' Widening the window by 100 widens the first column by 100, while the second column
			' stays at 400.
			Assert.Equal(form.Width - 430, list.Columns(0).Width)
			Assert.Equal(400, list.Columns(1).Width)
		End Using
	End Sub
End Class
