Partial Class formMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(formMain))
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.OpenFileDialogFolder = New System.Windows.Forms.OpenFileDialog()
        Me.timerUpdateCommand = New System.Windows.Forms.Timer(Me.components)
        Me.timerUpdateDestination = New System.Windows.Forms.Timer(Me.components)
        Me.tabControl = New System.Windows.Forms.TabControl()
        Me.tabFiles = New System.Windows.Forms.TabPage()
        Me.gbCommands = New System.Windows.Forms.GroupBox()
        Me.editNewCommand = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cbCommandSamples = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btAddCommand = New System.Windows.Forms.Button()
        Me.btRemoveCommand = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.editCommand = New System.Windows.Forms.TextBox()
        Me.listBox_Commands = New System.Windows.Forms.ListBox()
        Me.gbFiles = New System.Windows.Forms.GroupBox()
        Me.chkSimplifyPaths = New System.Windows.Forms.CheckBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.cbFilesDestinations = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btAddFolder = New System.Windows.Forms.Button()
        Me.btRemoveFile = New System.Windows.Forms.Button()
        Me.btAddFile = New System.Windows.Forms.Button()
        Me.listBox_files = New System.Windows.Forms.ListBox()
        Me.tabOIVDetails = New System.Windows.Forms.TabPage()
        Me.btGenerateOIV = New System.Windows.Forms.Button()
        Me.gbOIVDetails = New System.Windows.Forms.GroupBox()
        Me.gbExtraFIles = New System.Windows.Forms.GroupBox()
        Me.chkBoxIncludeDirectShgowDLL = New System.Windows.Forms.CheckBox()
        Me.chkBoxIncludeNAudioDLL = New System.Windows.Forms.CheckBox()
        Me.chkBoxIncludeObjectSpawnUnlocker = New System.Windows.Forms.CheckBox()
        Me.gbAppearence = New System.Windows.Forms.GroupBox()
        Me.chkBoxOIVBlackTextColor = New System.Windows.Forms.CheckBox()
        Me.btOIVImageBackGColor = New System.Windows.Forms.Button()
        Me.btOIVTitleBackgColor = New System.Windows.Forms.Button()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lblRemoveOIVIcon = New System.Windows.Forms.Label()
        Me.picBoxOIVIcon = New System.Windows.Forms.PictureBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.editLargeDescriptionLinkText = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.editLargeDescriptionLinkl = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.editLargeDescriptionTitle = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.editShortDescriptionLinkText = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.editShortDescriptionLink = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.editYoutube = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.editTwitter = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.editFacebook = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.editVersionNumber2 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.editVersionNumber1 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.editAuthorWebPage = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.editLargeDescription = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.editAuthorLink = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.editDescription = New System.Windows.Forms.TextBox()
        Me.editAuthor = New System.Windows.Forms.TextBox()
        Me.editTitle = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tabCombineOIV = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.listBoxPackagesToCombine = New System.Windows.Forms.ListBox()
        Me.btCombinePackages = New System.Windows.Forms.Button()
        Me.btRemovePackage = New System.Windows.Forms.Button()
        Me.btAddPackage = New System.Windows.Forms.Button()
        Me.tabHelpAndMore = New System.Windows.Forms.TabPage()
        Me.linkModsSetupGuide = New System.Windows.Forms.LinkLabel()
        Me.linkGameCrashFIx = New System.Windows.Forms.LinkLabel()
        Me.linkYoutubeBR = New System.Windows.Forms.LinkLabel()
        Me.linkInsta = New System.Windows.Forms.LinkLabel()
        Me.linkTwitter = New System.Windows.Forms.LinkLabel()
        Me.linkFacebook = New System.Windows.Forms.LinkLabel()
        Me.linkYoutube = New System.Windows.Forms.LinkLabel()
        Me.linkModsByMe = New System.Windows.Forms.LinkLabel()
        Me.linkModsSetupTool = New System.Windows.Forms.LinkLabel()
        Me.linkAddPropsTool = New System.Windows.Forms.LinkLabel()
        Me.linkAddPedsTool = New System.Windows.Forms.LinkLabel()
        Me.linkGuide = New System.Windows.Forms.LinkLabel()
        Me.openFileDlgImage = New System.Windows.Forms.OpenFileDialog()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.lnkPatreon = New System.Windows.Forms.LinkLabel()
        Me.OpenFileDialogCombinePackages = New System.Windows.Forms.OpenFileDialog()
        Me.tabControl.SuspendLayout()
        Me.tabFiles.SuspendLayout()
        Me.gbCommands.SuspendLayout()
        Me.gbFiles.SuspendLayout()
        Me.tabOIVDetails.SuspendLayout()
        Me.gbOIVDetails.SuspendLayout()
        Me.gbExtraFIles.SuspendLayout()
        Me.gbAppearence.SuspendLayout()
        CType(Me.picBoxOIVIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabCombineOIV.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tabHelpAndMore.SuspendLayout()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        Me.OpenFileDialog1.Multiselect = True
        '
        'OpenFileDialogFolder
        '
        Me.OpenFileDialogFolder.CheckFileExists = False
        Me.OpenFileDialogFolder.CheckPathExists = False
        Me.OpenFileDialogFolder.FileName = "(this folder)"
        Me.OpenFileDialogFolder.ValidateNames = False
        '
        'timerUpdateCommand
        '
        Me.timerUpdateCommand.Interval = 500
        '
        'timerUpdateDestination
        '
        Me.timerUpdateDestination.Interval = 300
        '
        'tabControl
        '
        Me.tabControl.Controls.Add(Me.tabFiles)
        Me.tabControl.Controls.Add(Me.tabOIVDetails)
        Me.tabControl.Controls.Add(Me.tabCombineOIV)
        Me.tabControl.Controls.Add(Me.tabHelpAndMore)
        Me.tabControl.Location = New System.Drawing.Point(12, 12)
        Me.tabControl.Name = "tabControl"
        Me.tabControl.SelectedIndex = 0
        Me.tabControl.Size = New System.Drawing.Size(836, 628)
        Me.tabControl.TabIndex = 0
        '
        'tabFiles
        '
        Me.tabFiles.Controls.Add(Me.gbCommands)
        Me.tabFiles.Controls.Add(Me.gbFiles)
        Me.tabFiles.Location = New System.Drawing.Point(4, 22)
        Me.tabFiles.Name = "tabFiles"
        Me.tabFiles.Padding = New System.Windows.Forms.Padding(3)
        Me.tabFiles.Size = New System.Drawing.Size(828, 602)
        Me.tabFiles.TabIndex = 0
        Me.tabFiles.Text = "Step 1 - Files and commands"
        Me.tabFiles.UseVisualStyleBackColor = True
        '
        'gbCommands
        '
        Me.gbCommands.Controls.Add(Me.editNewCommand)
        Me.gbCommands.Controls.Add(Me.Label7)
        Me.gbCommands.Controls.Add(Me.cbCommandSamples)
        Me.gbCommands.Controls.Add(Me.Label1)
        Me.gbCommands.Controls.Add(Me.btAddCommand)
        Me.gbCommands.Controls.Add(Me.btRemoveCommand)
        Me.gbCommands.Controls.Add(Me.Label4)
        Me.gbCommands.Controls.Add(Me.editCommand)
        Me.gbCommands.Controls.Add(Me.listBox_Commands)
        Me.gbCommands.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbCommands.Location = New System.Drawing.Point(6, 258)
        Me.gbCommands.Name = "gbCommands"
        Me.gbCommands.Size = New System.Drawing.Size(812, 339)
        Me.gbCommands.TabIndex = 1
        Me.gbCommands.TabStop = False
        Me.gbCommands.Text = "Commands to run"
        '
        'editNewCommand
        '
        Me.editNewCommand.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editNewCommand.Location = New System.Drawing.Point(7, 126)
        Me.editNewCommand.Multiline = True
        Me.editNewCommand.Name = "editNewCommand"
        Me.editNewCommand.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.editNewCommand.Size = New System.Drawing.Size(799, 90)
        Me.editNewCommand.TabIndex = 2
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(4, 111)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(78, 13)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "New command"
        '
        'cbCommandSamples
        '
        Me.cbCommandSamples.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCommandSamples.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCommandSamples.FormattingEnabled = True
        Me.cbCommandSamples.Items.AddRange(New Object() {"#1 - Add dlclist.xml entry", "#2 - Remove dlclist.xml entry", "#3 - Add YTYP entry", "#4 - Remove YTYP entry", "#5 - Remove file"})
        Me.cbCommandSamples.Location = New System.Drawing.Point(427, 218)
        Me.cbCommandSamples.Name = "cbCommandSamples"
        Me.cbCommandSamples.Size = New System.Drawing.Size(291, 21)
        Me.cbCommandSamples.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(332, 221)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 13)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Command samples"
        '
        'btAddCommand
        '
        Me.btAddCommand.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAddCommand.Location = New System.Drawing.Point(724, 217)
        Me.btAddCommand.Name = "btAddCommand"
        Me.btAddCommand.Size = New System.Drawing.Size(83, 23)
        Me.btAddCommand.TabIndex = 4
        Me.btAddCommand.Text = "Add command"
        Me.btAddCommand.UseVisualStyleBackColor = True
        '
        'btRemoveCommand
        '
        Me.btRemoveCommand.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btRemoveCommand.Location = New System.Drawing.Point(699, 102)
        Me.btRemoveCommand.Name = "btRemoveCommand"
        Me.btRemoveCommand.Size = New System.Drawing.Size(108, 23)
        Me.btRemoveCommand.TabIndex = 1
        Me.btRemoveCommand.Text = "Remove selected"
        Me.btRemoveCommand.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(4, 228)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(118, 13)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "Edit selected Command"
        '
        'editCommand
        '
        Me.editCommand.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.editCommand.Location = New System.Drawing.Point(7, 244)
        Me.editCommand.Multiline = True
        Me.editCommand.Name = "editCommand"
        Me.editCommand.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.editCommand.Size = New System.Drawing.Size(799, 87)
        Me.editCommand.TabIndex = 5
        '
        'listBox_Commands
        '
        Me.listBox_Commands.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.listBox_Commands.FormattingEnabled = True
        Me.listBox_Commands.Location = New System.Drawing.Point(7, 19)
        Me.listBox_Commands.Name = "listBox_Commands"
        Me.listBox_Commands.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.listBox_Commands.Size = New System.Drawing.Size(799, 82)
        Me.listBox_Commands.TabIndex = 0
        '
        'gbFiles
        '
        Me.gbFiles.Controls.Add(Me.chkSimplifyPaths)
        Me.gbFiles.Controls.Add(Me.Button1)
        Me.gbFiles.Controls.Add(Me.cbFilesDestinations)
        Me.gbFiles.Controls.Add(Me.Label2)
        Me.gbFiles.Controls.Add(Me.btAddFolder)
        Me.gbFiles.Controls.Add(Me.btRemoveFile)
        Me.gbFiles.Controls.Add(Me.btAddFile)
        Me.gbFiles.Controls.Add(Me.listBox_files)
        Me.gbFiles.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbFiles.Location = New System.Drawing.Point(6, 6)
        Me.gbFiles.Name = "gbFiles"
        Me.gbFiles.Size = New System.Drawing.Size(812, 246)
        Me.gbFiles.TabIndex = 0
        Me.gbFiles.TabStop = False
        Me.gbFiles.Text = "Files to add/replace"
        '
        'chkSimplifyPaths
        '
        Me.chkSimplifyPaths.AutoSize = True
        Me.chkSimplifyPaths.Checked = True
        Me.chkSimplifyPaths.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSimplifyPaths.Location = New System.Drawing.Point(614, 224)
        Me.chkSimplifyPaths.Name = "chkSimplifyPaths"
        Me.chkSimplifyPaths.Size = New System.Drawing.Size(104, 17)
        Me.chkSimplifyPaths.TabIndex = 13
        Me.chkSimplifyPaths.Text = "Simplify paths"
        Me.chkSimplifyPaths.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(140, 221)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(100, 21)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "Fix destinations"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'cbFilesDestinations
        '
        Me.cbFilesDestinations.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbFilesDestinations.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbFilesDestinations.FormattingEnabled = True
        Me.cbFilesDestinations.Items.AddRange(New Object() {"#1 - Game main folder", "#2 - Scripts folder", "#3 - clip_melee@.rpf - Add Animations", "#4 - nib_mods_anims - Add Animations", "#5 - cutsobjects.rpf - Replace props", "#6 - v_minigame.rpf - Replace props", "#7 - des_vaultdoor.rpf - Replace props"})
        Me.cbFilesDestinations.Location = New System.Drawing.Point(141, 198)
        Me.cbFilesDestinations.Name = "cbFilesDestinations"
        Me.cbFilesDestinations.Size = New System.Drawing.Size(351, 21)
        Me.cbFilesDestinations.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 202)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(134, 13)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Destination of selected file:"
        '
        'btAddFolder
        '
        Me.btAddFolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAddFolder.Location = New System.Drawing.Point(691, 196)
        Me.btAddFolder.Name = "btAddFolder"
        Me.btAddFolder.Size = New System.Drawing.Size(115, 23)
        Me.btAddFolder.TabIndex = 4
        Me.btAddFolder.Text = "Add folder with files"
        Me.btAddFolder.UseVisualStyleBackColor = True
        '
        'btRemoveFile
        '
        Me.btRemoveFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btRemoveFile.Location = New System.Drawing.Point(498, 197)
        Me.btRemoveFile.Name = "btRemoveFile"
        Me.btRemoveFile.Size = New System.Drawing.Size(108, 23)
        Me.btRemoveFile.TabIndex = 2
        Me.btRemoveFile.Text = "Remove selected"
        Me.btRemoveFile.UseVisualStyleBackColor = True
        '
        'btAddFile
        '
        Me.btAddFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAddFile.Location = New System.Drawing.Point(612, 196)
        Me.btAddFile.Name = "btAddFile"
        Me.btAddFile.Size = New System.Drawing.Size(75, 23)
        Me.btAddFile.TabIndex = 3
        Me.btAddFile.Text = "Add files"
        Me.btAddFile.UseVisualStyleBackColor = True
        '
        'listBox_files
        '
        Me.listBox_files.DisplayMember = "fileName"
        Me.listBox_files.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.listBox_files.FormattingEnabled = True
        Me.listBox_files.Location = New System.Drawing.Point(7, 19)
        Me.listBox_files.Name = "listBox_files"
        Me.listBox_files.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.listBox_files.Size = New System.Drawing.Size(798, 173)
        Me.listBox_files.TabIndex = 0
        Me.listBox_files.ValueMember = "fileName"
        '
        'tabOIVDetails
        '
        Me.tabOIVDetails.Controls.Add(Me.btGenerateOIV)
        Me.tabOIVDetails.Controls.Add(Me.gbOIVDetails)
        Me.tabOIVDetails.Location = New System.Drawing.Point(4, 22)
        Me.tabOIVDetails.Name = "tabOIVDetails"
        Me.tabOIVDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.tabOIVDetails.Size = New System.Drawing.Size(828, 602)
        Me.tabOIVDetails.TabIndex = 1
        Me.tabOIVDetails.Text = "Step 2 - OIV details                                                                                                     "
        Me.tabOIVDetails.UseVisualStyleBackColor = True
        '
        'btGenerateOIV
        '
        Me.btGenerateOIV.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btGenerateOIV.Location = New System.Drawing.Point(718, 530)
        Me.btGenerateOIV.Name = "btGenerateOIV"
        Me.btGenerateOIV.Size = New System.Drawing.Size(104, 66)
        Me.btGenerateOIV.TabIndex = 17
        Me.btGenerateOIV.Text = "Generate OIV"
        Me.btGenerateOIV.UseVisualStyleBackColor = True
        '
        'gbOIVDetails
        '
        Me.gbOIVDetails.Controls.Add(Me.gbExtraFIles)
        Me.gbOIVDetails.Controls.Add(Me.gbAppearence)
        Me.gbOIVDetails.Controls.Add(Me.editLargeDescriptionLinkText)
        Me.gbOIVDetails.Controls.Add(Me.Label19)
        Me.gbOIVDetails.Controls.Add(Me.editLargeDescriptionLinkl)
        Me.gbOIVDetails.Controls.Add(Me.Label20)
        Me.gbOIVDetails.Controls.Add(Me.editLargeDescriptionTitle)
        Me.gbOIVDetails.Controls.Add(Me.Label18)
        Me.gbOIVDetails.Controls.Add(Me.editShortDescriptionLinkText)
        Me.gbOIVDetails.Controls.Add(Me.Label17)
        Me.gbOIVDetails.Controls.Add(Me.editShortDescriptionLink)
        Me.gbOIVDetails.Controls.Add(Me.Label16)
        Me.gbOIVDetails.Controls.Add(Me.editYoutube)
        Me.gbOIVDetails.Controls.Add(Me.Label15)
        Me.gbOIVDetails.Controls.Add(Me.editTwitter)
        Me.gbOIVDetails.Controls.Add(Me.Label14)
        Me.gbOIVDetails.Controls.Add(Me.editFacebook)
        Me.gbOIVDetails.Controls.Add(Me.Label13)
        Me.gbOIVDetails.Controls.Add(Me.editVersionNumber2)
        Me.gbOIVDetails.Controls.Add(Me.Label12)
        Me.gbOIVDetails.Controls.Add(Me.editVersionNumber1)
        Me.gbOIVDetails.Controls.Add(Me.Label11)
        Me.gbOIVDetails.Controls.Add(Me.editAuthorWebPage)
        Me.gbOIVDetails.Controls.Add(Me.Label10)
        Me.gbOIVDetails.Controls.Add(Me.editLargeDescription)
        Me.gbOIVDetails.Controls.Add(Me.Label9)
        Me.gbOIVDetails.Controls.Add(Me.editAuthorLink)
        Me.gbOIVDetails.Controls.Add(Me.Label8)
        Me.gbOIVDetails.Controls.Add(Me.editDescription)
        Me.gbOIVDetails.Controls.Add(Me.editAuthor)
        Me.gbOIVDetails.Controls.Add(Me.editTitle)
        Me.gbOIVDetails.Controls.Add(Me.Label6)
        Me.gbOIVDetails.Controls.Add(Me.Label5)
        Me.gbOIVDetails.Controls.Add(Me.Label3)
        Me.gbOIVDetails.Location = New System.Drawing.Point(6, 6)
        Me.gbOIVDetails.Name = "gbOIVDetails"
        Me.gbOIVDetails.Size = New System.Drawing.Size(812, 518)
        Me.gbOIVDetails.TabIndex = 0
        Me.gbOIVDetails.TabStop = False
        Me.gbOIVDetails.Text = "OIV Details"
        '
        'gbExtraFIles
        '
        Me.gbExtraFIles.Controls.Add(Me.chkBoxIncludeDirectShgowDLL)
        Me.gbExtraFIles.Controls.Add(Me.chkBoxIncludeNAudioDLL)
        Me.gbExtraFIles.Controls.Add(Me.chkBoxIncludeObjectSpawnUnlocker)
        Me.gbExtraFIles.Location = New System.Drawing.Point(8, 414)
        Me.gbExtraFIles.Name = "gbExtraFIles"
        Me.gbExtraFIles.Size = New System.Drawing.Size(314, 94)
        Me.gbExtraFIles.TabIndex = 32
        Me.gbExtraFIles.TabStop = False
        Me.gbExtraFIles.Text = "Extra files"
        '
        'chkBoxIncludeDirectShgowDLL
        '
        Me.chkBoxIncludeDirectShgowDLL.AutoSize = True
        Me.chkBoxIncludeDirectShgowDLL.Checked = True
        Me.chkBoxIncludeDirectShgowDLL.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBoxIncludeDirectShgowDLL.Location = New System.Drawing.Point(6, 65)
        Me.chkBoxIncludeDirectShgowDLL.Name = "chkBoxIncludeDirectShgowDLL"
        Me.chkBoxIncludeDirectShgowDLL.Size = New System.Drawing.Size(173, 17)
        Me.chkBoxIncludeDirectShgowDLL.TabIndex = 18
        Me.chkBoxIncludeDirectShgowDLL.Text = "Include DirectShowLib-2005.dll"
        Me.chkBoxIncludeDirectShgowDLL.UseVisualStyleBackColor = True
        '
        'chkBoxIncludeNAudioDLL
        '
        Me.chkBoxIncludeNAudioDLL.AutoSize = True
        Me.chkBoxIncludeNAudioDLL.Checked = True
        Me.chkBoxIncludeNAudioDLL.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBoxIncludeNAudioDLL.Location = New System.Drawing.Point(6, 42)
        Me.chkBoxIncludeNAudioDLL.Name = "chkBoxIncludeNAudioDLL"
        Me.chkBoxIncludeNAudioDLL.Size = New System.Drawing.Size(112, 17)
        Me.chkBoxIncludeNAudioDLL.TabIndex = 17
        Me.chkBoxIncludeNAudioDLL.Text = "Include NAudio.dll"
        Me.chkBoxIncludeNAudioDLL.UseVisualStyleBackColor = True
        '
        'chkBoxIncludeObjectSpawnUnlocker
        '
        Me.chkBoxIncludeObjectSpawnUnlocker.AutoSize = True
        Me.chkBoxIncludeObjectSpawnUnlocker.Checked = True
        Me.chkBoxIncludeObjectSpawnUnlocker.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBoxIncludeObjectSpawnUnlocker.Location = New System.Drawing.Point(6, 19)
        Me.chkBoxIncludeObjectSpawnUnlocker.Name = "chkBoxIncludeObjectSpawnUnlocker"
        Me.chkBoxIncludeObjectSpawnUnlocker.Size = New System.Drawing.Size(295, 17)
        Me.chkBoxIncludeObjectSpawnUnlocker.TabIndex = 16
        Me.chkBoxIncludeObjectSpawnUnlocker.Text = "Include ObjectSpawnUnlockNbuild.asi (For Added props)"
        Me.chkBoxIncludeObjectSpawnUnlocker.UseVisualStyleBackColor = True
        '
        'gbAppearence
        '
        Me.gbAppearence.Controls.Add(Me.chkBoxOIVBlackTextColor)
        Me.gbAppearence.Controls.Add(Me.btOIVImageBackGColor)
        Me.gbAppearence.Controls.Add(Me.btOIVTitleBackgColor)
        Me.gbAppearence.Controls.Add(Me.Label21)
        Me.gbAppearence.Controls.Add(Me.Label22)
        Me.gbAppearence.Controls.Add(Me.lblRemoveOIVIcon)
        Me.gbAppearence.Controls.Add(Me.picBoxOIVIcon)
        Me.gbAppearence.Controls.Add(Me.Label23)
        Me.gbAppearence.Location = New System.Drawing.Point(486, 345)
        Me.gbAppearence.Name = "gbAppearence"
        Me.gbAppearence.Size = New System.Drawing.Size(320, 167)
        Me.gbAppearence.TabIndex = 33
        Me.gbAppearence.TabStop = False
        Me.gbAppearence.Text = "Appearence"
        '
        'chkBoxOIVBlackTextColor
        '
        Me.chkBoxOIVBlackTextColor.AutoSize = True
        Me.chkBoxOIVBlackTextColor.Location = New System.Drawing.Point(8, 44)
        Me.chkBoxOIVBlackTextColor.Name = "chkBoxOIVBlackTextColor"
        Me.chkBoxOIVBlackTextColor.Size = New System.Drawing.Size(126, 17)
        Me.chkBoxOIVBlackTextColor.TabIndex = 19
        Me.chkBoxOIVBlackTextColor.Text = "(OIV) Black text color"
        Me.chkBoxOIVBlackTextColor.UseVisualStyleBackColor = True
        '
        'btOIVImageBackGColor
        '
        Me.btOIVImageBackGColor.BackColor = System.Drawing.Color.SteelBlue
        Me.btOIVImageBackGColor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btOIVImageBackGColor.Location = New System.Drawing.Point(154, 90)
        Me.btOIVImageBackGColor.Name = "btOIVImageBackGColor"
        Me.btOIVImageBackGColor.Size = New System.Drawing.Size(26, 24)
        Me.btOIVImageBackGColor.TabIndex = 21
        Me.btOIVImageBackGColor.UseVisualStyleBackColor = False
        '
        'btOIVTitleBackgColor
        '
        Me.btOIVTitleBackgColor.BackColor = System.Drawing.Color.Navy
        Me.btOIVTitleBackgColor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btOIVTitleBackgColor.Location = New System.Drawing.Point(154, 63)
        Me.btOIVTitleBackgColor.Name = "btOIVTitleBackgColor"
        Me.btOIVTitleBackgColor.Size = New System.Drawing.Size(26, 24)
        Me.btOIVTitleBackgColor.TabIndex = 20
        Me.btOIVTitleBackgColor.UseVisualStyleBackColor = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(6, 94)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(149, 13)
        Me.Label21.TabIndex = 51
        Me.Label21.Text = "(OIV) Image background color"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(6, 69)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(140, 13)
        Me.Label22.TabIndex = 50
        Me.Label22.Text = "(OIV) Title background color"
        '
        'lblRemoveOIVIcon
        '
        Me.lblRemoveOIVIcon.AutoSize = True
        Me.lblRemoveOIVIcon.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblRemoveOIVIcon.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRemoveOIVIcon.ForeColor = System.Drawing.Color.Red
        Me.lblRemoveOIVIcon.Location = New System.Drawing.Point(274, 151)
        Me.lblRemoveOIVIcon.Name = "lblRemoveOIVIcon"
        Me.lblRemoveOIVIcon.Size = New System.Drawing.Size(41, 12)
        Me.lblRemoveOIVIcon.TabIndex = 49
        Me.lblRemoveOIVIcon.Text = "Remove"
        '
        'picBoxOIVIcon
        '
        Me.picBoxOIVIcon.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picBoxOIVIcon.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picBoxOIVIcon.Image = My.Resources.Resources.area
        Me.picBoxOIVIcon.Location = New System.Drawing.Point(186, 23)
        Me.picBoxOIVIcon.Name = "picBoxOIVIcon"
        Me.picBoxOIVIcon.Size = New System.Drawing.Size(128, 128)
        Me.picBoxOIVIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picBoxOIVIcon.TabIndex = 48
        Me.picBoxOIVIcon.TabStop = False
        Me.picBoxOIVIcon.Tag = "0"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(183, 9)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(63, 13)
        Me.Label23.TabIndex = 47
        Me.Label23.Text = "(OIV) Image"
        '
        'editLargeDescriptionLinkText
        '
        Me.editLargeDescriptionLinkText.Location = New System.Drawing.Point(328, 368)
        Me.editLargeDescriptionLinkText.Name = "editLargeDescriptionLinkText"
        Me.editLargeDescriptionLinkText.Size = New System.Drawing.Size(152, 20)
        Me.editLargeDescriptionLinkText.TabIndex = 15
        Me.editLargeDescriptionLinkText.Text = "Support me on Patreon :)"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(275, 374)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(47, 13)
        Me.Label19.TabIndex = 31
        Me.Label19.Text = "Link text"
        '
        'editLargeDescriptionLinkl
        '
        Me.editLargeDescriptionLinkl.Location = New System.Drawing.Point(76, 368)
        Me.editLargeDescriptionLinkl.Name = "editLargeDescriptionLinkl"
        Me.editLargeDescriptionLinkl.Size = New System.Drawing.Size(185, 20)
        Me.editLargeDescriptionLinkl.TabIndex = 14
        Me.editLargeDescriptionLinkl.Text = "https://www.patreon.com/SampleModder"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(10, 358)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(60, 39)
        Me.Label20.TabIndex = 29
        Me.Label20.Text = "Large" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Description" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Link"
        '
        'editLargeDescriptionTitle
        '
        Me.editLargeDescriptionTitle.Location = New System.Drawing.Point(76, 201)
        Me.editLargeDescriptionTitle.Name = "editLargeDescriptionTitle"
        Me.editLargeDescriptionTitle.Size = New System.Drawing.Size(185, 20)
        Me.editLargeDescriptionTitle.TabIndex = 12
        Me.editLargeDescriptionTitle.Text = "Package details"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(10, 191)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(60, 39)
        Me.Label18.TabIndex = 27
        Me.Label18.Text = "Large" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Description" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Title"
        '
        'editShortDescriptionLinkText
        '
        Me.editShortDescriptionLinkText.Location = New System.Drawing.Point(376, 154)
        Me.editShortDescriptionLinkText.Name = "editShortDescriptionLinkText"
        Me.editShortDescriptionLinkText.Size = New System.Drawing.Size(152, 20)
        Me.editShortDescriptionLinkText.TabIndex = 11
        Me.editShortDescriptionLinkText.Text = "More mods by SampleModder"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(328, 157)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(47, 13)
        Me.Label17.TabIndex = 25
        Me.Label17.Text = "Link text"
        '
        'editShortDescriptionLink
        '
        Me.editShortDescriptionLink.Location = New System.Drawing.Point(76, 154)
        Me.editShortDescriptionLink.Name = "editShortDescriptionLink"
        Me.editShortDescriptionLink.Size = New System.Drawing.Size(246, 20)
        Me.editShortDescriptionLink.TabIndex = 10
        Me.editShortDescriptionLink.Text = "https://www.youtube.com/user/SampleChannel"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(10, 144)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(60, 39)
        Me.Label16.TabIndex = 23
        Me.Label16.Text = "Short" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Description" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Link"
        '
        'editYoutube
        '
        Me.editYoutube.Location = New System.Drawing.Point(593, 73)
        Me.editYoutube.Name = "editYoutube"
        Me.editYoutube.Size = New System.Drawing.Size(213, 20)
        Me.editYoutube.TabIndex = 8
        Me.editYoutube.Text = "SampleChannel"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(545, 76)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(47, 13)
        Me.Label15.TabIndex = 21
        Me.Label15.Text = "Youtube"
        '
        'editTwitter
        '
        Me.editTwitter.Location = New System.Drawing.Point(307, 74)
        Me.editTwitter.Name = "editTwitter"
        Me.editTwitter.Size = New System.Drawing.Size(225, 20)
        Me.editTwitter.TabIndex = 7
        Me.editTwitter.Text = "samplemodder"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(269, 77)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(39, 13)
        Me.Label14.TabIndex = 19
        Me.Label14.Text = "Twitter"
        '
        'editFacebook
        '
        Me.editFacebook.Location = New System.Drawing.Point(76, 74)
        Me.editFacebook.Name = "editFacebook"
        Me.editFacebook.Size = New System.Drawing.Size(185, 20)
        Me.editFacebook.TabIndex = 6
        Me.editFacebook.Text = "SamplePage"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(15, 77)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(55, 13)
        Me.Label13.TabIndex = 17
        Me.Label13.Text = "Facebook"
        '
        'editVersionNumber2
        '
        Me.editVersionNumber2.Location = New System.Drawing.Point(496, 20)
        Me.editVersionNumber2.Name = "editVersionNumber2"
        Me.editVersionNumber2.Size = New System.Drawing.Size(36, 20)
        Me.editVersionNumber2.TabIndex = 2
        Me.editVersionNumber2.Text = "0"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(406, 24)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(89, 13)
        Me.Label12.TabIndex = 15
        Me.Label12.Text = "Version number 2"
        '
        'editVersionNumber1
        '
        Me.editVersionNumber1.Location = New System.Drawing.Point(364, 20)
        Me.editVersionNumber1.Name = "editVersionNumber1"
        Me.editVersionNumber1.Size = New System.Drawing.Size(36, 20)
        Me.editVersionNumber1.TabIndex = 1
        Me.editVersionNumber1.Text = "1"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(269, 23)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(89, 13)
        Me.Label11.TabIndex = 13
        Me.Label11.Text = "Version number 1"
        '
        'editAuthorWebPage
        '
        Me.editAuthorWebPage.Location = New System.Drawing.Point(593, 46)
        Me.editAuthorWebPage.Name = "editAuthorWebPage"
        Me.editAuthorWebPage.Size = New System.Drawing.Size(213, 20)
        Me.editAuthorWebPage.TabIndex = 5
        Me.editAuthorWebPage.Text = "https://www.patreon.com/SampleModder"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(535, 49)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(57, 13)
        Me.Label10.TabIndex = 11
        Me.Label10.Text = "Web page"
        '
        'editLargeDescription
        '
        Me.editLargeDescription.Location = New System.Drawing.Point(76, 236)
        Me.editLargeDescription.Multiline = True
        Me.editLargeDescription.Name = "editLargeDescription"
        Me.editLargeDescription.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.editLargeDescription.Size = New System.Drawing.Size(730, 107)
        Me.editLargeDescription.TabIndex = 13
        Me.editLargeDescription.Text = "Choose MODS FOLDER option if available"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(5, 239)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(60, 26)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "Large" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Description"
        '
        'editAuthorLink
        '
        Me.editAuthorLink.Location = New System.Drawing.Point(307, 46)
        Me.editAuthorLink.Name = "editAuthorLink"
        Me.editAuthorLink.Size = New System.Drawing.Size(225, 20)
        Me.editAuthorLink.TabIndex = 4
        Me.editAuthorLink.Text = "https://www.patreon.com/SampleModder"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(281, 49)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(27, 13)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Link"
        '
        'editDescription
        '
        Me.editDescription.Location = New System.Drawing.Point(76, 100)
        Me.editDescription.Multiline = True
        Me.editDescription.Name = "editDescription"
        Me.editDescription.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.editDescription.Size = New System.Drawing.Size(730, 48)
        Me.editDescription.TabIndex = 9
        Me.editDescription.Text = "Package generated using SampleModder's Mods Setup OIV Generator Tool"
        '
        'editAuthor
        '
        Me.editAuthor.Location = New System.Drawing.Point(76, 46)
        Me.editAuthor.Name = "editAuthor"
        Me.editAuthor.Size = New System.Drawing.Size(185, 20)
        Me.editAuthor.TabIndex = 3
        Me.editAuthor.Text = "OIV Generator by SampleModder"
        '
        'editTitle
        '
        Me.editTitle.Location = New System.Drawing.Point(76, 21)
        Me.editTitle.Name = "editTitle"
        Me.editTitle.Size = New System.Drawing.Size(185, 20)
        Me.editTitle.TabIndex = 0
        Me.editTitle.Text = "Mods Setup Package"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 103)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 26)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Short" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Description"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(32, 49)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(38, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Author"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(43, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(27, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Title"
        '
        'tabCombineOIV
        '
        Me.tabCombineOIV.Controls.Add(Me.GroupBox1)
        Me.tabCombineOIV.Location = New System.Drawing.Point(4, 22)
        Me.tabCombineOIV.Name = "tabCombineOIV"
        Me.tabCombineOIV.Padding = New System.Windows.Forms.Padding(3)
        Me.tabCombineOIV.Size = New System.Drawing.Size(828, 602)
        Me.tabCombineOIV.TabIndex = 4
        Me.tabCombineOIV.Text = "            Combine OIV packages            "
        Me.tabCombineOIV.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.listBoxPackagesToCombine)
        Me.GroupBox1.Controls.Add(Me.btCombinePackages)
        Me.GroupBox1.Controls.Add(Me.btRemovePackage)
        Me.GroupBox1.Controls.Add(Me.btAddPackage)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(6, 413)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(816, 183)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Packages to combine"
        '
        'listBoxPackagesToCombine
        '
        Me.listBoxPackagesToCombine.AllowDrop = True
        Me.listBoxPackagesToCombine.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.listBoxPackagesToCombine.FormattingEnabled = True
        Me.listBoxPackagesToCombine.Location = New System.Drawing.Point(6, 17)
        Me.listBoxPackagesToCombine.Name = "listBoxPackagesToCombine"
        Me.listBoxPackagesToCombine.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.listBoxPackagesToCombine.Size = New System.Drawing.Size(707, 160)
        Me.listBoxPackagesToCombine.TabIndex = 0
        '
        'btCombinePackages
        '
        Me.btCombinePackages.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btCombinePackages.Location = New System.Drawing.Point(719, 121)
        Me.btCombinePackages.Name = "btCombinePackages"
        Me.btCombinePackages.Size = New System.Drawing.Size(91, 56)
        Me.btCombinePackages.TabIndex = 3
        Me.btCombinePackages.Text = "Combine"
        Me.btCombinePackages.UseVisualStyleBackColor = True
        '
        'btRemovePackage
        '
        Me.btRemovePackage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btRemovePackage.Location = New System.Drawing.Point(719, 46)
        Me.btRemovePackage.Name = "btRemovePackage"
        Me.btRemovePackage.Size = New System.Drawing.Size(65, 23)
        Me.btRemovePackage.TabIndex = 2
        Me.btRemovePackage.Text = "Remove"
        Me.btRemovePackage.UseVisualStyleBackColor = True
        '
        'btAddPackage
        '
        Me.btAddPackage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAddPackage.Location = New System.Drawing.Point(719, 17)
        Me.btAddPackage.Name = "btAddPackage"
        Me.btAddPackage.Size = New System.Drawing.Size(65, 23)
        Me.btAddPackage.TabIndex = 1
        Me.btAddPackage.Text = "Add"
        Me.btAddPackage.UseVisualStyleBackColor = True
        '
        'tabHelpAndMore
        '
        Me.tabHelpAndMore.Controls.Add(Me.linkModsSetupGuide)
        Me.tabHelpAndMore.Controls.Add(Me.linkGameCrashFIx)
        Me.tabHelpAndMore.Controls.Add(Me.linkYoutubeBR)
        Me.tabHelpAndMore.Controls.Add(Me.linkInsta)
        Me.tabHelpAndMore.Controls.Add(Me.linkTwitter)
        Me.tabHelpAndMore.Controls.Add(Me.linkFacebook)
        Me.tabHelpAndMore.Controls.Add(Me.linkYoutube)
        Me.tabHelpAndMore.Controls.Add(Me.linkModsByMe)
        Me.tabHelpAndMore.Controls.Add(Me.linkModsSetupTool)
        Me.tabHelpAndMore.Controls.Add(Me.linkAddPropsTool)
        Me.tabHelpAndMore.Controls.Add(Me.linkAddPedsTool)
        Me.tabHelpAndMore.Controls.Add(Me.linkGuide)
        Me.tabHelpAndMore.Location = New System.Drawing.Point(4, 22)
        Me.tabHelpAndMore.Name = "tabHelpAndMore"
        Me.tabHelpAndMore.Padding = New System.Windows.Forms.Padding(3)
        Me.tabHelpAndMore.Size = New System.Drawing.Size(828, 602)
        Me.tabHelpAndMore.TabIndex = 3
        Me.tabHelpAndMore.Text = "Help and More"
        Me.tabHelpAndMore.UseVisualStyleBackColor = True
        '
        'linkModsSetupGuide
        '
        Me.linkModsSetupGuide.AutoSize = True
        Me.linkModsSetupGuide.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.linkModsSetupGuide.Location = New System.Drawing.Point(32, 66)
        Me.linkModsSetupGuide.Name = "linkModsSetupGuide"
        Me.linkModsSetupGuide.Size = New System.Drawing.Size(91, 13)
        Me.linkModsSetupGuide.TabIndex = 14
        Me.linkModsSetupGuide.TabStop = True
        Me.linkModsSetupGuide.Text = "Mods setup guide"
        '
        'linkGameCrashFIx
        '
        Me.linkGameCrashFIx.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.linkGameCrashFIx.AutoSize = True
        Me.linkGameCrashFIx.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.linkGameCrashFIx.Location = New System.Drawing.Point(32, 47)
        Me.linkGameCrashFIx.Name = "linkGameCrashFIx"
        Me.linkGameCrashFIx.Size = New System.Drawing.Size(84, 13)
        Me.linkGameCrashFIx.TabIndex = 13
        Me.linkGameCrashFIx.TabStop = True
        Me.linkGameCrashFIx.Text = "Game Crash FIX"
        '
        'linkYoutubeBR
        '
        Me.linkYoutubeBR.AutoSize = True
        Me.linkYoutubeBR.Location = New System.Drawing.Point(32, 174)
        Me.linkYoutubeBR.Name = "linkYoutubeBR"
        Me.linkYoutubeBR.Size = New System.Drawing.Size(69, 13)
        Me.linkYoutubeBR.TabIndex = 20
        Me.linkYoutubeBR.TabStop = True
        Me.linkYoutubeBR.Text = "YouTube BR"
        '
        'linkInsta
        '
        Me.linkInsta.AutoSize = True
        Me.linkInsta.Location = New System.Drawing.Point(32, 228)
        Me.linkInsta.Name = "linkInsta"
        Me.linkInsta.Size = New System.Drawing.Size(53, 13)
        Me.linkInsta.TabIndex = 23
        Me.linkInsta.TabStop = True
        Me.linkInsta.Text = "Instagram"
        '
        'linkTwitter
        '
        Me.linkTwitter.AutoSize = True
        Me.linkTwitter.Location = New System.Drawing.Point(32, 210)
        Me.linkTwitter.Name = "linkTwitter"
        Me.linkTwitter.Size = New System.Drawing.Size(39, 13)
        Me.linkTwitter.TabIndex = 22
        Me.linkTwitter.TabStop = True
        Me.linkTwitter.Text = "Twitter"
        '
        'linkFacebook
        '
        Me.linkFacebook.AutoSize = True
        Me.linkFacebook.Location = New System.Drawing.Point(32, 192)
        Me.linkFacebook.Name = "linkFacebook"
        Me.linkFacebook.Size = New System.Drawing.Size(55, 13)
        Me.linkFacebook.TabIndex = 21
        Me.linkFacebook.TabStop = True
        Me.linkFacebook.Text = "Facebook"
        '
        'linkYoutube
        '
        Me.linkYoutube.AutoSize = True
        Me.linkYoutube.Location = New System.Drawing.Point(32, 156)
        Me.linkYoutube.Name = "linkYoutube"
        Me.linkYoutube.Size = New System.Drawing.Size(51, 13)
        Me.linkYoutube.TabIndex = 19
        Me.linkYoutube.TabStop = True
        Me.linkYoutube.Text = "YouTube"
        '
        'linkModsByMe
        '
        Me.linkModsByMe.AutoSize = True
        Me.linkModsByMe.Location = New System.Drawing.Point(32, 138)
        Me.linkModsByMe.Name = "linkModsByMe"
        Me.linkModsByMe.Size = New System.Drawing.Size(89, 13)
        Me.linkModsByMe.TabIndex = 18
        Me.linkModsByMe.TabStop = True
        Me.linkModsByMe.Text = "Mods by SampleModder"
        '
        'linkModsSetupTool
        '
        Me.linkModsSetupTool.AutoSize = True
        Me.linkModsSetupTool.Location = New System.Drawing.Point(32, 120)
        Me.linkModsSetupTool.Name = "linkModsSetupTool"
        Me.linkModsSetupTool.Size = New System.Drawing.Size(82, 13)
        Me.linkModsSetupTool.TabIndex = 17
        Me.linkModsSetupTool.TabStop = True
        Me.linkModsSetupTool.Text = "Mods setup tool"
        '
        'linkAddPropsTool
        '
        Me.linkAddPropsTool.AutoSize = True
        Me.linkAddPropsTool.Location = New System.Drawing.Point(32, 102)
        Me.linkAddPropsTool.Name = "linkAddPropsTool"
        Me.linkAddPropsTool.Size = New System.Drawing.Size(76, 13)
        Me.linkAddPropsTool.TabIndex = 16
        Me.linkAddPropsTool.TabStop = True
        Me.linkAddPropsTool.Text = "Add Props tool"
        '
        'linkAddPedsTool
        '
        Me.linkAddPedsTool.AutoSize = True
        Me.linkAddPedsTool.Location = New System.Drawing.Point(32, 84)
        Me.linkAddPedsTool.Name = "linkAddPedsTool"
        Me.linkAddPedsTool.Size = New System.Drawing.Size(73, 13)
        Me.linkAddPedsTool.TabIndex = 15
        Me.linkAddPedsTool.TabStop = True
        Me.linkAddPedsTool.Text = "Add Peds tool"
        '
        'linkGuide
        '
        Me.linkGuide.AutoSize = True
        Me.linkGuide.Location = New System.Drawing.Point(32, 30)
        Me.linkGuide.Name = "linkGuide"
        Me.linkGuide.Size = New System.Drawing.Size(100, 13)
        Me.linkGuide.TabIndex = 12
        Me.linkGuide.TabStop = True
        Me.linkGuide.Text = "How to use this tool"
        '
        'openFileDlgImage
        '
        Me.openFileDlgImage.Filter = "128x128 PNG Images|*.png"
        '
        'lnkPatreon
        '
        Me.lnkPatreon.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkPatreon.AutoSize = True
        Me.lnkPatreon.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkPatreon.LinkBehavior = System.Windows.Forms.LinkBehavior.AlwaysUnderline
        Me.lnkPatreon.Location = New System.Drawing.Point(669, 643)
        Me.lnkPatreon.Name = "lnkPatreon"
        Me.lnkPatreon.Size = New System.Drawing.Size(179, 15)
        Me.lnkPatreon.TabIndex = 11
        Me.lnkPatreon.TabStop = True
        Me.lnkPatreon.Text = "www.patreon.com/SampleModder"
        '
        'OpenFileDialogCombinePackages
        '
        Me.OpenFileDialogCombinePackages.Filter = "OIV Packages|*.oiv|Zip files|*.zip|WinRar files|*.rar"
        Me.OpenFileDialogCombinePackages.Multiselect = True
        '
        'formMain
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(852, 666)
        Me.Controls.Add(Me.lnkPatreon)
        Me.Controls.Add(Me.tabControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "formMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Mods Setup OIV Generator Tool"
        Me.tabControl.ResumeLayout(False)
        Me.tabFiles.ResumeLayout(False)
        Me.gbCommands.ResumeLayout(False)
        Me.gbCommands.PerformLayout()
        Me.gbFiles.ResumeLayout(False)
        Me.gbFiles.PerformLayout()
        Me.tabOIVDetails.ResumeLayout(False)
        Me.gbOIVDetails.ResumeLayout(False)
        Me.gbOIVDetails.PerformLayout()
        Me.gbExtraFIles.ResumeLayout(False)
        Me.gbExtraFIles.PerformLayout()
        Me.gbAppearence.ResumeLayout(False)
        Me.gbAppearence.PerformLayout()
        CType(Me.picBoxOIVIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabCombineOIV.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.tabHelpAndMore.ResumeLayout(False)
        Me.tabHelpAndMore.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
