' Builds a file list and a command list for a package, with each file given a destination, and
' shows both lists in ListBoxes that display fileName or command and use id as the value. Changes
' to the file list follow a fixed order: clear the ListBox DataSource, change the List, then
' rebind through the restore methods. Rebinding is needed because a plain List raises no change
' notices. Edits to the destination combo restart timerUpdateDestination, and shortcut entries "#1
' - " to "#7 - " are turned into a folder name or an archive path. When the form is first shown it
' rebinds the lists, loads state, saves a temp copy, adds the executable's file version to the
' title, and suggests running as Administrator if not elevated.
Imports System.Runtime.InteropServices
Imports System.IO.Compression 'enables to zip/unzip


<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class formMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Win32 call: the high bit of the result is set while the key is down, and the low bit is set
    ''' if the key was pressed since the previous call.
    ''' </summary>
    Public Declare Function GetAsyncKeyState Lib "user32" (ByVal vkey As Integer) As Short

    ''' <summary>
    ''' Returns True only for -32768 (0x8000, key down) or -32767 (0x8001, key down and pressed
    ''' since the last call). A result of 1, where only the low bit is set, returns False, so only a
    ''' key held at the moment of the call counts.
    ''' </summary>
    Public Shared Function _iskeyPressed(ByVal e As Keys) As Boolean
        Dim i As Integer = GetAsyncKeyState(e)

        If i = -32767 OrElse i = -32768 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Shared fields, so one value serves every formMain instance.
    ''' </summary>
    Shared fileIDAux As Integer = 0
    Shared commandIDAux As Integer = 0
    Shared packageIDAux As Integer = 0


    ''' <summary>
    ''' Backing list for listBox_files; a plain List, so the ListBox only sees changes after
    ''' restoreListBoxFilesDatasource rebinds it.
    ''' </summary>
    Dim files As New List(Of TFile)
    Dim commands As New List(Of TCommand)
    ''' <summary>
    ''' Archive paths that fixDestinationString writes into the destination combo for the "#3 - " to
    ''' "#7 - " shortcuts.
    ''' </summary>
    Const lorvetiaAnimsRPF As String = "update\x64\dlcpacks\nib_mods_anims\dlc.rpf\nib_mods_anims.rpf"
    Const clipMeleeRPF As String = "x64c.rpf\anim\ingame\clip_melee@.rpf"
    Const minigameRPF As String = "x64c.rpf\levels\gta5\props\lev_des\v_minigame.rpf"
    Const des_vaultdoorRPF As String = "x64c.rpf\levels\gta5\destruction\interior\des_vaultdoor.rpf"
    Const cutsobjectsRPF As String = "x64g.rpf\levels\gta5\generic\cutsobjects.rpf"

    ''' <summary>
    ''' Destination text last picked in the combo, stored after any shortcut has been expanded.
    ''' </summary>
    Dim sTempForcedDestination As String = ""
    Dim filesInOIV As New List(Of String)
    Dim bClearUnzipFolder As Boolean = True
    Dim packagesToCombine As New List(Of TPackageToCombine)
    Dim lastLogUpdate As DateTime
    Dim bLoadIniStatePackage As Boolean = True
    Dim bLoadTempSavedOIVDetails As Boolean = False
    Dim bLoadTempSavedPackage As Boolean = False

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#Region "Control declarations"
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents OpenFileDialogFolder As System.Windows.Forms.OpenFileDialog
    Friend WithEvents timerUpdateCommand As System.Windows.Forms.Timer
    Friend WithEvents timerUpdateDestination As System.Windows.Forms.Timer
    Friend WithEvents tabControl As System.Windows.Forms.TabControl
    Friend WithEvents tabFiles As System.Windows.Forms.TabPage
    Friend WithEvents gbCommands As System.Windows.Forms.GroupBox
    Friend WithEvents editNewCommand As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cbCommandSamples As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btAddCommand As System.Windows.Forms.Button
    Friend WithEvents btRemoveCommand As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents editCommand As System.Windows.Forms.TextBox
    Friend WithEvents listBox_Commands As System.Windows.Forms.ListBox
    Friend WithEvents gbFiles As System.Windows.Forms.GroupBox
    Friend WithEvents cbFilesDestinations As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btAddFolder As System.Windows.Forms.Button
    Friend WithEvents btRemoveFile As System.Windows.Forms.Button
    Friend WithEvents btAddFile As System.Windows.Forms.Button
    Friend WithEvents listBox_files As System.Windows.Forms.ListBox
    Friend WithEvents tabOIVDetails As System.Windows.Forms.TabPage
    Friend WithEvents gbOIVDetails As System.Windows.Forms.GroupBox
    Friend WithEvents editLargeDescriptionLinkText As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents editLargeDescriptionLinkl As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents editLargeDescriptionTitle As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents editShortDescriptionLinkText As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents editShortDescriptionLink As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents editYoutube As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents editTwitter As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents editFacebook As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents editVersionNumber2 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents editVersionNumber1 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents editAuthorWebPage As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents editLargeDescription As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents editAuthorLink As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents editDescription As System.Windows.Forms.TextBox
    Friend WithEvents editAuthor As System.Windows.Forms.TextBox
    Friend WithEvents editTitle As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btGenerateOIV As System.Windows.Forms.Button
    Friend WithEvents gbAppearence As System.Windows.Forms.GroupBox
    Friend WithEvents chkBoxOIVBlackTextColor As System.Windows.Forms.CheckBox
    Friend WithEvents btOIVImageBackGColor As System.Windows.Forms.Button
    Friend WithEvents btOIVTitleBackgColor As System.Windows.Forms.Button
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents lblRemoveOIVIcon As System.Windows.Forms.Label
    Friend WithEvents picBoxOIVIcon As System.Windows.Forms.PictureBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents openFileDlgImage As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents gbExtraFIles As System.Windows.Forms.GroupBox
    Friend WithEvents chkBoxIncludeDirectShgowDLL As System.Windows.Forms.CheckBox
    Friend WithEvents chkBoxIncludeNAudioDLL As System.Windows.Forms.CheckBox
    Friend WithEvents chkBoxIncludeObjectSpawnUnlocker As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents lnkPatreon As System.Windows.Forms.LinkLabel
    Friend WithEvents tabHelpAndMore As System.Windows.Forms.TabPage
    Friend WithEvents linkModsSetupGuide As System.Windows.Forms.LinkLabel
    Friend WithEvents linkGameCrashFIx As System.Windows.Forms.LinkLabel
    Friend WithEvents linkYoutubeBR As System.Windows.Forms.LinkLabel
    Friend WithEvents linkInsta As System.Windows.Forms.LinkLabel
    Friend WithEvents linkTwitter As System.Windows.Forms.LinkLabel
    Friend WithEvents linkFacebook As System.Windows.Forms.LinkLabel
    Friend WithEvents linkYoutube As System.Windows.Forms.LinkLabel
    Friend WithEvents linkModsByMe As System.Windows.Forms.LinkLabel
    Friend WithEvents linkModsSetupTool As System.Windows.Forms.LinkLabel
    Friend WithEvents linkAddPropsTool As System.Windows.Forms.LinkLabel
    Friend WithEvents linkAddPedsTool As System.Windows.Forms.LinkLabel
    Friend WithEvents linkGuide As System.Windows.Forms.LinkLabel
    Friend WithEvents tabCombineOIV As System.Windows.Forms.TabPage
    Friend WithEvents btCombinePackages As System.Windows.Forms.Button
    Friend WithEvents btRemovePackage As System.Windows.Forms.Button
    Friend WithEvents btAddPackage As System.Windows.Forms.Button
    Friend WithEvents listBoxPackagesToCombine As System.Windows.Forms.ListBox
    Friend WithEvents OpenFileDialogCombinePackages As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkSimplifyPaths As System.Windows.Forms.CheckBox
#End Region

    ''' <summary>
    ''' InitializeComponent creates and wires the controls declared above; no handler can run before
    ''' it does.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Callers clear listBox_files.DataSource before changing files and call this afterwards, so
    ''' the ListBox never reads a list whose count changed under it.
    ''' </summary>
    Private Sub restoreListBoxFilesDatasource()
        ' files raises no change notice: Refresh brings the form's CurrencyManager for it, whose
        ' Position the ListBox selects on rebinding, back within the list after a removal.
        CType(BindingContext(files), CurrencyManager).Refresh()
        ' The DataSource is set first; ValueMember and DisplayMember then pick TFile's id and
        ' fileName.
        listBox_files.DataSource = files
        listBox_files.ValueMember = "id"
        listBox_files.DisplayMember = "fileName"
    End Sub
    ''' <summary>
    ''' Same rebinding as for files, for commands, showing each TCommand's command text.
    ''' </summary>
    Private Sub restoreListBoxcommandsDatasource()
        CType(BindingContext(commands), CurrencyManager).Refresh()
        listBox_Commands.DataSource = commands
        listBox_Commands.ValueMember = "id"
        listBox_Commands.DisplayMember = "command"
    End Sub

    ''' <summary>
    ''' Removes the selected files only after the user confirms; a single item is named by its
    ''' fileName, several are counted.
    ''' </summary>
    Private Sub btRemoveFile_Click(sender As Object, e As EventArgs) Handles btRemoveFile.Click
        listBox_files.Focus()
        If listBox_files.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        ' SelectedItem is the first selected entry. When more than one is selected its name is
        ' replaced, e.g. three selections read "Remove 3 items from the list?".
        Dim title = CType(listBox_files.SelectedItem, TFile).fileName
        If listBox_files.SelectedItems.Count > 1 Then
            title = listBox_files.SelectedItems.Count & " items"
        End If

        If Windows.Forms.MessageBox.Show(Me, "Remove " & title & " from the list?", My.Forms.formMain.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
            Exit Sub
        End If
        ' The selection is copied first because SelectedItems follows the ListBox and is no longer
        ' usable once the DataSource is cleared.
        Dim lToRemove = New List(Of TFile)
        For Each item As TFile In listBox_files.SelectedItems
            lToRemove.Add(item)
        Next

        ' Detaching before removing keeps the ListBox from indexing into a list that is shrinking.
        listBox_files.DataSource = Nothing

        ' List.Remove drops only the first matching entry for each item copied.
        For Each item As TFile In lToRemove
            files.Remove(item)
        Next

        restoreListBoxFilesDatasource()
    End Sub

    ''' <summary>
    ''' The dialog's files all share one folder, so the directory of FileName (the first pick) is
    ''' passed as the source folder for all of them.
    ''' </summary>
    Private Sub btAddFile_Click(sender As Object, e As EventArgs) Handles btAddFile.Click
        listBox_files.Focus()
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then 'no need to check other events


            listBox_files.DataSource = Nothing
            Me.addFiles(OpenFileDialog1.FileNames, IO.Path.GetDirectoryName(OpenFileDialog1.FileName))
            restoreListBoxFilesDatasource()

            ' After rebinding, the last entry in the list is selected so the combo shows its
            ' destination.
            If listBox_files.Items.Count > 0 Then
                listBox_files.SetSelected(listBox_files.Items.Count - 1, True)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Runs once, after the form is first displayed.
    ''' </summary>
    Private Sub formMain_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        restoreListBoxFilesDatasource()
        restoreListBoxPackagesDatasource()
        ' State is loaded before the temp file is saved, so temp_oivDetails.txt holds the details
        ' as loaded.
        Me.loadState("", False)
        Me.saveState("temp_oivDetails.txt", True)

        Dim FileVersion As FileVersionInfo = FileVersionInfo.GetVersionInfo(Application.ExecutablePath)
        Form.ActiveForm.Text &= " (v" & FileVersion.FileVersion & ")"

        Dim identity = System.Security.Principal.WindowsIdentity.GetCurrent()
        Dim principal = New System.Security.Principal.WindowsPrincipal(identity)
        ' Under UAC, the Administrator role check is true only for an elevated token, so an admin
        ' user who is not elevated still gets the notice.
        Dim isElevated As Boolean = principal.IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator)

        If Not isElevated Then
            MessageBox.Show(Me, "It's recommended run this application as Administrator.", My.Forms.formMain.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Delete goes through the button click, so it gets the same confirmation and rebinding as the
    ''' button.
    ''' </summary>
    Private Sub listBox_files_KeyDown(sender As Object, e As KeyEventArgs) Handles listBox_files.KeyDown
        If listBox_files.SelectedItems.Count > 0 Then
            If e.KeyCode = Keys.Delete Then btRemoveFile.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' The shortcut is expanded before the text is stored, so sTempForcedDestination holds the real
    ''' path. Setting Enabled to False and then True restarts the timer's countdown.
    ''' </summary>
    Private Sub cbFilesDestinations_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbFilesDestinations.SelectedIndexChanged
        Me.fixDestinationString()
        Me.sTempForcedDestination = cbFilesDestinations.Text
        timerUpdateDestination.Enabled = False
        timerUpdateDestination.Enabled = True
    End Sub
    ''' <summary>
    ''' Matches only on the prefix. "#1 - anything" becomes the fixed "#1 - Game main folder" text,
    ''' "#2 - ..." becomes "Scripts", and "#3 - melee" becomes clipMeleeRPF. Text without one of
    ''' these prefixes is left as typed.
    ''' </summary>
    Private Sub fixDestinationString()
        If cbFilesDestinations.Text.StartsWith("#1 - ") Then
            cbFilesDestinations.Text = "#1 - Game main folder"
        ElseIf cbFilesDestinations.Text.StartsWith("#2 - ") Then
            cbFilesDestinations.Text = "Scripts"
        ElseIf cbFilesDestinations.Text.StartsWith("#3 - ") Then
            cbFilesDestinations.Text = clipMeleeRPF
        ElseIf cbFilesDestinations.Text.StartsWith("#4 - ") Then
            cbFilesDestinations.Text = lorvetiaAnimsRPF
        ElseIf cbFilesDestinations.Text.StartsWith("#5 - ") Then
            cbFilesDestinations.Text = cutsobjectsRPF
        ElseIf cbFilesDestinations.Text.StartsWith("#6 - ") Then
            cbFilesDestinations.Text = minigameRPF
        ElseIf cbFilesDestinations.Text.StartsWith("#7 - ") Then
            cbFilesDestinations.Text = des_vaultdoorRPF
        End If
    End Sub
    ''' <summary>
    ''' Every key press restarts the countdown, so the timer fires only after typing pauses for a
    ''' full interval.
    ''' </summary>
    Private Sub cbFilesDestinations_KeyDown(sender As Object, e As KeyEventArgs) Handles cbFilesDestinations.KeyDown
        timerUpdateDestination.Enabled = False
        timerUpdateDestination.Enabled = True
    End Sub

    ''' <summary>
    ''' Shows the destination of the first selected file in the combo; any exception here, such as
    ''' during rebinding, is swallowed and the combo is left as it was.
    ''' </summary>
    Private Sub listBox_files_SelectedIndexChanged(sender As Object, e As EventArgs) Handles listBox_files.SelectedIndexChanged

        Try
            ' Cleared first, so with no selection the combo ends up empty instead of keeping the
            ' previous file's destination.
            cbFilesDestinations.Text = ""

            Dim s As TFile = CType(listBox_files.SelectedItem, TFile)
            If s IsNot Nothing Then
                cbFilesDestinations.Text = s.destination
            End If
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' OpenFileDialogFolder returns a file path; addFolder takes its parent folder.
    ''' </summary>
    Private Sub btAddFolder_Click(sender As Object, e As EventArgs) Handles btAddFolder.Click
        listBox_files.Focus()
        If OpenFileDialogFolder.ShowDialog() = DialogResult.OK Then 'no need to check other events
            Me.addFolder(OpenFileDialogFolder.FileName, True)
        End If
    End Sub

    ''' <summary>
    ''' pFolderPath is a file path picked in OpenFileDialogFolder; the folder is its parent.
    ''' Example: "C:\mods\car\a.ytd" gives "C:\mods\car". Every file below it, subfolders included,
    ''' is added with that folder as its source folder.
    ''' </summary>
    Private Sub addFolder(ByVal pFolderPath As String, Optional ByVal pRestoreListDatasource As Boolean = True)

        Dim folderPath = IO.Path.GetDirectoryName(pFolderPath)

        ' Only when asked to does it detach and later rebind. A caller passing False must handle
        ' the DataSource itself, as btAddFile_Click does.
        If pRestoreListDatasource Then listBox_files.DataSource = Nothing
        ' Directory.GetFiles with AllDirectories lists the whole tree in one call and throws if
        ' any directory in it cannot be read, in which case no files are added.
        Me.addFiles(IO.Directory.GetFiles(folderPath, "*", IO.SearchOption.AllDirectories), folderPath)

        If pRestoreListDatasource Then restoreListBoxFilesDatasource()
        ' Selecting the last entry matches btAddFile_Click, so the destination combo follows the
        ' newest row.
        If pRestoreListDatasource Then
            If listBox_files.Items.Count > 0 Then
                listBox_files.SetSelected(listBox_files.Items.Count - 1, True)
            End If
        End If

    End Sub
End Class
