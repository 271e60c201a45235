Partial Class KeyBinder
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Designer variable used to keep track of non-visual components.
	''' </summary>
	Private components As System.ComponentModel.IContainer
	
	''' <summary>
	''' Disposes resources used by the form.
	''' </summary>
	''' <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If components IsNot Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub
	
	''' <summary>
	''' This method is required for Windows Forms designer support.
	''' Do not change the method contents inside the source code editor. The Forms designer might
	''' not be able to load this method if it was changed manually.
	''' </summary>
	Private Sub InitializeComponent()
		Me.label1 = New System.Windows.Forms.Label()
		Me.groupName = New System.Windows.Forms.Label()
		Me.bindingNumber = New System.Windows.Forms.Label()
		Me.checkBox1 = New System.Windows.Forms.CheckBox()
		Me.checkBox2 = New System.Windows.Forms.CheckBox()
		Me.checkBox3 = New System.Windows.Forms.CheckBox()
		Me.checkBox4 = New System.Windows.Forms.CheckBox()
		Me.button1 = New System.Windows.Forms.Button()
		Me.button2 = New System.Windows.Forms.Button()
		Me.typeList = New System.Windows.Forms.ComboBox()
		Me.bindingListTastatur = New System.Windows.Forms.ComboBox()
		Me.bindingListMaus = New System.Windows.Forms.ComboBox()
		Me.bindingListCOM = New System.Windows.Forms.ComboBox()
		Me.button3 = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		' 
		' label1
		' 
		Me.label1.Location = New System.Drawing.Point(12, 9)
		Me.label1.Name = "label1"
		Me.label1.Size = New System.Drawing.Size(106, 17)
		Me.label1.TabIndex = 0
		Me.label1.Text = "Key assignment for: "
		' 
		' groupName
		' 
		Me.groupName.AutoSize = True
		Me.groupName.Location = New System.Drawing.Point(124, 9)
		Me.groupName.Name = "groupName"
		Me.groupName.Size = New System.Drawing.Size(77, 13)
		Me.groupName.TabIndex = 0
		Me.groupName.Text = "GROUPNAME"
		' 
		' bindingNumber
		' 
		Me.bindingNumber.Location = New System.Drawing.Point(508, 9)
		Me.bindingNumber.Name = "bindingNumber"
		Me.bindingNumber.Size = New System.Drawing.Size(61, 17)
		Me.bindingNumber.TabIndex = 0
		Me.bindingNumber.Text = "Binding #"
		Me.bindingNumber.TextAlign = System.Drawing.ContentAlignment.TopRight
		' 
		' checkBox1
		' 
		Me.checkBox1.Location = New System.Drawing.Point(12, 56)
		Me.checkBox1.Name = "checkBox1"
		Me.checkBox1.Size = New System.Drawing.Size(65, 24)
		Me.checkBox1.TabIndex = 1
		Me.checkBox1.Text = "SHIFT"
		Me.checkBox1.UseVisualStyleBackColor = True
		' 
		' checkBox2
		' 
		Me.checkBox2.Location = New System.Drawing.Point(83, 56)
		Me.checkBox2.Name = "checkBox2"
		Me.checkBox2.Size = New System.Drawing.Size(65, 24)
		Me.checkBox2.TabIndex = 1
		Me.checkBox2.Text = "CTRL"
		Me.checkBox2.UseVisualStyleBackColor = True
		' 
		' checkBox3
		' 
		Me.checkBox3.Location = New System.Drawing.Point(154, 56)
		Me.checkBox3.Name = "checkBox3"
		Me.checkBox3.Size = New System.Drawing.Size(65, 24)
		Me.checkBox3.TabIndex = 1
		Me.checkBox3.Text = "ALT"
		Me.checkBox3.UseVisualStyleBackColor = True
		' 
		' checkBox4
		' 
		Me.checkBox4.Location = New System.Drawing.Point(225, 56)
		Me.checkBox4.Name = "checkBox4"
		Me.checkBox4.Size = New System.Drawing.Size(65, 24)
		Me.checkBox4.TabIndex = 1
		Me.checkBox4.Text = "inverse"
		Me.checkBox4.UseVisualStyleBackColor = True
		' 
		' button1
		' 
		Me.button1.Location = New System.Drawing.Point(296, 56)
		Me.button1.Name = "button1"
		Me.button1.Size = New System.Drawing.Size(56, 23)
		Me.button1.TabIndex = 2
		Me.button1.Text = "CLEAR"
		Me.button1.UseVisualStyleBackColor = True
		AddHandler Me.button1.Click, New System.EventHandler(AddressOf Me.Button1Click)
		' 
		' button2
		' 
		Me.button2.Location = New System.Drawing.Point(486, 56)
		Me.button2.Name = "button2"
		Me.button2.Size = New System.Drawing.Size(83, 23)
		Me.button2.TabIndex = 2
		Me.button2.Text = "Apply"
		Me.button2.UseVisualStyleBackColor = True
		AddHandler Me.button2.Click, New System.EventHandler(AddressOf Me.Button2Click)
		' 
		' typeList
		' 
		Me.typeList.FormattingEnabled = True
		Me.typeList.Location = New System.Drawing.Point(12, 29)
		Me.typeList.Name = "typeList"
		Me.typeList.Size = New System.Drawing.Size(336, 21)
		Me.typeList.TabIndex = 3
		AddHandler Me.typeList.SelectedIndexChanged, New System.EventHandler(AddressOf Me.TypeListSelectedIndexChanged)
		AddHandler Me.typeList.TextUpdate, New System.EventHandler(AddressOf Me.TypeListTextUpdate)
		' 
		' bindingListTastatur
		' 
		Me.bindingListTastatur.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.bindingListTastatur.FormattingEnabled = True
		Me.bindingListTastatur.Location = New System.Drawing.Point(354, 29)
		Me.bindingListTastatur.Name = "bindingListTastatur"
		Me.bindingListTastatur.Size = New System.Drawing.Size(215, 21)
		Me.bindingListTastatur.TabIndex = 4
		Me.bindingListTastatur.Visible = False
		' 
		' bindingListMaus
		' 
		Me.bindingListMaus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.bindingListMaus.FormattingEnabled = True
		Me.bindingListMaus.Location = New System.Drawing.Point(354, 29)
		Me.bindingListMaus.Name = "bindingListMaus"
		Me.bindingListMaus.Size = New System.Drawing.Size(215, 21)
		Me.bindingListMaus.TabIndex = 4
		Me.bindingListMaus.Visible = False
		' 
		' bindingListCOM
		' 
		Me.bindingListCOM.FormattingEnabled = True
		Me.bindingListCOM.Location = New System.Drawing.Point(354, 29)
		Me.bindingListCOM.Name = "bindingListCOM"
		Me.bindingListCOM.Size = New System.Drawing.Size(215, 21)
		Me.bindingListCOM.TabIndex = 4
		Me.bindingListCOM.Visible = False
		' 
		' button3
		' 
		Me.button3.Location = New System.Drawing.Point(358, 57)
		Me.button3.Name = "button3"
		Me.button3.Size = New System.Drawing.Size(56, 23)
		Me.button3.TabIndex = 2
		Me.button3.Text = "RESET"
		Me.button3.UseVisualStyleBackColor = True
		AddHandler Me.button3.Click, New System.EventHandler(AddressOf Me.Button3Click)
		' 
		' KeyBinder
		' 
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6F, 13F)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(581, 89)
		Me.Controls.Add(Me.bindingListCOM)
		Me.Controls.Add(Me.bindingListMaus)
		Me.Controls.Add(Me.bindingListTastatur)
		Me.Controls.Add(Me.typeList)
		Me.Controls.Add(Me.button2)
		Me.Controls.Add(Me.button3)
		Me.Controls.Add(Me.button1)
		Me.Controls.Add(Me.checkBox4)
		Me.Controls.Add(Me.checkBox3)
		Me.Controls.Add(Me.checkBox2)
		Me.Controls.Add(Me.checkBox1)
		Me.Controls.Add(Me.groupName)
		Me.Controls.Add(Me.bindingNumber)
		Me.Controls.Add(Me.label1)
		Me.Name = "KeyBinder"
		Me.Text = "KeyBinder"
		AddHandler Load, New System.EventHandler(AddressOf Me.KeyBinderLoad)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
	Private button3 As System.Windows.Forms.Button
	Private bindingListCOM As System.Windows.Forms.ComboBox
	Private bindingListMaus As System.Windows.Forms.ComboBox
	Private bindingListTastatur As System.Windows.Forms.ComboBox
	Private typeList As System.Windows.Forms.ComboBox
	Private button2 As System.Windows.Forms.Button
	Private button1 As System.Windows.Forms.Button
	Private checkBox4 As System.Windows.Forms.CheckBox
	Private checkBox3 As System.Windows.Forms.CheckBox
	Private checkBox2 As System.Windows.Forms.CheckBox
	Private checkBox1 As System.Windows.Forms.CheckBox
	Private bindingNumber As System.Windows.Forms.Label
	Private groupName As System.Windows.Forms.Label
	Private label1 As System.Windows.Forms.Label
End Class
