' Edits a key-binding INI file as a grouped ListView. Each group is one section from a fixed list
' of section names, and each item is one key line normalized by PreOrdering; every group is padded
' with grey "< Not defined >" placeholders to at least four items. Opening a file fills the groups
' through IniFile, New builds the same groups empty, and Save writes a Properties section and then
' every group in display order. A toolbar toggle marks items whose text occurs more than once,
' tinting them and listing the other groups' headers in a second column. Activating an item either
' opens the KeyBinder dialog or, when clicked in that column, jumps to the matching item in
' another group.
Public Partial Class MainForm

    Dim renameList As New Collections.Specialized.NameValueCollection

    ''' <summary>
    ''' Calls the resize handler directly so both columns get their widths before any SizeChanged
    ''' event has been raised.
    ''' </summary>
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.ListView1SizeChanged(Me.listView1, new System.EventArgs)
    End Sub

    ''' <summary>
    ''' Widths come from the form's width, not the list's: a 1000-pixel form gives column 1 a width
    ''' of 570 and column 2 a fixed 400. The 400-pixel second column lines up with the 410-pixel
    ''' click zone tested in ListView1ItemActivate.
    ''' </summary>
    Public Sub ListView1SizeChanged(sender As Object, e As EventArgs)
        Me.columnHeader1.Width=Me.Width - 430
        Me.columnHeader2.Width = 400
    End Sub
    ''' <summary>
    ''' Show, Focus and Update make the form paint before the modal warning box blocks the UI
    ''' thread.
    ''' </summary>
    Public Sub MainFormShown(sender As Object, e As EventArgs)
        Me.Show
        Me.Focus
        Me.Update
        MessageBox.Show("This program is a test tool and not completely stable yet." & System.Environment.NewLine & System.Environment.NewLine & "Errors could happen." & System.Environment.NewLine & System.Environment.NewLine & "Please make a backup copy of the keyboard file you want to edit.","ATTENTION",MessageBoxButtons.OK,MessageBoxIcon.Asterisk)
    End Sub
    
    ''' <summary>
    ''' The click position picks the action. A click in the rightmost 410 pixels of the list, where
    ''' the conflict column sits, navigates to a duplicate. A click anywhere else opens KeyBinder
    ''' for the focused item and then rebuilds the conflict marks.
    ''' </summary>
    Public Sub ListView1ItemActivate(sender As Object, e As EventArgs)


        ' The cursor X is converted to an offset from the list's left edge. With a 900-pixel list,
        ' a click at offset 600 fails "600 < 490", so the Not makes it take the navigation branch;
        ' a click at offset 300 opens the binder.
        If not (System.Windows.Forms.Cursor.Position.X - listView1.PointToScreen(Point.Empty).X) < ( listView1.Width-410) Then
            ' Only items marked as duplicates have a second subitem, so activating an unmarked
            ' item in this zone does nothing.
            If listView1.FocusedItem.SubItems.Count> 1 Then
                ' A comma means the same text occurs in two or more other groups, so the user
                ' chooses the target group from a popup menu.
                If listView1.FocusedItem.SubItems(1).Text.IndexOf(",")>-1 Then
                
                    Dim actions() As String= listView1.FocusedItem.SubItems(1).Text.Split(","c)
                    Dim action As String=""
                    clearUpCTM
                    contextMenustrip1.Items.Clear
                    For Each action in actions
                        ' Each button's text is a group header; ContextMenuStrip1ItemClicked
                        ' matches the clicked text back against the group headers.
                        contextMenuStrip1.Items.Add(New ToolStripButton(action.Trim))
                    Next
                    Me.contextMenuStrip1.Enabled = true
                    
                    ' Show(control, point) takes coordinates relative to the control, so the
                    ' screen cursor position is shifted by the list's screen origin.
                    Dim pos As Point = System.Windows.Forms.Cursor.Position
                    pos.X = pos.X - listView1.PointToScreen(Point.Empty).X
                    pos.Y = pos.Y - listView1.PointToScreen(Point.Empty).Y
                    
                    contextMenuStrip1.Show(listView1,pos)
                    
                Else
                    ' With a single conflict there is no need to choose: the group whose header
                    ' equals the subitem text is found, and the item with the same text inside it
                    ' is selected, focused and scrolled into view.
                    Dim grp as ListViewGroup=Nothing
                    For Each grp in listView1.Groups
                        If Grp.Header.Trim=listView1.FocusedItem.SubItems(1).Text.Trim Then
                            Dim itm as ListViewItem =Nothing
                            For Each itm in grp.Items
                                ' If a group holds several items with the same text, each is
                                ' selected and the last one ends up focused.
                                If itm.Text=listView1.FocusedItem.Text Then
                                    itm.Selected=True
                                    listView1.FocusedItem=itm
                                    itm.EnsureVisible
                                End If
                            Next
                            ' The search stops at the first group whose header matches.
                            Exit For
                        End If
                    Next
                End If
            End If
        Else
            ' After the dialog closes, the marks are rebuilt whenever the toggle is on, so they
            ' reflect the current item texts.
            Dim binder As KeyBinder=New KeyBinder(listView1.FocusedItem)
            binder.StartPosition=FormStartPosition.CenterParent
            binder.ShowDialog
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
            ' explicitly here.
            binder.Dispose
            If toolStripButton1.Checked then
                Dim itm as ListViewItem =Nothing
                ' Stale marks are removed first: the second subitem is deleted and the background
                ' reset, so appending headers below starts from nothing.
                For Each itm in listView1.Items
                    If itm.SubItems.Count> 1 Then
                        itm.SubItems.Remove(itm.SubItems(1))
                    End If
                    itm.BackColor=listView1.BackColor
                Next
                Dim i as Integer =0
                ' Every pair of items across all groups is compared once. For text shared by
                ' groups G1, G2 and G3, the passes build the second column as "G2, G3" on G1's
                ' item, "G1, G3" on G2's and "G1, G2" on G3's.
                For i = 0 To listView1.Items.Count-2
                    Dim ii as Integer=0
                    For ii = i+1 To listView1.Items.Count-1
                        ' Placeholders are excluded so that empty slots never count as conflicts.
                        ' Two equal items in the same group are marked too, each listing its own
                        ' group's header.
                        If listView1.Items(i).Text<>"< Not defined >" And listView1.Items(i).Text = listView1.Items(ii).Text  Then
                            listView1.Items(i).BackColor=Color.FromArgb(128,255,220,220)
                            If listView1.Items(i).SubItems.Count >1 Then
                                listView1.Items(i).SubItems(1).Text +=", "&listView1.Items(ii).Group.Header
                            Else
                                listView1.Items(i).SubItems.Add(listView1.Items(ii).Group.Header)
                            End If
                            
                            listView1.Items(ii).BackColor=Color.FromArgb(128,255,220,220)
                            If listView1.Items(ii).SubItems.Count >1 Then
                                listView1.Items(ii).SubItems(1).Text +=", "&listView1.Items(i).Group.Header
                            Else
                                listView1.Items(ii).SubItems.Add(listView1.Items(i).Group.Header)
                            End If
                        End If
                    Next
                Next
            End If
        End If
    End Sub
    

    ''' <summary>
    ''' Empties the popup and re-enables it, so the next activation starts with a fresh set of group
    ''' buttons.
    ''' </summary>
    Private Sub ClearUpCTM()
        contextMenuStrip1.Items.Clear
        contextmenustrip1.Enabled = true
    End Sub
    
    ''' <summary>
    ''' Clearing on close discards the buttons even when the user dismisses the menu without
    ''' choosing.
    ''' </summary>
    Public Sub ContextMenuStrip1Closed(sender As Object, e As ToolStripDropDownClosedEventArgs)
        clearUpCTM
    End Sub

    ''' <summary>
    ''' The clicked button's text is a group header. Within that group, the item whose text equals
    ''' the focused item's trimmed text becomes selected, focused and visible.
    ''' </summary>
    Public Sub ContextMenuStrip1ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs)
            Dim grp as ListViewGroup=Nothing
            Dim str as String = e.ClickedItem.Text.Trim
            For Each grp in listView1.Groups
                If Grp.Header = str Then
                    Dim itm as ListViewItem =Nothing
                    For Each itm in grp.Items
                        ' Item texts come from PreOrdering, which trims every token, so comparing
                        ' against the trimmed focused text still matches.
                        If itm.Text=listView1.FocusedItem.Text.Trim Then
                            itm.Selected=True
                            listView1.FocusedItem=itm
                            itm.EnsureVisible
                        End If
                    Next
                    Exit For
                End If
            Next
            clearUpCTM
    End Sub

    ''' <summary>
    ''' The Checked state is flipped here in code. Marks are always stripped first, so unchecking
    ''' just clears them and checking rebuilds them from a clean list.
    ''' </summary>
    Public Sub ToolStripButton1Click(sender As Object, e As EventArgs)
        toolStripButton1.Checked = Not toolStripButton1.Checked

        Dim itm as ListViewItem =Nothing
        For Each itm in listView1.Items
            If itm.SubItems.Count > 1 Then
                itm.SubItems.Remove(itm.SubItems(1))
            End If
            itm.BackColor=listView1.BackColor
        Next
        If toolStripButton1.Checked Then
            Dim i as Integer =0
            For i = 0 To listView1.Items.Count-2
                Dim ii as Integer=0
                For ii = i+1 To listView1.Items.Count-1
                    If listView1.Items(i).Text<>"< Not defined >" And listView1.Items(i).Text = listView1.Items(ii).Text  Then
                        listView1.Items(i).BackColor=Color.FromArgb(128,255,220,220)
                        If listView1.Items(i).SubItems.Count >1 Then
                            listView1.Items(i).SubItems(1).Text +=", "&listView1.Items(ii).Group.Header
                        Else
                            listView1.Items(i).SubItems.Add(listView1.Items(ii).Group.Header)
                        End If
                        
                        listView1.Items(ii).BackColor=Color.FromArgb(128,255,220,220)
                        If listView1.Items(ii).SubItems.Count >1 Then
                            listView1.Items(ii).SubItems(1).Text +=", "&listView1.Items(i).Group.Header
                        Else
                            listView1.Items(ii).SubItems.Add(listView1.Items(i).Group.Header)
                        End If
                    End If
                Next
            Next
        End If
    End Sub
    ''' <summary>
    ''' Normalizes a binding line: spaces become commas, the first two tokens stay in place, and any
    ''' later tokens are reduced to the modifiers SHIFT, CTRL, ALT and inverse in that fixed order.
    ''' Duplicates and unknown tokens are dropped, and matching is case-sensitive. For example,
    ''' "Keyboard, A, CTRL, SHIFT" becomes "Keyboard,A,CTRL,SHIFT" and returns "Keyboard, A, SHIFT,
    ''' CTRL".
    ''' </summary>
    Public Function PreOrdering(s As String) As String
        s = s.Replace(" ",",")
        ' Turns each ", " sequence, which the space replacement made into ",,", back into a single
        ' separator.
        s = s.Replace(",,",",")
        Dim r As String=""
        Dim c() as String = s.Split(","c)
        
       	' Needs at least two tokens because c(1) is read unconditionally. Input with one token
       	' throws, and the loader's Try skips that key.
       	r=c(0).Trim & ", " & c(1).Trim
        
        dim hasShift as boolean=false
        dim hasCtrl as boolean=false
        dim hasAlt as boolean=false
        dim hasInverse as boolean=false
        ' Only tokens after the first two are scanned for modifiers; a line with exactly two
        ' tokens is returned as "first, second".
        if c.Length > 2 Then
            For ii As Integer = 2 To c.Length - 1
                If c(ii).Trim = "SHIFT" Then hasShift = true
                If c(ii).Trim = "CTRL" Then hasCtrl = true
                If c(ii).Trim = "ALT" Then hasAlt = true
                If c(ii).Trim = "inverse" Then hasInverse = true
            Next
            If hasShift Then r += ", SHIFT"
            If hasCtrl Then r += ", CTRL"
            If hasAlt Then r += ", ALT"
            If hasInverse Then r += ", inverse"
        End If
        
        
         Return r
    End Function
    
    ''' <summary>
    ''' Loads a chosen INI file into the list, replacing the current contents only after the dialog
    ''' is confirmed.
    ''' </summary>
    Public Sub OpenToolStripButtonClick(sender As Object, e As EventArgs)
        Dim fileDialog as new OpenFileDialog
        fileDialog.Filter = "Key assignment (*.ini)|*.ini|All files (*.*)|*.*"
        ' If a nested key under HKEY_LOCAL_MACHINE\SOFTWARE holds a non-empty InstallPath, the
        ' dialog starts in its configs subfolder; otherwise it keeps its default folder.
        Dim windowsReg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE")
        If windowsReg.OpenSubKey("Particle Systems") IsNot Nothing Then
            windowsReg = windowsReg.OpenSubKey("Particle Systems")
            If windowsReg.OpenSubKey("Edge of Chaos") IsNot Nothing Then
                windowsReg = windowsReg.OpenSubKey("Edge of Chaos")
                If windowsReg.OpenSubKey("Settings") IsNot Nothing Then
                    windowsReg = windowsReg.OpenSubKey("Settings")
                    Dim s_path As String = CStr(windowsReg.GetValue("InstallPath",""))
                    If Not s_path = "" 'só se não for vazia
                        s_path+=("\configs\")
                        fileDialog.InitialDirectory = s_path
                    End If
                End If			
            End If
        End If

        If fileDialog.ShowDialog()=Windows.Forms.DialogResult.OK Then
            ' Clearing happens inside the OK branch, so cancelling the dialog leaves the current
            ' bindings untouched.
            listView1.Items.Clear
            listView1.Groups.Clear
            Dim keyFile as new IniFile
            keyFile.Load(fileDialog.FileName, False)
            Dim section as string =""
            
            ' This fixed list sets which sections become groups and in what order. File sections
            ' not named here are ignored, and listed sections missing from the file are skipped.
            Dim sectionList as String = "Properties,fcGraphicsDeviceD3D.TakeScreenShot,SpaceFlight.Pause,SpaceFlight.PDA,Options.Leave,GUI.ControlFocusLeft,GUI.ControlFocusUp,GUI.ControlFocusRight,GUI.ControlFocusDown,GUI.ControlFocusCancel,GUI.ControlFocusSelect,GUI.HTMLBack,icPlayerPilot.Yaw,icPlayerPilot.Pitch,icPlayerPilot.Roll,icPlayerPilot.RollYawToggleHold,icPlayerPilot.Throttle,icPlayerPilot.ThrottleDelta,icPlayerPilot.LateralX,icPlayerPilot.LateralY,icPlayerPilot.LateralZ,icPlayerPilot.FreeHold,icPlayerPilot.FreeToggle,icPlayerPilot.CurrentWeaponFire,icPlayerPilot.LDSIQuickFire,icPlayerPilot.ToggleAimAssist,icPlayerPilot.ToggleZoom,icPlayerPilot.ToggleWeaponLinkingMode,icPlayerPilot.ToggleLDS,icPlayerPilot.Undock,icPlayerPilot.CycleContactUp,icPlayerPilot.CycleContactDown,icPlayerPilot.CycleContactTop,icPlayerPilot.CycleContactBottom,icPlayerPilot.TargetNearestEnemy,icPlayerPilot.TargetNearestShipToDirection,icPlayerPilot.TargetLastAggressor,icPlayerPilot.SubTarget,icPlayerPilot.CycleEnemy,icPlayerPilot.CycleCritical,icPlayerPilot.NextWeapon,icPlayerPilot.NextPrimaryWeapon,icPlayerPilot.NextSecondaryWeapon,icPlayerPilot.PowerToOffensive,icPlayerPilot.PowerToDefensive,icPlayerPilot.PowerToDrive,icPlayerPilot.BalancePower,icPlayerPilot.AutopilotOff,icPlayerPilot.AutopilotApproach,icPlayerPilot.AutopilotFormate,icPlayerPilot.AutopilotDock,icPlayerPilot.AutopilotMatchVelocity,icPlayerPilot.RemotePilot,icDirector.InternalCamera,icDirector.TacticalCamera,icDirector.ExternalCamera,icDirector.DropCamera,icDirector.AutoMode,icDirector.Pan,icDirector.Tilt,icDirector.Roll,icDirector.Zoom,icDirector.ZoomToFit,icDirector.MouseDeltaPan,icDirector.MouseDeltaTilt,icDirector.MouseDeltaZoom,icDirector.MouseRollModifier,icDirector.MouseZoomModifier,icDirector.Skip,Game.PauseSimulation,Game.MovieSkip,HUD.MenuLeft,HUD.MenuRight,HUD.MenuUp,HUD.MenuDown,HUD.MenuSelect,HUD.MenuCancel,HUD.Objectives,HUD.Starmap,HUD.Log,HUD.Engineering,HUD.Statistics,icComms.PrevResponse,icComms.NextResponse,icComms.SayResponse,icComms.SkipPhrase,PointerX,PointerY,PointerZ,PointerButton1,PointerButton2,PointerButton3,ScriptKeys.StartJafsScript,ScriptKeys.SkipCutscene,ScriptKeys.WingmenReportStatus,ScriptKeys.WingmenDefendPlayer,ScriptKeys.WingmenAttackTarget,ScriptKeys.WingmenDefendTarget,ScriptKeys.WingmenDockToTarget,ScriptKeys.WingmenHalt,ScriptKeys.TFighterAttachDetach,ScriptKeys.TFighterCeaseFire,ScriptKeys.TFighterAttackTarget,ScriptKeys.TFighterFireAtWill,ScriptKeys.NextPlayerShip,ScriptKeys.PreviousPlayerShip,Multiplayer.Score,ScriptKeys.MultiplayerSay,ScriptKeys.MultiplayerTeamSay,ScriptKeys.MultiplayerAutoTaunt1,ScriptKeys.MultiplayerAutoTaunt2,ScriptKeys.MultiplayerAutoTaunt3,ScriptKeys.MultiplayerAutoTaunt4"
            for Each section in sectionList.Split(","c)
                If Section.Trim <> "Properties" Then
                    Dim theSection as IniFile.IniSection =Nothing
                    ' Whether GetSection throws or returns Nothing, the section is left out.
                    Try
                        theSection = keyFile.GetSection(section.Trim)
                    Catch
                    End Try
                    If not theSection is Nothing Then
                        Dim group As New ListViewGroup(Section.Trim)
                        group.HeaderAlignment=HorizontalAlignment.Left
                        dim k as IniFile.IniSection.IniKey=nothing
                        For Each k In theSection.Keys
                            try
                                ' Blank names and lines starting with ";" are not loaded. An empty
                                ' name is skipped either way: And evaluates both operands, so
                                ' Substring throws and the Catch swallows it.
                                If k.name.Trim.Length > 0 And not k.name.Trim.Substring(0,1) = ";" Then
                                    Dim item as New ListViewItem(PreOrdering(k.name.trim))
                                    ' The tag records the item's zero-based slot position within
                                    ' its group.
                                    item.Tag = group.Items.Count
                                    group.Items.Add(item)
                                    listView1.Items.Add(item)
                                End If
                            catch
                            End Try
                        Next
                        ' Pads each group to at least four slots; groups that loaded more keys
                        ' keep them all.
                        while group.Items.Count< 4
                            dim item as New ListViewItem("< Not defined >")
                            item.ForeColor = Color.Gray
                            item.Tag = group.Items.Count
                            group.Items.Add(item)
                            listView1.Items.Add(item)
                        End While
    
                        listView1.Groups.Add(group)
                    End If
                End If
            next
            ' Duplicate marks are built immediately when the toggle is already on.
            If toolStripButton1.Checked Then
                Dim i as Integer =0
                For i = 0 To listView1.Items.Count-2
                    Dim ii as Integer=0
                    For ii = i+1 To listView1.Items.Count-1
                        If listView1.Items(i).Text<>"< Not defined >" And listView1.Items(i).Text = listView1.Items(ii).Text  Then
                            listView1.Items(i).BackColor=Color.FromArgb(128,255,220,220)
                            If listView1.Items(i).SubItems.Count >1 Then
                                listView1.Items(i).SubItems(1).Text +=", "&listView1.Items(ii).Group.Header
                            Else
                                listView1.Items(i).SubItems.Add(listView1.Items(ii).Group.Header)
                            End If
                            
                            listView1.Items(ii).BackColor=Color.FromArgb(128,255,220,220)
                            If listView1.Items(ii).SubItems.Count >1 Then
                                listView1.Items(ii).SubItems(1).Text +=", "&listView1.Items(i).Group.Header
                            Else
                                listView1.Items(ii).SubItems.Add(listView1.Items(i).Group.Header)
                            End If
                        End If
                    Next
                Next
            End If
        End If
    End Sub
    
    ''' <summary>
    ''' Replaces the list with every section from the fixed list, each holding exactly four grey
    ''' placeholders.
    ''' </summary>
    Public Sub NewToolStripButtonClick(sender As Object, e As EventArgs)
        
        ' Same section order as the loader, so a new file and a loaded one produce groups in the
        ' same order.
        Dim sectionList as String = "Properties,fcGraphicsDeviceD3D.TakeScreenShot,SpaceFlight.Pause,SpaceFlight.PDA,Options.Leave,GUI.ControlFocusLeft,GUI.ControlFocusUp,GUI.ControlFocusRight,GUI.ControlFocusDown,GUI.ControlFocusCancel,GUI.ControlFocusSelect,GUI.HTMLBack,icPlayerPilot.Yaw,icPlayerPilot.Pitch,icPlayerPilot.Roll,icPlayerPilot.RollYawToggleHold,icPlayerPilot.Throttle,icPlayerPilot.ThrottleDelta,icPlayerPilot.LateralX,icPlayerPilot.LateralY,icPlayerPilot.LateralZ,icPlayerPilot.FreeHold,icPlayerPilot.FreeToggle,icPlayerPilot.CurrentWeaponFire,icPlayerPilot.LDSIQuickFire,icPlayerPilot.ToggleAimAssist,icPlayerPilot.ToggleZoom,icPlayerPilot.ToggleWeaponLinkingMode,icPlayerPilot.ToggleLDS,icPlayerPilot.Undock,icPlayerPilot.CycleContactUp,icPlayerPilot.CycleContactDown,icPlayerPilot.CycleContactTop,icPlayerPilot.CycleContactBottom,icPlayerPilot.TargetNearestEnemy,icPlayerPilot.TargetNearestShipToDirection,icPlayerPilot.TargetLastAggressor,icPlayerPilot.SubTarget,icPlayerPilot.CycleEnemy,icPlayerPilot.CycleCritical,icPlayerPilot.NextWeapon,icPlayerPilot.NextPrimaryWeapon,icPlayerPilot.NextSecondaryWeapon,icPlayerPilot.PowerToOffensive,icPlayerPilot.PowerToDefensive,icPlayerPilot.PowerToDrive,icPlayerPilot.BalancePower,icPlayerPilot.AutopilotOff,icPlayerPilot.AutopilotApproach,icPlayerPilot.AutopilotFormate,icPlayerPilot.AutopilotDock,icPlayerPilot.AutopilotMatchVelocity,icPlayerPilot.RemotePilot,icDirector.InternalCamera,icDirector.TacticalCamera,icDirector.ExternalCamera,icDirector.DropCamera,icDirector.AutoMode,icDirector.Pan,icDirector.Tilt,icDirector.Roll,icDirector.Zoom,icDirector.ZoomToFit,icDirector.MouseDeltaPan,icDirector.MouseDeltaTilt,icDirector.MouseDeltaZoom,icDirector.MouseRollModifier,icDirector.MouseZoomModifier,icDirector.Skip,Game.PauseSimulation,Game.MovieSkip,HUD.MenuLeft,HUD.MenuRight,HUD.MenuUp,HUD.MenuDown,HUD.MenuSelect,HUD.MenuCancel,HUD.Objectives,HUD.Starmap,HUD.Log,HUD.Engineering,HUD.Statistics,icComms.PrevResponse,icComms.NextResponse,icComms.SayResponse,icComms.SkipPhrase,PointerX,PointerY,PointerZ,PointerButton1,PointerButton2,PointerButton3,ScriptKeys.StartJafsScript,ScriptKeys.SkipCutscene,ScriptKeys.WingmenReportStatus,ScriptKeys.WingmenDefendPlayer,ScriptKeys.WingmenAttackTarget,ScriptKeys.WingmenDefendTarget,ScriptKeys.WingmenDockToTarget,ScriptKeys.WingmenHalt,ScriptKeys.TFighterAttachDetach,ScriptKeys.TFighterCeaseFire,ScriptKeys.TFighterAttackTarget,ScriptKeys.TFighterFireAtWill,ScriptKeys.NextPlayerShip,ScriptKeys.PreviousPlayerShip,Multiplayer.Score,ScriptKeys.MultiplayerSay,ScriptKeys.MultiplayerTeamSay,ScriptKeys.MultiplayerAutoTaunt1,ScriptKeys.MultiplayerAutoTaunt2,ScriptKeys.MultiplayerAutoTaunt3,ScriptKeys.MultiplayerAutoTaunt4"
        listView1.Items.Clear
        listView1.Groups.Clear
        Dim section as string =""
        For Each section In sectionList.Split(","c)
            ' add a new group
            If not section.Trim = "Properties" Then
                Dim group As New ListViewGroup(section.Trim)
                group.HeaderAlignment=HorizontalAlignment.Left
                
                ' create a few list items and assign them to the group
                While group.Items.Count< 4
                    dim item as New ListViewItem("< Not defined >")
                    item.ForeColor = Color.Gray
                    item.Tag = group.Items.Count
                    group.Items.Add(item)
                    listView1.Items.Add(item)
                End While

                listView1.Groups.Add(group)
            End If
        Next
    End Sub
    
    ''' <summary>
    ''' Writes the list to a chosen file as a Properties section followed by one section per group.
    ''' </summary>
    Public Sub SaveToolStripButtonClick(sender As Object, e As EventArgs)
        Dim fileDialog as new SaveFileDialog
        fileDialog.Filter = "Key assignment (*.ini)|*.ini"
        Dim windowsReg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE")
        If windowsReg.OpenSubKey("Particle Systems") IsNot Nothing Then
            windowsReg = windowsReg.OpenSubKey("Particle Systems")
            If windowsReg.OpenSubKey("Edge of Chaos") IsNot Nothing Then
                windowsReg = windowsReg.OpenSubKey("Edge of Chaos")
                If windowsReg.OpenSubKey("Settings") IsNot Nothing Then
                    windowsReg = windowsReg.OpenSubKey("Settings")
                    Dim s_path As String = CStr(windowsReg.GetValue("InstallPath",""))
                    If Not s_path = "" 'só se não for vazia
                        s_path+=("\configs\")
                        fileDialog.InitialDirectory = s_path
                    End If
                End If			
            End If
        End If

        If fileDialog.ShowDialog()=Windows.Forms.DialogResult.OK Then
            Dim keybinderFile as String= fileDialog.FileName
            ' Strips the directory by cutting after the last slash of either kind; with no slash,
            ' LastIndexOfAny returns -1 and the whole string is kept.
            Dim kbFileName as String= keybinderFile.Substring(keybinderFile.LastIndexOfAny("\/".ToCharArray())+1)
            ' Cuts at the first dot, so "my.keys.ini" gives the name "my".
            kbFileName = kbFileName.substring(0,kbFileName.IndexOf("."))
            Dim keyFile as new IniFile
            Dim rootaddedSection as IniFile.IniSection = keyFile.AddSection("Properties")
            rootaddedSection.AddKey("name").Value=kbFileName
            ' The empty-named keys written here and below are skipped by the loader's length
            ' check, so they never reload as bindings.
            rootaddedSection.AddKey("")
            Dim group as ListViewGroup =Nothing
            For Each group In listView1.Groups
                ' Sections are written in group display order, which matches the fixed section
                ' list for lists built by New or by opening a file.
                Dim addedSection as IniFile.IniSection = keyFile.AddSection(group.Header)
                Dim itm as ListViewItem =Nothing
                For Each itm In group.Items
                    ' Each placeholder becomes an empty key, which keeps the group's slot count in
                    ' the file. On reload the loader skips those keys and pads the group back to
                    ' four.
                    If not itm.Text.Trim = "< Not defined >" Then
                        addedSection.AddKey(itm.Text.Trim)
                    Else
                        addedSection.AddKey("")
                    End If
                Next
                addedSection.AddKey("")
            Next
            ' The whole file is written in one step from the in-memory IniFile built above.
            keyFile.Save(keybinderFile)
        End If
    End Sub
End Class
