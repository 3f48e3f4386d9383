Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.cmdPlay = New System.Windows.Forms.Button()
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdLoad = New System.Windows.Forms.Button()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.cmdImport = New System.Windows.Forms.Button()
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Me.txtXpoint = New System.Windows.Forms.TextBox()
        Me.txtYpoint = New System.Windows.Forms.TextBox()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.cmdUpdate = New System.Windows.Forms.Button()
        Me.ckbFullscreen = New System.Windows.Forms.CheckBox()
        Me.dmRemove = New System.Windows.Forms.DomainUpDown()
        Me.cmdRemove = New System.Windows.Forms.Button()
        Me.cmdPlayrec = New System.Windows.Forms.Button()
        Me.cmdNext = New System.Windows.Forms.Button()
        Me.cmdInclude = New System.Windows.Forms.Button()
        Me.cmdImportvideos = New System.Windows.Forms.Button()
        Me.ckbLoop = New System.Windows.Forms.CheckBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.dmAdd = New System.Windows.Forms.DomainUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.radRes4 = New System.Windows.Forms.RadioButton()
        Me.radRes3 = New System.Windows.Forms.RadioButton()
        Me.radRes2 = New System.Windows.Forms.RadioButton()
        Me.radRes1 = New System.Windows.Forms.RadioButton()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmdNextscene = New System.Windows.Forms.Button()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtDesc = New System.Windows.Forms.TextBox()
        Me.txtTitle = New System.Windows.Forms.TextBox()
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TabPage9 = New System.Windows.Forms.TabPage()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TabPage10 = New System.Windows.Forms.TabPage()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TabPage11 = New System.Windows.Forms.TabPage()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblTab1 = New System.Windows.Forms.Label()
        Me.lblTab2 = New System.Windows.Forms.Label()
        Me.chkMenu = New System.Windows.Forms.CheckBox()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.menuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuVideos = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuPlaylist = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuRecent = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        Me.Player = New AxWMPLib.AxWindowsMediaPlayer()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.TabPage9.SuspendLayout()
        Me.TabPage10.SuspendLayout()
        Me.TabPage11.SuspendLayout()
        Me.MenuStrip.SuspendLayout()
        CType(Me.Player, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdPlay
        '
        Me.cmdPlay.Enabled = False
        Me.HelpProvider.SetHelpKeyword(Me.cmdPlay, "Play Scenes")
        Me.HelpProvider.SetHelpNavigator(Me.cmdPlay, System.Windows.Forms.HelpNavigator.Index)
        Me.HelpProvider.SetHelpString(Me.cmdPlay, "")
        Me.cmdPlay.Location = New System.Drawing.Point(230, 430)
        Me.cmdPlay.Name = "cmdPlay"
        Me.HelpProvider.SetShowHelp(Me.cmdPlay, True)
        Me.cmdPlay.Size = New System.Drawing.Size(100, 24)
        Me.cmdPlay.TabIndex = 1
        Me.cmdPlay.Text = "Play"
        Me.ToolTip.SetToolTip(Me.cmdPlay, "Play current sequence")
        Me.cmdPlay.UseVisualStyleBackColor = True
        '
        'Timer
        '
        Me.Timer.Interval = 200
        '
        'cmdSave
        '
        Me.HelpProvider.SetHelpKeyword(Me.cmdSave, "Save Scenes")
        Me.HelpProvider.SetHelpNavigator(Me.cmdSave, System.Windows.Forms.HelpNavigator.Index)
        Me.cmdSave.Location = New System.Drawing.Point(18, 108)
        Me.cmdSave.Name = "cmdSave"
        Me.HelpProvider.SetShowHelp(Me.cmdSave, True)
        Me.cmdSave.Size = New System.Drawing.Size(96, 22)
        Me.cmdSave.TabIndex = 9
        Me.cmdSave.Text = "Save Scenes"
        Me.ToolTip.SetToolTip(Me.cmdSave, "Save a SceneMax file")
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdLoad
        '
        Me.HelpProvider.SetHelpKeyword(Me.cmdLoad, "Save Scenes")
        Me.HelpProvider.SetHelpNavigator(Me.cmdLoad, System.Windows.Forms.HelpNavigator.Index)
        Me.cmdLoad.Location = New System.Drawing.Point(18, 55)
        Me.cmdLoad.Name = "cmdLoad"
        Me.HelpProvider.SetShowHelp(Me.cmdLoad, True)
        Me.cmdLoad.Size = New System.Drawing.Size(96, 22)
        Me.cmdLoad.TabIndex = 8
        Me.cmdLoad.Text = "Load Scenes"
        Me.ToolTip.SetToolTip(Me.cmdLoad, "Load a SceneMax file")
        Me.cmdLoad.UseVisualStyleBackColor = True
        '
        'cmdImport
        '
        Me.HelpProvider.SetHelpKeyword(Me.cmdImport, "Import Videos")
        Me.HelpProvider.SetHelpNavigator(Me.cmdImport, System.Windows.Forms.HelpNavigator.Index)
        Me.cmdImport.Location = New System.Drawing.Point(18, 107)
        Me.cmdImport.Name = "cmdImport"
        Me.HelpProvider.SetShowHelp(Me.cmdImport, True)
        Me.cmdImport.Size = New System.Drawing.Size(96, 22)
        Me.cmdImport.TabIndex = 11
        Me.cmdImport.Text = "Load Playlist"
        Me.ToolTip.SetToolTip(Me.cmdImport, "Use existing playlist")
        Me.cmdImport.UseVisualStyleBackColor = True
        '
        'SaveFileDialog
        '
        Me.SaveFileDialog.FileName = "SceneMax"
        '
        'txtXpoint
        '
        Me.HelpProvider.SetHelpKeyword(Me.txtXpoint, "Controls Overview")
        Me.HelpProvider.SetHelpNavigator(Me.txtXpoint, System.Windows.Forms.HelpNavigator.Index)
        Me.txtXpoint.Location = New System.Drawing.Point(23, 99)
        Me.txtXpoint.Name = "txtXpoint"
        Me.HelpProvider.SetShowHelp(Me.txtXpoint, True)
        Me.txtXpoint.Size = New System.Drawing.Size(35, 20)
        Me.txtXpoint.TabIndex = 18
        '
        'txtYpoint
        '
        Me.HelpProvider.SetHelpKeyword(Me.txtYpoint, "Controls Overview")
        Me.HelpProvider.SetHelpNavigator(Me.txtYpoint, System.Windows.Forms.HelpNavigator.Index)
        Me.txtYpoint.Location = New System.Drawing.Point(78, 99)
        Me.txtYpoint.Name = "txtYpoint"
        Me.HelpProvider.SetShowHelp(Me.txtYpoint, True)
        Me.txtYpoint.Size = New System.Drawing.Size(37, 20)
        Me.txtYpoint.TabIndex = 19
        '
        'cmdAdd
        '
        Me.cmdAdd.Enabled = False
        Me.HelpProvider.SetHelpKeyword(Me.cmdAdd, "Controls Overview")
        Me.HelpProvider.SetHelpNavigator(Me.cmdAdd, System.Windows.Forms.HelpNavigator.Index)
        Me.cmdAdd.Location = New System.Drawing.Point(179, 90)
        Me.cmdAdd.Name = "cmdAdd"
        Me.HelpProvider.SetShowHelp(Me.cmdAdd, True)
        Me.cmdAdd.Size = New System.Drawing.Size(98, 29)
        Me.cmdAdd.TabIndex = 21
        Me.cmdAdd.Text = "Add"
        Me.ToolTip.SetToolTip(Me.cmdAdd, "Add a new scene")
        Me.cmdAdd.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(16, 74)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(172, 13)
        Me.Label25.TabIndex = 58
        Me.Label25.Text = "Start Time  End Time  Line Number"
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Enabled = False
        Me.HelpProvider.SetHelpKeyword(Me.cmdUpdate, "Edit Scenes")
        Me.HelpProvider.SetHelpNavigator(Me.cmdUpdate, System.Windows.Forms.HelpNavigator.Index)
        Me.HelpProvider.SetHelpString(Me.cmdUpdate, "")
        Me.cmdUpdate.Location = New System.Drawing.Point(660, 445)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.HelpProvider.SetShowHelp(Me.cmdUpdate, True)
        Me.cmdUpdate.Size = New System.Drawing.Size(62, 23)
        Me.cmdUpdate.TabIndex = 24
        Me.cmdUpdate.Text = "Update"
        Me.ToolTip.SetToolTip(Me.cmdUpdate, "Update scene data")
        Me.cmdUpdate.UseVisualStyleBackColor = True
        '
        'ckbFullscreen
        '
        Me.ckbFullscreen.AutoSize = True
        Me.HelpProvider.SetHelpKeyword(Me.ckbFullscreen, "Controls-overview.htm")
        Me.HelpProvider.SetHelpNavigator(Me.ckbFullscreen, System.Windows.Forms.HelpNavigator.Topic)
        Me.ckbFullscreen.Location = New System.Drawing.Point(108, 61)
        Me.ckbFullscreen.Name = "ckbFullscreen"
        Me.HelpProvider.SetShowHelp(Me.ckbFullscreen, True)
        Me.ckbFullscreen.Size = New System.Drawing.Size(74, 17)
        Me.ckbFullscreen.TabIndex = 13
        Me.ckbFullscreen.Text = "Fullscreen"
        Me.ToolTip.SetToolTip(Me.ckbFullscreen, "View player full screen")
        Me.ckbFullscreen.UseVisualStyleBackColor = True
        '
        'dmRemove
        '
        Me.dmRemove.Enabled = False
        Me.HelpProvider.SetHelpKeyword(Me.dmRemove, "Controls Overview")
        Me.HelpProvider.SetHelpNavigator(Me.dmRemove, System.Windows.Forms.HelpNavigator.Index)
        Me.dmRemove.Location = New System.Drawing.Point(134, 130)
        Me.dmRemove.Name = "dmRemove"
        Me.HelpProvider.SetShowHelp(Me.dmRemove, True)
        Me.dmRemove.Size = New System.Drawing.Size(39, 20)
        Me.dmRemove.TabIndex = 22
        Me.dmRemove.Text = "0"
        '
        'cmdRemove
        '
        Me.cmdRemove.Enabled = False
        Me.HelpProvider.SetHelpKeyword(Me.cmdRemove, "Controls Overview")
        Me.HelpProvider.SetHelpNavigator(Me.cmdRemove, System.Windows.Forms.HelpNavigator.Index)
        Me.cmdRemove.Location = New System.Drawing.Point(179, 125)
        Me.cmdRemove.Name = "cmdRemove"
        Me.HelpProvider.SetShowHelp(Me.cmdRemove, True)
        Me.cmdRemove.Size = New System.Drawing.Size(98, 28)
        Me.cmdRemove.TabIndex = 23
        Me.cmdRemove.Text = "Remove"
        Me.ToolTip.SetToolTip(Me.cmdRemove, "Remove a scene")
        Me.cmdRemove.UseVisualStyleBackColor = True
        '
        'cmdPlayrec
        '
        Me.HelpProvider.SetHelpKeyword(Me.cmdPlayrec, "Make Scenes")
        Me.HelpProvider.SetHelpNavigator(Me.cmdPlayrec, System.Windows.Forms.HelpNavigator.Index)
        Me.cmdPlayrec.Location = New System.Drawing.Point(19, 90)
        Me.cmdPlayrec.Name = "cmdPlayrec"
        Me.HelpProvider.SetShowHelp(Me.cmdPlayrec, True)
        Me.cmdPlayrec.Size = New System.Drawing.Size(83, 21)
        Me.cmdPlayrec.TabIndex = 5
        Me.cmdPlayrec.Text = "Start"
        Me.ToolTip.SetToolTip(Me.cmdPlayrec, "Start recorder playing")
        Me.cmdPlayrec.UseVisualStyleBackColor = True
        '
        'cmdNext
        '
        Me.cmdNext.Enabled = False
        Me.HelpProvider.SetHelpKeyword(Me.cmdNext, "Make Scenes")
        Me.HelpProvider.SetHelpNavigator(Me.cmdNext, System.Windows.Forms.HelpNavigator.Index)
        Me.cmdNext.Location = New System.Drawing.Point(19, 118)
        Me.cmdNext.Name = "cmdNext"
        Me.HelpProvider.SetShowHelp(Me.cmdNext, True)
        Me.cmdNext.Size = New System.Drawing.Size(83, 21)
        Me.cmdNext.TabIndex = 7
        Me.cmdNext.Text = "Next"
        Me.ToolTip.SetToolTip(Me.cmdNext, "Skip to next video")
        Me.cmdNext.UseVisualStyleBackColor = True
        '
        'cmdInclude
        '
        Me.cmdInclude.BackColor = System.Drawing.Color.LimeGreen
        Me.cmdInclude.Enabled = False
        Me.cmdInclude.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpProvider.SetHelpKeyword(Me.cmdInclude, "Make Scenes")
        Me.HelpProvider.SetHelpNavigator(Me.cmdInclude, System.Windows.Forms.HelpNavigator.Index)
        Me.cmdInclude.Location = New System.Drawing.Point(108, 90)
        Me.cmdInclude.Name = "cmdInclude"
        Me.HelpProvider.SetShowHelp(Me.cmdInclude, True)
        Me.cmdInclude.Size = New System.Drawing.Size(118, 49)
        Me.cmdInclude.TabIndex = 6
        Me.cmdInclude.Text = "Include"
        Me.ToolTip.SetToolTip(Me.cmdInclude, "Incude footage in scene")
        Me.cmdInclude.UseVisualStyleBackColor = False
        '
        'cmdImportvideos
        '
        Me.HelpProvider.SetHelpKeyword(Me.cmdImportvideos, "Import Videos")
        Me.HelpProvider.SetHelpNavigator(Me.cmdImportvideos, System.Windows.Forms.HelpNavigator.Index)
        Me.cmdImportvideos.Location = New System.Drawing.Point(18, 55)
        Me.cmdImportvideos.Name = "cmdImportvideos"
        Me.HelpProvider.SetShowHelp(Me.cmdImportvideos, True)
        Me.cmdImportvideos.Size = New System.Drawing.Size(93, 22)
        Me.cmdImportvideos.TabIndex = 10
        Me.cmdImportvideos.Text = "Load Videos"
        Me.ToolTip.SetToolTip(Me.cmdImportvideos, "Choose videos from filesystem")
        Me.cmdImportvideos.UseVisualStyleBackColor = True
        '
        'ckbLoop
        '
        Me.ckbLoop.AutoSize = True
        Me.HelpProvider.SetHelpKeyword(Me.ckbLoop, "Controls-overview.htm")
        Me.HelpProvider.SetHelpNavigator(Me.ckbLoop, System.Windows.Forms.HelpNavigator.Topic)
        Me.ckbLoop.Location = New System.Drawing.Point(108, 38)
        Me.ckbLoop.Name = "ckbLoop"
        Me.HelpProvider.SetShowHelp(Me.ckbLoop, True)
        Me.ckbLoop.Size = New System.Drawing.Size(50, 17)
        Me.ckbLoop.TabIndex = 12
        Me.ckbLoop.Text = "Loop"
        Me.ToolTip.SetToolTip(Me.ckbLoop, "Continuous loop mode")
        Me.ckbLoop.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(15, 10)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(219, 13)
        Me.Label14.TabIndex = 86
        Me.Label14.Text = "Change the size of the player window"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.HelpProvider.SetHelpKeyword(Me.TabControl1, "Controls Overview")
        Me.HelpProvider.SetHelpNavigator(Me.TabControl1, System.Windows.Forms.HelpNavigator.Index)
        Me.TabControl1.Location = New System.Drawing.Point(660, 26)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.HelpProvider.SetShowHelp(Me.TabControl1, True)
        Me.TabControl1.Size = New System.Drawing.Size(300, 190)
        Me.TabControl1.TabIndex = 4
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Label15)
        Me.TabPage3.Controls.Add(Me.Label5)
        Me.TabPage3.Controls.Add(Me.cmdInclude)
        Me.TabPage3.Controls.Add(Me.cmdPlayrec)
        Me.TabPage3.Controls.Add(Me.cmdNext)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(292, 164)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Record Scenes"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(15, 10)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(196, 13)
        Me.Label15.TabIndex = 88
        Me.Label15.Text = "Set Scenes as you Watch Videos"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label5.Location = New System.Drawing.Point(13, 34)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(276, 39)
        Me.Label5.TabIndex = 87
        Me.Label5.Text = "Start playing then click the Green button to start a scene." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click the Red button to end" &
    " the scene." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Next advances to next video in the playlist."
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.Label13)
        Me.TabPage5.Controls.Add(Me.dmAdd)
        Me.TabPage5.Controls.Add(Me.Label6)
        Me.TabPage5.Controls.Add(Me.cmdAdd)
        Me.TabPage5.Controls.Add(Me.txtXpoint)
        Me.TabPage5.Controls.Add(Me.txtYpoint)
        Me.TabPage5.Controls.Add(Me.Label25)
        Me.TabPage5.Controls.Add(Me.dmRemove)
        Me.TabPage5.Controls.Add(Me.cmdRemove)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(292, 164)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Add"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(15, 10)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(145, 13)
        Me.Label13.TabIndex = 80
        Me.Label13.Text = "Add or Remove a Scene"
        '
        'dmAdd
        '
        Me.dmAdd.Enabled = False
        Me.HelpProvider.SetHelpKeyword(Me.dmAdd, "Controls Overview")
        Me.HelpProvider.SetHelpNavigator(Me.dmAdd, System.Windows.Forms.HelpNavigator.Index)
        Me.dmAdd.Location = New System.Drawing.Point(134, 99)
        Me.dmAdd.Name = "dmAdd"
        Me.HelpProvider.SetShowHelp(Me.dmAdd, True)
        Me.dmAdd.Size = New System.Drawing.Size(39, 20)
        Me.dmAdd.TabIndex = 20
        Me.dmAdd.Text = "1"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(16, 35)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(187, 26)
        Me.Label6.TabIndex = 78
        Me.Label6.Text = "Set the start and end times." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Choose the line number where it goes."
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.radRes4)
        Me.TabPage6.Controls.Add(Me.radRes3)
        Me.TabPage6.Controls.Add(Me.radRes2)
        Me.TabPage6.Controls.Add(Me.radRes1)
        Me.TabPage6.Controls.Add(Me.Label14)
        Me.TabPage6.Controls.Add(Me.ckbFullscreen)
        Me.TabPage6.Controls.Add(Me.ckbLoop)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(292, 164)
        Me.TabPage6.TabIndex = 6
        Me.TabPage6.Text = "Options"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'radRes4
        '
        Me.radRes4.AutoSize = True
        Me.HelpProvider.SetHelpKeyword(Me.radRes4, "Controls-overview.htm")
        Me.HelpProvider.SetHelpNavigator(Me.radRes4, System.Windows.Forms.HelpNavigator.Topic)
        Me.radRes4.Location = New System.Drawing.Point(23, 106)
        Me.radRes4.Name = "radRes4"
        Me.HelpProvider.SetShowHelp(Me.radRes4, True)
        Me.radRes4.Size = New System.Drawing.Size(50, 17)
        Me.radRes4.TabIndex = 17
        Me.radRes4.Text = "720P"
        Me.radRes4.UseVisualStyleBackColor = True
        '
        'radRes3
        '
        Me.radRes3.AutoSize = True
        Me.HelpProvider.SetHelpKeyword(Me.radRes3, "Controls-overview.htm")
        Me.HelpProvider.SetHelpNavigator(Me.radRes3, System.Windows.Forms.HelpNavigator.Topic)
        Me.radRes3.Location = New System.Drawing.Point(23, 83)
        Me.radRes3.Name = "radRes3"
        Me.HelpProvider.SetShowHelp(Me.radRes3, True)
        Me.radRes3.Size = New System.Drawing.Size(50, 17)
        Me.radRes3.TabIndex = 16
        Me.radRes3.Text = "540P"
        Me.radRes3.UseVisualStyleBackColor = True
        '
        'radRes2
        '
        Me.radRes2.AutoSize = True
        Me.HelpProvider.SetHelpKeyword(Me.radRes2, "Controls-overview.htm")
        Me.HelpProvider.SetHelpNavigator(Me.radRes2, System.Windows.Forms.HelpNavigator.Topic)
        Me.radRes2.Location = New System.Drawing.Point(23, 60)
        Me.radRes2.Name = "radRes2"
        Me.HelpProvider.SetShowHelp(Me.radRes2, True)
        Me.radRes2.Size = New System.Drawing.Size(50, 17)
        Me.radRes2.TabIndex = 15
        Me.radRes2.Text = "360P"
        Me.radRes2.UseVisualStyleBackColor = True
        '
        'radRes1
        '
        Me.radRes1.AutoSize = True
        Me.HelpProvider.SetHelpKeyword(Me.radRes1, "Controls-overview.htm")
        Me.HelpProvider.SetHelpNavigator(Me.radRes1, System.Windows.Forms.HelpNavigator.Topic)
        Me.radRes1.Location = New System.Drawing.Point(23, 37)
        Me.radRes1.Name = "radRes1"
        Me.HelpProvider.SetShowHelp(Me.radRes1, True)
        Me.radRes1.Size = New System.Drawing.Size(50, 17)
        Me.radRes1.TabIndex = 14
        Me.radRes1.Text = "240P"
        Me.radRes1.UseVisualStyleBackColor = True
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.cmdImport)
        Me.TabPage1.Controls.Add(Me.cmdImportvideos)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(292, 164)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Import"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label3.Location = New System.Drawing.Point(15, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(212, 13)
        Me.Label3.TabIndex = 89
        Me.Label3.Text = "Select Media to Use with SceneMax"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label2.Location = New System.Drawing.Point(18, 91)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(185, 13)
        Me.Label2.TabIndex = 86
        Me.Label2.Text = "Import Windows Media Player Playlist:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label1.Location = New System.Drawing.Point(18, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 13)
        Me.Label1.TabIndex = 85
        Me.Label1.Text = "Import video files:"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label16)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.cmdLoad)
        Me.TabPage2.Controls.Add(Me.cmdSave)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(292, 164)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Load/Save"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label16.Location = New System.Drawing.Point(15, 10)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(183, 13)
        Me.Label16.TabIndex = 88
        Me.Label16.Text = "Load and Save SceneMax files"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label4.Location = New System.Drawing.Point(23, 92)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(139, 13)
        Me.Label4.TabIndex = 87
        Me.Label4.Text = "Save Current Scenes to file."
        '
        'cmdNextscene
        '
        Me.cmdNextscene.Enabled = False
        Me.HelpProvider.SetHelpKeyword(Me.cmdNextscene, "Play Scenes")
        Me.HelpProvider.SetHelpNavigator(Me.cmdNextscene, System.Windows.Forms.HelpNavigator.Index)
        Me.HelpProvider.SetHelpString(Me.cmdNextscene, "Skip to next scene")
        Me.cmdNextscene.Location = New System.Drawing.Point(335, 430)
        Me.cmdNextscene.Name = "cmdNextscene"
        Me.HelpProvider.SetShowHelp(Me.cmdNextscene, True)
        Me.cmdNextscene.Size = New System.Drawing.Size(60, 24)
        Me.cmdNextscene.TabIndex = 2
        Me.cmdNextscene.Text = "Next"
        Me.ToolTip.SetToolTip(Me.cmdNextscene, "Skip to next scene")
        Me.cmdNextscene.UseVisualStyleBackColor = True
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage7)
        Me.TabControl2.Controls.Add(Me.TabPage8)
        Me.TabControl2.Controls.Add(Me.TabPage9)
        Me.TabControl2.Controls.Add(Me.TabPage10)
        Me.TabControl2.Controls.Add(Me.TabPage11)
        Me.HelpProvider.SetHelpKeyword(Me.TabControl2, "Edit Scenes")
        Me.HelpProvider.SetHelpNavigator(Me.TabControl2, System.Windows.Forms.HelpNavigator.Index)
        Me.TabControl2.Location = New System.Drawing.Point(660, 240)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.HelpProvider.SetShowHelp(Me.TabControl2, True)
        Me.TabControl2.Size = New System.Drawing.Size(300, 200)
        Me.TabControl2.TabIndex = 3
        '
        'TabPage7
        '
        Me.TabPage7.BackColor = System.Drawing.Color.Gainsboro
        Me.TabPage7.Controls.Add(Me.Label8)
        Me.TabPage7.Controls.Add(Me.txtDesc)
        Me.TabPage7.Controls.Add(Me.txtTitle)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(5)
        Me.TabPage7.Size = New System.Drawing.Size(292, 174)
        Me.TabPage7.TabIndex = 0
        Me.TabPage7.Text = "Title"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(20, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(210, 13)
        Me.Label8.TabIndex = 84
        Me.Label8.Text = "Add a title and description for these scenes"
        '
        'txtDesc
        '
        Me.txtDesc.Location = New System.Drawing.Point(20, 55)
        Me.txtDesc.Multiline = True
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDesc.Size = New System.Drawing.Size(231, 111)
        Me.txtDesc.TabIndex = 83
        Me.txtDesc.Text = "Description here"
        '
        'txtTitle
        '
        Me.txtTitle.BackColor = System.Drawing.Color.White
        Me.txtTitle.Location = New System.Drawing.Point(20, 28)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(231, 20)
        Me.txtTitle.TabIndex = 82
        Me.txtTitle.Text = "Title here"
        '
        'TabPage8
        '
        Me.TabPage8.BackColor = System.Drawing.Color.Gainsboro
        Me.TabPage8.Controls.Add(Me.Label10)
        Me.TabPage8.Location = New System.Drawing.Point(4, 22)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(292, 174)
        Me.TabPage8.TabIndex = 1
        Me.TabPage8.Text = "Files"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(20, 8)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(193, 13)
        Me.Label10.TabIndex = 86
        Me.Label10.Text = "File name                     Duration (mm:ss)"
        '
        'TabPage9
        '
        Me.TabPage9.BackColor = System.Drawing.Color.Gainsboro
        Me.TabPage9.Controls.Add(Me.Label9)
        Me.TabPage9.Location = New System.Drawing.Point(4, 22)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage9.Size = New System.Drawing.Size(292, 174)
        Me.TabPage9.TabIndex = 2
        Me.TabPage9.Text = "Scenes"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(20, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(190, 13)
        Me.Label9.TabIndex = 86
        Me.Label9.Text = "Start Time (s)      End Time (s)      File #"
        '
        'TabPage10
        '
        Me.TabPage10.BackColor = System.Drawing.Color.Gainsboro
        Me.TabPage10.Controls.Add(Me.Label11)
        Me.TabPage10.Location = New System.Drawing.Point(4, 22)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage10.Size = New System.Drawing.Size(292, 174)
        Me.TabPage10.TabIndex = 3
        Me.TabPage10.Text = "Slow Motion"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(20, 8)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(209, 13)
        Me.Label11.TabIndex = 87
        Me.Label11.Text = "Start Time (s)     End Time (s)      Speed (%)"
        '
        'TabPage11
        '
        Me.TabPage11.BackColor = System.Drawing.Color.Gainsboro
        Me.TabPage11.Controls.Add(Me.Label12)
        Me.TabPage11.Location = New System.Drawing.Point(4, 22)
        Me.TabPage11.Name = "TabPage11"
        Me.TabPage11.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage11.Size = New System.Drawing.Size(292, 174)
        Me.TabPage11.TabIndex = 4
        Me.TabPage11.Text = "Captions"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(20, 8)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(135, 13)
        Me.Label12.TabIndex = 88
        Me.Label12.Text = "Add a note for each Scene"
        '
        'lblTab1
        '
        Me.lblTab1.AutoSize = True
        Me.lblTab1.Font = New System.Drawing.Font("Arial", 11.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTab1.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblTab1.Location = New System.Drawing.Point(660, 5)
        Me.lblTab1.Name = "lblTab1"
        Me.lblTab1.Size = New System.Drawing.Size(109, 17)
        Me.lblTab1.TabIndex = 90
        Me.lblTab1.Text = "Create Scenes"
        '
        'lblTab2
        '
        Me.lblTab2.AutoSize = True
        Me.lblTab2.Font = New System.Drawing.Font("Arial", 11.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTab2.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblTab2.Location = New System.Drawing.Point(660, 220)
        Me.lblTab2.Name = "lblTab2"
        Me.lblTab2.Size = New System.Drawing.Size(232, 17)
        Me.lblTab2.TabIndex = 91
        Me.lblTab2.Text = "Change Scenes and Information"
        '
        'chkMenu
        '
        Me.chkMenu.AutoSize = True
        Me.chkMenu.Checked = True
        Me.chkMenu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.HelpProvider.SetHelpKeyword(Me.chkMenu, "Controls Overview")
        Me.HelpProvider.SetHelpNavigator(Me.chkMenu, System.Windows.Forms.HelpNavigator.Index)
        Me.HelpProvider.SetHelpString(Me.chkMenu, "")
        Me.chkMenu.Location = New System.Drawing.Point(400, 435)
        Me.chkMenu.Name = "chkMenu"
        Me.HelpProvider.SetShowHelp(Me.chkMenu, True)
        Me.chkMenu.Size = New System.Drawing.Size(94, 17)
        Me.chkMenu.TabIndex = 26
        Me.chkMenu.Text = "Show Controls"
        Me.ToolTip.SetToolTip(Me.chkMenu, "Show or hide right panel")
        Me.chkMenu.UseVisualStyleBackColor = True
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuFile, Me.menuHelp})
        Me.MenuStrip.Location = New System.Drawing.Point(2, 2)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(970, 24)
        Me.MenuStrip.TabIndex = 94
        Me.MenuStrip.Text = "MenuStrip1"
        '
        'menuFile
        '
        Me.menuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuNew, Me.menuOpen, Me.menuSave, Me.menuSaveAs, Me.ToolStripSeparator1, Me.menuExit, Me.menuRecent})
        Me.menuFile.Name = "menuFile"
        Me.menuFile.Size = New System.Drawing.Size(37, 20)
        Me.menuFile.Text = "&File"
        '
        'menuNew
        '
        Me.menuNew.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuVideos, Me.menuPlaylist})
        Me.menuNew.Image = My.Resources.Resources.NewFile_16x
        Me.menuNew.Name = "menuNew"
        Me.menuNew.Size = New System.Drawing.Size(138, 22)
        Me.menuNew.Text = "&New"
        '
        'menuVideos
        '
        Me.menuVideos.Name = "menuVideos"
        Me.menuVideos.Size = New System.Drawing.Size(150, 22)
        Me.menuVideos.Text = "&Load Videos"
        '
        'menuPlaylist
        '
        Me.menuPlaylist.Name = "menuPlaylist"
        Me.menuPlaylist.Size = New System.Drawing.Size(150, 22)
        Me.menuPlaylist.Text = "&Import Playlist"
        '
        'menuOpen
        '
        Me.menuOpen.Image = My.Resources.Resources.OpenFile_16x
        Me.menuOpen.Name = "menuOpen"
        Me.menuOpen.Size = New System.Drawing.Size(138, 22)
        Me.menuOpen.Text = "&Open"
        '
        'menuSave
        '
        Me.menuSave.Enabled = False
        Me.menuSave.Image = My.Resources.Resources.SaveStatusBar1_16x
        Me.menuSave.Name = "menuSave"
        Me.menuSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.menuSave.Size = New System.Drawing.Size(138, 22)
        Me.menuSave.Text = "&Save"
        '
        'menuSaveAs
        '
        Me.menuSaveAs.Name = "menuSaveAs"
        Me.menuSaveAs.Size = New System.Drawing.Size(138, 22)
        Me.menuSaveAs.Text = "Save &As"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(135, 6)
        '
        'menuExit
        '
        Me.menuExit.Image = My.Resources.Resources.Exit_16x
        Me.menuExit.Name = "menuExit"
        Me.menuExit.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.menuExit.Size = New System.Drawing.Size(138, 22)
        Me.menuExit.Text = "E&xit"
        '
        'menuRecent
        '
        Me.menuRecent.Name = "menuRecent"
        Me.menuRecent.Size = New System.Drawing.Size(138, 22)
        Me.menuRecent.Text = "Recent"
        '
        'menuHelp
        '
        Me.menuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpToolStripMenuItem, Me.ToolStripSeparator2, Me.menuAbout})
        Me.menuHelp.Name = "menuHelp"
        Me.menuHelp.Size = New System.Drawing.Size(44, 20)
        Me.menuHelp.Text = "&Help"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Image = My.Resources.Resources.HelpApplication_16x
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.HelpToolStripMenuItem.Text = "&Help Topics"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(177, 6)
        '
        'menuAbout
        '
        Me.menuAbout.Name = "menuAbout"
        Me.menuAbout.Size = New System.Drawing.Size(180, 22)
        Me.menuAbout.Text = "About"
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = Application.StartupPath + "\SceneMax.chm"
        '
        'Player
        '
        Me.Player.Enabled = True
        Me.HelpProvider.SetHelpKeyword(Me.Player, "Key Features")
        Me.HelpProvider.SetHelpNavigator(Me.Player, System.Windows.Forms.HelpNavigator.Index)
        Me.Player.Location = New System.Drawing.Point(2, 25)
        Me.Player.Margin = New System.Windows.Forms.Padding(0)
        Me.Player.Name = "Player"
        Me.Player.OcxState = CType(resources.GetObject("Player.OcxState"), System.Windows.Forms.AxHost.State)
        Me.HelpProvider.SetShowHelp(Me.Player, True)
        Me.Player.Size = New System.Drawing.Size(640, 400)
        Me.Player.TabIndex = 25
        '
        'Form1
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(974, 502)
        Me.Controls.Add(Me.chkMenu)
        Me.Controls.Add(Me.cmdNextscene)
        Me.Controls.Add(Me.lblTab2)
        Me.Controls.Add(Me.lblTab1)
        Me.Controls.Add(Me.TabControl2)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Player)
        Me.Controls.Add(Me.cmdPlay)
        Me.Controls.Add(Me.cmdUpdate)
        Me.Controls.Add(Me.MenuStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(1680, 1050)
        Me.MinimumSize = New System.Drawing.Size(200, 100)
        Me.Name = "Form1"
        Me.Padding = New System.Windows.Forms.Padding(2)
        Me.Text = "SceneMax"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage7.PerformLayout()
        Me.TabPage8.ResumeLayout(False)
        Me.TabPage8.PerformLayout()
        Me.TabPage9.ResumeLayout(False)
        Me.TabPage9.PerformLayout()
        Me.TabPage10.ResumeLayout(False)
        Me.TabPage10.PerformLayout()
        Me.TabPage11.ResumeLayout(False)
        Me.TabPage11.PerformLayout()
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        CType(Me.Player, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
