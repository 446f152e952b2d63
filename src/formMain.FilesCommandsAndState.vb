' Turns dropped file paths into package entries with a computed destination, keeps the command
' list and its editors in step, and saves or restores form control values through a plain text
' file. Each added path becomes a TFile whose package path and destination are chosen from its
' extension, any "\scripts\" folder in it, or the folder it was dropped from. Edits to the
' selected command text or the file destination combo are written back by one-shot timers or when
' the editor loses focus. The command list is unbound before `commands` changes and rebound
' afterwards through restoreListBoxcommandsDatasource. saveState and loadState walk the controls
' in tab order and share one line format.
Imports System.IO

Partial Public Class formMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The TFile is added to `files` before its destination is chosen, so an exception in the
    ''' destination step still leaves the entry in the list and adds its message to lsErrors. Errors
    ''' are gathered for the whole batch and shown in one message box at the end.
    ''' </summary>
    Private Sub addFiles(pFiles As String(), pSourceFolder As String)
        Dim lsErrors = New List(Of String)
        For Each s As String In pFiles
            Try
                Dim oFile = New TFile()

                oFile.fileName = s
                oFile.sourceFolder = pSourceFolder

                ' Only the local copy `s` is shortened, and `oFile.fileName` keeps the full path.
                ' The first 239 minus name-length characters are kept, then "\" and the name,
                ' giving 240 characters. With the name "a.ydr" (5 characters), 234 characters of
                ' prefix are kept, plus "\" and "a.ydr".
                If s.Length > 240 Then
                    s = s.Substring(0, 239 - Path.GetFileName(s).Length) + "\" + Path.GetFileName(s)
                End If
                ' For "C:\mods\cars\x.ytd" the package path is "C:\mods\cars", or just "cars" when
                ' path simplifying is checked.
                If Not chkSimplifyPaths.Checked Then
                    oFile.pathInsideOIVFile = Path.GetDirectoryName(s)
                Else
                    Dim dir = New DirectoryInfo(Path.GetDirectoryName(s))
                    oFile.pathInsideOIVFile = dir.Name
                End If

                files.Add(oFile)

                ' Lowercasing makes the extension and "\scripts\" checks case-insensitive, and
                ' "/" counts as "\", as in the paths Mono hands back. The checks run in order and
                ' the first match wins.
                s = s.ToLower().Replace("/", "\")
                If s.EndsWith(".ycd") Then
                    oFile.destination = lorvetiaAnimsRPF
                ElseIf s.EndsWith(".ydr") OrElse s.EndsWith(".yft") OrElse s.EndsWith(".ytd") Then
                    oFile.destination = cutsobjectsRPF
                ElseIf s.EndsWith(".ypt") Then
                    oFile.destination = des_vaultdoorRPF
                ElseIf s.EndsWith(".ndll") OrElse s.EndsWith(".dll") Then
                    oFile.destination = "Scripts"
                ElseIf s.EndsWith(".asi") Then
                    oFile.destination = "#1 - Game main folder"
                ElseIf s.Contains("\scripts\") Then
                    ' The folder path is cut from the backslash before "scripts" and taken from
                    ' the original file name. "C:\Game\Scripts\sub\a.lua" gives "Scripts\sub".
                    oFile.destination = Path.GetDirectoryName(oFile.fileName.Substring(s.IndexOf("\scripts\") + 1))
                ElseIf oFile.sourceFolder <> "" Then
                    ' The destination is "Scripts\" plus the last segment of the source folder,
                    ' split on either separator, so "C:\mods\MyMod" gives "Scripts\MyMod".
                    Dim sParts = oFile.sourceFolder.Split("\"c, "/"c)
                    oFile.destination = "Scripts" & "\" & sParts(sParts.Count - 1)

                    Dim sFilePath = Path.GetDirectoryName(oFile.fileName)
                    Dim sPathExtraPart As String = ""
                    ' The segment is looked for where the source folder ends, not in a parent
                    ' folder whose name holds it.
                    Dim iSegment As Integer = sFilePath.LastIndexOf(sParts(sParts.Count - 1), Math.Min(oFile.sourceFolder.Length, sFilePath.Length) - 1)
                    ' Only a match after position 0 adds the sub-path below the source folder.
                    ' With source "C:\mods\MyMod" and directory "C:\mods\MyMod\sub", the search
                    ' starts at index 12 and finds "MyMod" at 8. The 4 characters after index 13
                    ' are "\sub", so the destination becomes "Scripts\MyMod\sub".
                    If iSegment > 0 Then
                        sPathExtraPart = sFilePath.Substring(iSegment + sParts(sParts.Count - 1).Length, sFilePath.Length - iSegment - sParts(sParts.Count - 1).Length)
                    End If
                    If sPathExtraPart <> "" Then
                        oFile.destination = oFile.destination & sPathExtraPart
                    End If
                Else
                    ' Files with no source folder and no earlier match go under "Scripts\" plus
                    ' their own directory, so "a\b.lua" gives "Scripts\a".
                    oFile.destination = "Scripts" & "\" & Path.GetDirectoryName(oFile.fileName)
                End If
            Catch ex As Exception
                lsErrors.Add("Error adding file: " + Path.GetFileName(s) + "   -   " + ex.Message)
            End Try
        Next

        ' Each message is put in front of the text already built, so the newest appears first.
        ' Once the text passes 300 characters, "..." is added and the remaining messages are left
        ' out.
        If lsErrors.Count > 0 Then
            Dim errorMsg = ""
            For Each s As String In lsErrors
                errorMsg = s + vbNewLine + errorMsg
                If errorMsg.Length > 300 Then
                    errorMsg = errorMsg + "..."
                    Exit For
                End If
            Next
            MessageBox.Show(errorMsg, Me.Text)
        End If
    End Sub

    ''' <summary>
    ''' Ctrl+A selects every file in the list, with the Ctrl test done by _iskeyPressed. The same
    ''' handling is repeated for the command list.
    ''' </summary>
    Private Sub listBox_files_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles listBox_files.KeyUp
        If e.KeyCode = Keys.A AndAlso _iskeyPressed(Keys.ControlKey) Then
            Me.listBox_files.SelectedItems.Clear()
            For a As Integer = 0 To Me.listBox_files.Items.Count - 1
                Me.listBox_files.SetSelected(a, True)
            Next
        End If
    End Sub

    ''' <summary>
    ''' The sample is chosen by the "#n - " prefix of the combo text. Any other text leaves the
    ''' new-command editor as it is.
    ''' </summary>
    Private Sub cbCommandSamples_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbCommandSamples.SelectedIndexChanged
        If cbCommandSamples.Text.StartsWith("#1 - ") Then
            editNewCommand.Text = My.Resources.add_dlclist_xml_entry_sample
        ElseIf cbCommandSamples.Text.StartsWith("#2 - ") Then
            editNewCommand.Text = My.Resources.delete_dlclist_xml_entry_sample
        ElseIf cbCommandSamples.Text.StartsWith("#3 - ") Then
            editNewCommand.Text = My.Resources.add_ytyp_entry_sample
        ElseIf cbCommandSamples.Text.StartsWith("#4 - ") Then
            editNewCommand.Text = My.Resources.remove_ytyp_entry_sample
        ElseIf cbCommandSamples.Text.StartsWith("#5 - ") Then
            editNewCommand.Text = My.Resources.delete_file_sample
        End If
    End Sub

    Private Sub listBox_Commands_SelectedIndexChanged(sender As Object, e As EventArgs) Handles listBox_Commands.SelectedIndexChanged
        ' The editor is cleared first so it stays empty when the selection is removed.
        editCommand.Text = ""

        Dim command = CType(listBox_Commands.SelectedItem, TCommand)
        If command IsNot Nothing Then
            editCommand.Text = command.command
        End If
    End Sub

    Private Sub listBox_Commands_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles listBox_Commands.KeyDown
        ' The Delete key goes through the remove button, so the same confirmation is asked.
        If (Me.listBox_Commands.SelectedItems.Count > 0) AndAlso e.KeyCode = Keys.Delete Then
            btRemoveCommand.PerformClick()
        End If
    End Sub

    Private Sub listBox_Commands_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles listBox_Commands.KeyUp
        If e.KeyCode = Keys.A AndAlso _iskeyPressed(Keys.ControlKey) Then
            Me.listBox_Commands.SelectedItems.Clear()
            For a As Integer = 0 To Me.listBox_Commands.Items.Count - 1
                Me.listBox_Commands.SetSelected(a, True)
            Next
        End If
    End Sub

    Private Sub btRemoveCommand_Click(sender As Object, e As EventArgs) Handles btRemoveCommand.Click
        listBox_Commands.Focus()

        If listBox_Commands.SelectedItems.Count = 0 Then Exit Sub

        ' The prompt shows the first 50 characters of the selected command, or a count such as "3
        ' items" when more than one is selected.
        Dim sMsg = CType(listBox_Commands.SelectedItem, TCommand).command
        If sMsg.Length > 50 Then sMsg = sMsg.Substring(0, 50)

        If listBox_Commands.SelectedItems.Count > 1 Then
            sMsg = listBox_Commands.SelectedItems.Count & " items"
        End If

        If MessageBox.Show(Me, "Remove " & sMsg & " from the list?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then

            ' The selected commands are copied out first, because the list's DataSource is cleared
            ' before removing them from `commands`.
            Dim lToRemove = New List(Of TCommand)()
            For Each co As TCommand In listBox_Commands.SelectedItems
                lToRemove.Add(co)
            Next

            ' The list stays unbound while `commands` changes and is bound again afterwards.
            Me.listBox_Commands.DataSource = Nothing
            For Each co As TCommand In lToRemove
                commands.Remove(co)
            Next

            restoreListBoxcommandsDatasource()
        End If
    End Sub

    Private Sub btAddCommand_Click(sender As Object, e As EventArgs) Handles btAddCommand.Click
        If editNewCommand.Text.Trim <> "" Then
            ' "#Entity#" is replaced with what the user types. An empty or cancelled input
            ' (InputBox then returns "") leaves the placeholder in the command text.
            If editNewCommand.Text.Contains("#Entity#") Then
                Dim sEntityName As String = InputBox("Set the entity name (file name, model name, entry, etc.) that will be handled in this command: ", Me.Text, "#Entity#")

                If sEntityName.Trim <> "" Then

                    editNewCommand.Text = editNewCommand.Text.Replace("#Entity#", sEntityName)

                End If

            End If

            ' The list is unbound while the command is added. After rebinding, the new command is
            ' found by reference with IndexOf and selected.
            Me.listBox_Commands.DataSource = Nothing

            Dim newCommand = New TCommand()
            newCommand.command = editNewCommand.Text
            commands.Add(newCommand)

            restoreListBoxcommandsDatasource()

            editNewCommand.Clear()
            listBox_Commands.SetSelected(listBox_Commands.Items.IndexOf(newCommand), True)
        End If

    End Sub

    Private Sub editCommand_KeyPress(sender As Object, e As KeyPressEventArgs) Handles editCommand.KeyPress
        ' Turning the timer off and on restarts its interval. The Tick therefore writes the editor
        ' text back only after typing pauses, not on every key.
        timerUpdateCommand.Enabled = False
        timerUpdateCommand.Enabled = True
    End Sub

    Private Sub timerUpdateCommand_Tick(sender As Object, e As EventArgs) Handles timerUpdateCommand.Tick
        ' The timer turns itself off, so each pause writes back only once.
        timerUpdateCommand.Enabled = False

        Dim command = CType(listBox_Commands.SelectedItem, TCommand)
        If command IsNot Nothing Then
            ' The text goes to whichever command is selected when the timer fires. With nothing
            ' selected, nothing is written.
            command.command = editCommand.Text
        End If
    End Sub
    Private Sub editCommand_Leave(sender As Object, e As EventArgs) Handles editCommand.Leave
        ' Leaving the editor writes back at once, so a pending timed update is not lost.
        timerUpdateCommand_Tick(Nothing, Nothing)
    End Sub

    Private Sub timerUpdateDestination_Tick(sender As Object, e As EventArgs) Handles timerUpdateDestination.Tick
        timerUpdateDestination.Enabled = False

        ' A forced destination, when set, replaces the combo text once and is then cleared. After
        ' that, every selected file gets the combo text as its destination.
        If sTempForcedDestination <> "" Then
            cbFilesDestinations.Text = sTempForcedDestination
            sTempForcedDestination = ""
        End If

        For Each file As TFile In listBox_files.SelectedItems
            file.destination = cbFilesDestinations.Text
        Next
    End Sub

    Private Sub cbFilesDestinations_Leave(sender As Object, e As EventArgs) Handles cbFilesDestinations.Leave
        timerUpdateDestination_Tick(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Strips the characters : \ / * ? " &lt; &gt; |, so "a:b?.oiv" gives "ab.oiv". The result can
    ''' be empty.
    ''' </summary>
    Private Function removeInvalidFilenameChars(sFilename As String) As String
        Return sFilename.Replace(":", "").Replace("\", "").Replace("/", "").Replace("*", "").Replace("?", "").Replace("""", "").Replace("<", "").Replace(">", "").Replace("|", "")
    End Function

    ''' <summary>
    ''' Writes one line per saved control, relative to the working directory. Text boxes give
    ''' "|name|text###end###", and multi-line text spans several lines with the marker on the last
    ''' one. Check boxes give "###checkBOX###name|1" or "|0". Buttons whose names end in "Color"
    ''' give "###button###name|R:G:B", and picture boxes give "###PictureBox###name|location". With
    ''' pOnlyOIVDetails, only controls whose direct parent is gbOIVDetails or gbAppearence are
    ''' written. Any exception is swallowed.
    ''' </summary>
    Private Sub saveState(Optional pFile As String = "", Optional pOnlyOIVDetails As Boolean = False)
        Try
            Dim s = ".\savedInfo.txt"
            If pFile <> "" Then
                s = ".\" & pFile
            End If

            ' Passing False to the StreamWriter overwrites the file rather than appending to it.
            Dim sw = New StreamWriter(s, False)

            Dim cComponent = Me.GetNextControl(Me, True)
            While cComponent IsNot Nothing
                If Not pOnlyOIVDetails OrElse cComponent.Parent Is gbOIVDetails OrElse cComponent.Parent Is gbAppearence Then
                    If (TypeOf (cComponent) Is TextBox AndAlso cComponent.Name <> "editNewCommand" AndAlso cComponent.Name <> "editCommand") Then
                        sw.WriteLine("|" + cComponent.Name + "|" + cComponent.Text + "###end###")
                    ElseIf (TypeOf (cComponent) Is CheckBox) Then
                        sw.WriteLine("###checkBOX###" + cComponent.Name + "|" & IIf(CType(cComponent, CheckBox).Checked, 1, 0))
                    ElseIf (TypeOf (cComponent) Is Button) AndAlso cComponent.Name.EndsWith("Color") Then
                        sw.WriteLine("###button###" + cComponent.Name + "|" & cComponent.BackColor.R & ":" & cComponent.BackColor.G & ":" & cComponent.BackColor.B)
                    ElseIf (TypeOf (cComponent) Is PictureBox) Then
                        sw.WriteLine("###PictureBox###" + cComponent.Name + "|" + CType(cComponent, PictureBox).ImageLocation)
                    End If
                End If
                cComponent = Me.GetNextControl(cComponent, True)
            End While

            sw.Close()
            sw.Dispose()
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Reads every line into lSavedLines and a joined copy in `data`. It returns quietly when the
    ''' file is missing, and swallows any exception. Controls are visited in the same tab order and
    ''' with the same pOnlyOIVDetails filter as saveState.
    ''' </summary>
    Private Sub loadState(Optional pFile As String = "", Optional pOnlyOIVDetails As Boolean = False)
        Try
            Dim s = ".\savedInfo.txt"
            If pFile <> "" Then
                s = ".\" & pFile
            End If

            If Not File.Exists(s) Then Exit Sub

            Dim sr = New StreamReader(s)
            Dim lSavedLines As New List(Of String)
            Dim data = ""

            While Not sr.EndOfStream
                lSavedLines.Add(sr.ReadLine)
                data = data + lSavedLines(lSavedLines.Count - 1) & vbNewLine
            End While

            sr.Close()
            sr.Dispose()

            Dim cComponent = Me.GetNextControl(Me, True)
            While cComponent IsNot Nothing
                If Not pOnlyOIVDetails OrElse cComponent.Parent Is gbOIVDetails OrElse cComponent.Parent Is gbAppearence Then
                    ' A quick substring test on the joined text skips controls that have no saved
                    ' line before the per-type search runs.
                    If data.Contains(cComponent.Name & "|") Then

                        If (TypeOf (cComponent) Is TextBox) Then
                            ' A line starting with "|name|" sets the Text. If that line lacks
                            ' "###end###", each later line is appended after a newline until one
                            ' ends with the marker. So "|editDesc|first" followed by
                            ' "second###end###" gives "first", a newline, and "second".
                            Dim appendLine = False
                            For Each cline In lSavedLines
                                If cline.StartsWith("|" & cComponent.Name & "|") Then
                                    If Not cline.EndsWith("###end###") Then
                                        appendLine = True
                                    Else
                                        cline = cline.Replace("###end###", "")
                                    End If
                                    cComponent.Text = cline.Substring(("|" & cComponent.Name & "|").Length)
                                    If Not appendLine Then
                                        Exit For
                                    End If
                                ElseIf appendLine Then
                                    If cline.EndsWith("###end###") Then
                                        appendLine = False
                                        cline = cline.Replace("###end###", "")
                                    End If
                                    cComponent.Text = cComponent.Text & vbNewLine & cline
                                End If
                            Next
                        ElseIf (TypeOf (cComponent) Is CheckBox) Then
                            For Each cline In lSavedLines
                                If cline.StartsWith("###checkBOX###" + cComponent.Name + "|") Then
                                    Dim parts = cline.Split("|")
                                    ' The value is the part after the last "|", and only "1" means
                                    ' checked.
                                    CType(cComponent, CheckBox).Checked = (parts(parts.Count() - 1) = "1")
                                    Exit For
                                End If
                            Next
                        ElseIf (TypeOf (cComponent) Is Button) Then
                            For Each cline In lSavedLines
                                If cline.StartsWith("###button###" + cComponent.Name + "|") Then
                                    Dim parts = cline.Split("|")
                                    ' The colour needs exactly three ":"-separated parts, which
                                    ' are converted to numbers for an opaque colour, so "255:0:0"
                                    ' gives red.
                                    parts = parts(parts.Count() - 1).Split(":")
                                    If parts.Count() <> 3 Then Exit For
                                    cComponent.BackColor = Color.FromArgb(255, parts(0), parts(1), parts(2))
                                    Exit For
                                End If
                            Next
                        ElseIf (TypeOf (cComponent) Is PictureBox) Then
                            For Each cline In lSavedLines
                                If cline.StartsWith("###PictureBox###" + cComponent.Name + "|") Then
                                    Dim parts = cline.Split("|")
                                    CType(cComponent, PictureBox).ImageLocation = parts(parts.Count() - 1)
                                    ' picBoxOIVIcon.Tag records whether a picture location was
                                    ' restored: 1 when the location is not empty, otherwise 0.
                                    If CType(cComponent, PictureBox).ImageLocation <> "" Then
                                        picBoxOIVIcon.Tag = 1
                                    Else
                                        picBoxOIVIcon.Tag = 0
                                    End If
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End If
                cComponent = Me.GetNextControl(cComponent, True)
            End While
        Catch
        End Try
    End Sub

End Class
