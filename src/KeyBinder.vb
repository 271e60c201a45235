' Edits the binding text of one list row in a dialog. On load, the form fills the type and binding
' lists. It then resets the controls and parses the row's current text back into them. Picking a
' type shows only the matching binding list. Confirming rebuilds a comma-separated string such as
' "Type, Binding, SHIFT", writes it to the row and closes the form.
Public Partial Class KeyBinder
	''' <summary>
	''' The row whose Text is parsed on load and overwritten on confirm. It needs a Group and an
	''' integer Tag, because the header labels read both.
	''' </summary>
	Friend row As ListViewItem = Nothing
	
	''' <summary>
	''' Public so the caller can read the built string after the dialog closes.
	''' </summary>
	Public newText As String = ""
	
	Public Sub New(ByRef lvi As ListViewItem)
		row = lvi
		InitializeComponent()
	End Sub
	
	Sub KeyBinderLoad(sender As Object, e As EventArgs)
		' Order matters: index 0 selects the keyboard list, index 1 the mouse list, and every
		' other index shares the joystick list.
		typeList.Items.AddRange("Keyboard,Mouse,Joystick1,Joystick2,Joystick3,Joystick4,Joystick5,Joystick6,Joystick7,Joystick8,Joystick9,Joystick10,Joystick11,Joystick12,Joystick13,Joystick14,Joystick15,Joystick16".Split(","c))
		
		bindingListTastatur.Items.AddRange("PageUp,PageDown,Home,End,Escape,F1,F2,F3,F4,F5,F6,F7,F8,F9,F10,F11,F12,Delete,Insert,NumPad0,NumPad1,NumPad2,NumPad3,NumPad4,NumPad5,NumPad6,NumPad7,NumPad8,NumPad9,NumPadPlus,NumPadMinus,NumPadStar,BackQuote,LeftShift,RightShift,LeftControl,RightControl,Pause,Return,Space,Tab,Rückschrittaste,Equals,Comma,Dot,A,B,C,D,E,F,G,H,I,J,K,L,M,N,O,P,Q,R,S,T,U,V,W,X,Y,Z,0,1,2,3,4,5,6,7,8,9".Split(","c))
		
		bindingListMaus.Items.AddRange("MouseXAxis,MouseYAxis,MouseZAxis,MouseAbsXAxis,MouseAbsYAxis,MouseAbsZAxis,Linksklick,Rechtsklick,Rädchenklick".Split(","c))
		
		bindingListCOM.Items.AddRange("JoyXAxis,JoyYAxis,JoyZAxis,JoyUAxis,JoyRZAxis,JoyPOV1Left,JoyPOV1Right,JoyPOV1Up,JoyPOV1Down,JoyButton1,JoyButton2,JoyButton3,JoyButton4,JoyButton5,JoyButton6,JoyButton7,JoyButton8,JoyButton9,JoyButton10,JoyButton11,JoyButton12,JoyButton13,JoyButton14,JoyButton15,JoyButton16,JoyButton17,JoyButton18,JoyButton19,JoyButton20,JoyButton21,JoyButton22,JoyButton23,JoyButton24,JoyButton25,JoyButton26,JoyButton27,JoyButton28,JoyButton29,JoyButton30,JoyButton31,JoyButton32".Split(","c))
		
		' Runs only after the lists are filled, so the row's text can select existing items.
		Button3Click(button3, New EventArgs())
	End Sub
	
	Sub Button2Click(sender As Object, e As EventArgs)
		' An empty type stores the placeholder text in gray instead of a binding.
		If Not (typeList.Text = "") Then
		
			' Modifiers follow in a fixed order. For example, Keyboard with F5, CTRL and inverse
			' checked builds "Keyboard, F5, CTRL, inverse".
			newText = typeList.Text + ", "
			If typeList.SelectedIndex = 0 Then
				newText &= bindingListTastatur.Text
			Else
				If typeList.SelectedIndex = 1 Then
					newText &= bindingListMaus.Text
				Else
					newText &= bindingListCOM.Text
				End If
			End If
			
			If checkBox1.Checked Then
				newText &= ", SHIFT"
			End If
			If checkBox2.Checked Then
				newText &= ", CTRL"
			End If
			If checkBox3.Checked Then
				newText &= ", ALT"
			End If
			If checkBox4.Checked Then
				newText &= ", inverse"
			End If
			row.ForeColor = System.Drawing.Color.Black
		Else
			newText = "< Not defined >"
			row.ForeColor = System.Drawing.Color.Gray
		End If
		row.Text = newText
		
		Me.Close()
	End Sub
	
	''' <summary>
	''' Clearing all three lists stops a binding from one type carrying over to another. With no
	''' selection (index -1), the joystick list is shown.
	''' </summary>
	Sub TypeListSelectedIndexChanged(sender As Object, e As EventArgs)
		bindingListTastatur.Text = ""
		bindingListMaus.Text = ""
		bindingListCOM.Text = ""
		bindingListTastatur.Visible = False
		bindingListMaus.Visible = False
		bindingListCOM.Visible = False
		If typeList.SelectedIndex = 0 Then
			bindingListTastatur.Visible = True
		Else
			If typeList.SelectedIndex = 1 Then
				bindingListMaus.Visible = True
			Else
				bindingListCOM.Visible = True
			End If
		End If
	End Sub
	
	Sub Button3Click(sender As Object, e As EventArgs)
		' Resets first, so checkboxes set by an earlier load are not kept.
		Button1Click(button1, e)
		
		If Not (row.Text = "< Not defined >") Then
			' Splits on commas and trims each part. Part 0 is the type, part 1 the binding, and
			' the rest are modifiers.
			Dim bindingListParts As String() = row.Text.Split(","c)
		
			For i As Integer = 0 To bindingListParts.Length - 1
				bindingListParts(i) = bindingListParts(i).Trim()
			Next
		
			' Assigning Text to a matching item sets SelectedIndex, which then decides which list
			' receives part 1.
			typeList.Text = bindingListParts(0)
		
			If typeList.SelectedIndex = 0 Then
				bindingListTastatur.Text = bindingListParts(1)
				bindingListTastatur.Visible = True
			Else
				If typeList.SelectedIndex = 1 Then
					bindingListMaus.Text = bindingListParts(1)
					bindingListMaus.Visible = True
				Else
					bindingListCOM.Text = bindingListParts(1)
					bindingListCOM.Visible = True
				End If
			End If
		
			' Modifier tokens are matched case-insensitively. Unknown tokens are ignored.
			If bindingListParts.Length > 2 Then
				For i As Integer = 2 To bindingListParts.Length - 1
					If bindingListParts(i).ToLower() = "inverse" Then
						checkBox4.Checked = True
					Else
						If bindingListParts(i).ToLower() = "alt" Then
							checkBox3.Checked = True
						Else
							If bindingListParts(i).ToLower() = "ctrl" Then
								checkBox2.Checked = True
							Else
								If bindingListParts(i).ToLower() = "shift" Then
									checkBox1.Checked = True
								End If
							End If
						End If
					End If
				Next
			End If
		End If
	End Sub
	
	Sub Button1Click(sender As Object, e As EventArgs)
		typeList.Text = ""
		bindingListTastatur.Text = ""
		bindingListMaus.Text = ""
		bindingListCOM.Text = ""
		bindingListTastatur.Visible = False
		bindingListMaus.Visible = False
		bindingListCOM.Visible = False
		checkBox1.Checked = False
		checkBox2.Checked = False
		checkBox3.Checked = False
		checkBox4.Checked = False
		groupName.Text = row.Group.Header
		' Tag is zero-based, so a Tag of 0 shows "Binding 1".
		bindingNumber.Text = "Binding " & (CInt(row.Tag) + 1)
	End Sub
	
	''' <summary>
	''' Repeats the selection-change logic for text typed into the type box.
	''' </summary>
	Sub TypeListTextUpdate(sender As Object, e As EventArgs)
		bindingListTastatur.Text = ""
		bindingListMaus.Text = ""
		bindingListCOM.Text = ""
		bindingListTastatur.Visible = False
		bindingListMaus.Visible = False
		bindingListCOM.Visible = False
		If typeList.SelectedIndex = 0 Then
			bindingListTastatur.Visible = True
		Else
			If typeList.SelectedIndex = 1 Then
				bindingListMaus.Visible = True
			Else
				bindingListCOM.Visible = True
			End If
		End If
	End Sub
End Class
