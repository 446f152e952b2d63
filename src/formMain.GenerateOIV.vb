' Builds an .oiv package from the files and commands listed on the form. Each file is copied into
' a freshly recreated "Temp files\content" folder. An assembly.xml script is put together line by
' line from resource templates and from per-file add and archive elements. The whole temp folder
' is then zipped into a timestamped results folder. copyToOIV and findFileInOIV share the
' filesInOIV list, which is cleared at the start of each build, so an optional extra file is
' skipped when a file with the same name is already packed. The other handlers manage the icon,
' the two header colors, bulk edits of destinations and files dropped onto the form.
Imports System.Drawing.Imaging
Imports System.IO
Imports System.IO.Compression

Partial Public Class formMain
    Inherits Form

    Private Sub btGenerateOIV_Click(sender As Object, e As EventArgs) Handles btGenerateOIV.Click
        Try

            ' With nothing to pack, only a warning is shown and no folder is created or deleted.
            If files.Count = 0 AndAlso commands.Count = 0 Then
                MessageBox.Show("You didn't added any file or command...", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Else

                formLog.Show()
                saveState("", False)

                ' The parts are not zero-padded and are joined with "." because ":" is not allowed
                ' in Windows folder names. Builds started in different seconds therefore get
                ' separate results folders.
                Dim vCreatedDateTime As String = Now.Day & "-" & MonthName(Now.Month, True) & "-" & Now.Year & " " & Now.Hour & "." & Now.Minute & "." & Now.Second
                Dim vResultsFolder As String = Directory.GetCurrentDirectory() & "\" & removeInvalidFilenameChars(editTitle.Text) & " - Results " & vCreatedDateTime
                Dim vAuxFolder As String = Directory.GetCurrentDirectory() & "\Temp files"
                Dim vAuxContentFolder As String = vAuxFolder & "\content"
                Dim vAuxAssemblyXMLFile As String = vAuxFolder & "\assembly.xml"


                If Not Directory.Exists(vResultsFolder) Then Directory.CreateDirectory(vResultsFolder)

                ' The temp folder is wiped on every run because everything left in it ends up in
                ' the zip, not only the files named in the script.
                If Directory.Exists(vAuxFolder) Then Directory.Delete(vAuxFolder, True)
                Directory.CreateDirectory(vAuxFolder)
                If Not Directory.Exists(vAuxContentFolder) Then Directory.CreateDirectory(vAuxContentFolder)


                Dim vXMLData As New List(Of String)
                ' The header template comes from resources, and each #name# placeholder is
                ' replaced with the text of the matching form field.
                Dim vXMLstart As String = My.Resources.xml_start
                vXMLstart = vXMLstart.Replace("#packageName#", editTitle.Text)
                vXMLstart = vXMLstart.Replace("#versionNumber1#", editVersionNumber1.Text)
                vXMLstart = vXMLstart.Replace("#versionNumber2#", editVersionNumber2.Text)
                vXMLstart = vXMLstart.Replace("#authorName#", editAuthor.Text)
                vXMLstart = vXMLstart.Replace("#authorLink#", editAuthorLink.Text)
                vXMLstart = vXMLstart.Replace("#authorWebpageLink#", editAuthorWebPage.Text)
                vXMLstart = vXMLstart.Replace("#authorFacebook#", editFacebook.Text)
                vXMLstart = vXMLstart.Replace("#authorTwitter#", editTwitter.Text)
                vXMLstart = vXMLstart.Replace("#authorYoutubeChannelName#", editYoutube.Text)
                vXMLstart = vXMLstart.Replace("#link#", editShortDescriptionLink.Text)
                vXMLstart = vXMLstart.Replace("#linkText#", editShortDescriptionLinkText.Text)
                vXMLstart = vXMLstart.Replace("#shortDescription#", editDescription.Text)
                vXMLstart = vXMLstart.Replace("#largeDescriptionTitle#", editLargeDescriptionTitle.Text)
                vXMLstart = vXMLstart.Replace("#largeDescriptionLink#", editLargeDescriptionLinkl.Text)
                vXMLstart = vXMLstart.Replace("#largeDescriptionLinkText#", editLargeDescriptionLinkText.Text)
                vXMLstart = vXMLstart.Replace("#largeDescriptionText#", editLargeDescription.Text)
                Dim vColor As Color = btOIVTitleBackgColor.BackColor
                ' Colors are written as $FF followed by RRGGBB. For example R=255, G=128, B=0
                ' first gives #FF8000 and then $FFFF8000.
                Dim vColorStr As String = String.Format("#{0:X2}{1:X2}{2:X2}", vColor.R, vColor.G, vColor.B).Replace("#", "$FF").ToUpper
                vXMLstart = vXMLstart.Replace("#colorHeader#", vColorStr)
                vColor = btOIVImageBackGColor.BackColor
                vColorStr = String.Format("#{0:X2}{1:X2}{2:X2}", vColor.R, vColor.G, vColor.B).Replace("#", "$FF").ToUpper
                vXMLstart = vXMLstart.Replace("#colorIconBackground#", vColorStr)

                If chkBoxOIVBlackTextColor.Checked Then
                    vXMLstart = vXMLstart.Replace("#useBlackTextColor#", "True")
                Else
                    vXMLstart = vXMLstart.Replace("#useBlackTextColor#", "False")
                End If

                ' vXMLData holds every script line in order and is only written to disk once the
                ' whole script is known.
                vXMLData.Add(vXMLstart)

                ' These flags carry state from one file to the next. The first two decide where a
                ' blank line separates loose-file blocks from archive blocks. The two folder names
                ' add a blank line whenever the target folder changes.
                Dim bLastAreadyAdded As Boolean = False
                Dim bLastAreadyAddedSpacer As Boolean = False
                Dim vLastFolderAdded As String = ""
                Dim vLastFolderAddedLevel2 As String = ""
                Dim vErros As New List(Of String)


                ' The nib_mods_anims extras are written at most once per build. The second flag
                ' makes the dlc list entry get appended after the file loop.
                Dim bAddedAnimsDLC As Boolean = False
                Dim bAddedNibAnimsEntryOnDLCList As Boolean = False
                filesInOIV.Clear()


                ' Archive nesting state: vLastDestination is the .rpf destination whose archive
                ' elements are open, and rpfsInside holds its pieces. bLastPieceIsFolder marks a
                ' trailing folder after the last .rpf. vSpaces is the indentation, eight spaces
                ' plus four per open archive.
                Dim vLastDestination As String = ""

                Dim bFirstrpf As Boolean = True
                Dim bArchivesOpen As Boolean = False
                Dim bLastPieceIsFolder As Boolean = False
                Dim vFolderInLastArchive As String = ""
                Dim rpfsInside() As String = Nothing
                Dim vSpaces As String = "        "

                For Each vFile As TFile In files

                    Try
                        addLog("Processing file: " & vFile.fileName)
                        Dim vFileName As String = IO.Path.GetFileName(vFile.fileName)
                        ' The stored path is turned into a path relative to the content folder by
                        ' removing drive separators, collapsing doubled slashes and replacing
                        ' "..".
                        Dim vPathInsideOIV As String = vFile.pathInsideOIVFile.Replace(":\", "").Replace(":/", "").Replace("//", "/").Replace("\\", "\").Replace("..", "\")
                        If vPathInsideOIV <> "" Then

                            If Not Directory.Exists(vAuxContentFolder & "\" & vPathInsideOIV) Then Directory.CreateDirectory(vAuxContentFolder & "\" & vPathInsideOIV)

                            vPathInsideOIV &= "\"

                        End If
                        ' The copy sits at the same relative path that the script later uses as
                        ' the source attribute.
                        copyToOIV(vFile.fileName, vAuxContentFolder & "\" & vPathInsideOIV & vFileName)
                        ' From here on both names only go into the script, where "&", "<" and the like
                        ' must be written as XML entities.
                        vFileName = Security.SecurityElement.Escape(vFileName)
                        vPathInsideOIV = Security.SecurityElement.Escape(vPathInsideOIV)


                        ' An empty destination falls back to the "#1 - " form, which targets the
                        ' bare file name.
                        If vFile.destination.Trim = "" Then vFile.destination = "#1 - "

                        ' Destinations containing .rpf are written inside nested archive elements.
                        ' Consecutive files with the same destination share one open set.
                        If vFile.destination.ToLower.Contains(".rpf") Then

                            ' A different archive destination first closes the previous set. It
                            ' writes one closing element per piece, except a trailing folder piece
                            ' that never opened one, and each close removes four spaces of
                            ' indentation.
                            If vLastDestination <> vFile.destination Then
                                vLastDestination = vFile.destination


                                If bArchivesOpen Then

                                    For iNum As Integer = 0 To rpfsInside.Count - 1
                                        If Not bLastPieceIsFolder OrElse iNum <> rpfsInside.Count - 1 Then
                                            If vSpaces.Length > 3 Then vSpaces = vSpaces.Substring(0, vSpaces.Length - 4)
                                            vXMLData.Add(vSpaces & "</archive>")
                                        End If
                                    Next
                                    bLastPieceIsFolder = False
                                Else
                                    ' No archives were open, so the indentation restarts at the
                                    ' base of eight spaces.
                                    vSpaces = "        "
                                End If

                                bArchivesOpen = True

                                ' This forces the pieces of the new destination to be opened
                                ' below.
                                bFirstrpf = True

                            End If

                            ' A blank line separates the preceding loose-file lines from this
                            ' archive block.
                            If bLastAreadyAdded Then
                                bLastAreadyAdded = False
                                vXMLData.Add("")
                            End If

                            If bFirstrpf Then

                                bFirstrpf = False

                                rpfsInside = vFile.destination.ToLower.Split(New String() {".rpf"}, StringSplitOptions.RemoveEmptyEntries)
                                For iNum As Integer = 0 To rpfsInside.Count - 1
                                    Dim vItem As String = rpfsInside(iNum)

                                    ' Every piece after the first starts with the backslash that
                                    ' followed the previous .rpf, and that backslash is removed
                                    ' here.
                                    If vItem.StartsWith("\") AndAlso vItem.Length > 1 Then vItem = vItem.Substring(1, vItem.Length - 1)

                                    ' Every piece opens an archive, except the last piece of a
                                    ' destination that doesn't end in .rpf. That piece is a folder
                                    ' inside the innermost archive.
                                    If vFile.destination.ToLower.EndsWith(".rpf") OrElse iNum <> rpfsInside.Count - 1 Then
                                        vXMLData.Add(vSpaces & "<archive path=""" & vItem & ".rpf"" createIfNotExist=""True"" type=""RPF7"">")
                                        ' The first time an archive path ends in
                                        ' nib_mods_anims\dlc, two resource XMLs are written into
                                        ' the content folder and added to that archive as
                                        ' content.xml and setup2.xml.
                                        If vItem.EndsWith("nib_mods_anims\dlc") AndAlso Not bAddedAnimsDLC Then
                                            bAddedAnimsDLC = True
                                            bAddedNibAnimsEntryOnDLCList = True



                                            Dim vSW As New StreamWriter(vAuxContentFolder & "\nibAnims_content4564513.xml", False)
                                            vSW.Write(My.Resources.nibmods_anims_contentXML)
                                            vSW.Close()
                                            vSW.Dispose()
                                            ' Source and destination are the same path, so
                                            ' copyToOIV only records the file in filesInOIV.
                                            copyToOIV(vAuxContentFolder & "\nibAnims_content4564513.xml", vAuxContentFolder & "\nibAnims_content4564513.xml")

                                            Dim vSW2 As New StreamWriter(vAuxContentFolder & "\nibAnims_setup27894123.xml", False)
                                            vSW2.Write(My.Resources.nibmods_anims_setup2XML)
                                            vSW2.Close()
                                            vSW2.Dispose()

                                            vXMLData.Add(vSpaces & "    <add source=""nibAnims_content4564513.xml"">content.xml</add>")
                                            vXMLData.Add(vSpaces & "    <add source=""nibAnims_setup27894123.xml"">setup2.xml</add>")
                                            vXMLData.Add("")


                                            copyToOIV(vAuxContentFolder & "\nibAnims_setup27894123.xml", vAuxContentFolder & "\nibAnims_setup27894123.xml")

                                        End If
                                        ' Each opened archive indents everything after it by four
                                        ' more spaces.
                                        vSpaces &= "    "
                                    Else
                                        bLastPieceIsFolder = True
                                        vFolderInLastArchive = vItem
                                    End If
                                Next

                            End If

                            ' The file goes into the trailing folder when the destination has one,
                            ' otherwise into the root of the innermost archive.
                            If bLastPieceIsFolder AndAlso vFolderInLastArchive <> "" Then

                                vXMLData.Add(vSpaces & "<add source=""" & vPathInsideOIV & vFileName & """>" & vFolderInLastArchive & "\" & vFileName & "</add>")
                            Else
                                vXMLData.Add(vSpaces & "<add source=""" & vPathInsideOIV & vFileName & """>" & vFileName & "</add>")
                            End If

                            If bArchivesOpen Then Continue For

                            bLastAreadyAddedSpacer = True

                            Continue For
                        Else
                            ' Clearing it makes the next .rpf file reopen its archives, even when
                            ' its destination matches the one just closed.
                            vLastDestination = ""
                            ' Archives still open from earlier files are closed before a loose
                            ' file is written, and a blank line is requested after them.
                            If bArchivesOpen Then

                                bArchivesOpen = False
                                For iNum As Integer = 0 To rpfsInside.Count - 1
                                    If Not bLastPieceIsFolder OrElse iNum <> rpfsInside.Count - 1 Then
                                        If vSpaces.Length > 3 Then vSpaces = vSpaces.Substring(0, vSpaces.Length - 4)
                                        vXMLData.Add(vSpaces & "</archive>")
                                    End If
                                Next
                                bLastPieceIsFolder = False
                                bLastAreadyAddedSpacer = True


                            End If

                            If bLastAreadyAddedSpacer Then
                                bLastAreadyAddedSpacer = False
                                vXMLData.Add("")
                            End If
                            Dim vSpacesHere As String = "        "
                            ' A blank line separates groups of files whose destinations have
                            ' different parent folders.
                            If vLastFolderAdded <> "" AndAlso Path.GetDirectoryName(vFile.destination) <> vLastFolderAdded Then
                                vXMLData.Add("")
                            End If
                            vLastFolderAdded = Path.GetDirectoryName(vFile.destination)


                            ' "#1 - " targets the bare file name, and "#2 - " targets the Scripts
                            ' folder.
                            If vFile.destination.StartsWith("#1 - ") Then
                                vXMLData.Add(vSpacesHere & "<add source=""" & vPathInsideOIV & vFileName & """>" & vFileName & "</add>")
                            ElseIf vFile.destination.StartsWith("#2 - ") Then
                                vXMLData.Add(vSpacesHere & "<add source=""" & vPathInsideOIV & vFileName & """>Scripts\" & vFileName & "</add>")
                            Else
                                ' Any other destination is split on backslashes, or on "/" if it
                                ' contains any, and every segment equal to the escaped file name
                                ' is dropped. For example, x64\audio\sfx\a.awc for file a.awc
                                ' gives the subfolder x64\audio\sfx.
                                Dim vList() As String = vFile.destination.Split("\"c)
                                If vFile.destination.Contains("/") Then vList = vFile.destination.Split("/"c)
                                Dim vSubFolder As String = ""
                                For Each vItem In vList
                                    If vItem <> vFileName Then
                                        If vSubFolder = "" Then
                                            vSubFolder = vItem
                                        Else
                                            vSubFolder &= "\" & vItem
                                        End If
                                    End If
                                Next
                                ' A change of subfolder from the previous file adds a blank line.
                                If vLastFolderAddedLevel2 <> "" AndAlso vSubFolder <> vLastFolderAddedLevel2 Then
                                    vXMLData.Add("")
                                End If
                                vLastFolderAddedLevel2 = vSubFolder
                                vXMLData.Add(vSpacesHere & "<add source=""" & vPathInsideOIV & vFileName & """>" & vSubFolder & "\" & vFileName & "</add>")
                            End If

                            ' This marks that a loose file was written, so a following archive
                            ' block starts after a blank line.
                            bLastAreadyAdded = True

                        End If
                    Catch ex As Exception
                        ' A failing file is recorded and skipped, and the build continues with the
                        ' remaining files.
                        vErros.Add("Error processing file " & IO.Path.GetFileName(vFile.fileName) & " - " & ex.Message)
                    End Try

                Next

                ' This closes the archives left open when the last file had an .rpf destination.
                If bArchivesOpen Then

                    bArchivesOpen = False
                    For iNum As Integer = 0 To rpfsInside.Count - 1
                        If Not bLastPieceIsFolder OrElse iNum <> rpfsInside.Count - 1 Then
                            If vSpaces.Length > 3 Then vSpaces = vSpaces.Substring(0, vSpaces.Length - 4)
                            vXMLData.Add(vSpaces & "</archive>")
                        End If
                    Next
                    bLastPieceIsFolder = False
                    bLastAreadyAddedSpacer = True


                End If


                ' The dlc list entry comes after all archive blocks and is added only when the
                ' nib_mods_anims archive was used.
                If bAddedNibAnimsEntryOnDLCList Then
                    vXMLData.Add("")
                    vXMLData.Add(My.Resources.nibmods_anims_dlclist_entry)
                    vXMLData.Add("")
                End If

                addLog("Adding commands")
                ' Commands are appended verbatim as script lines, after all file lines.
                For Each vItem As TCommand In commands
                    vXMLData.Add(vItem.command)
                Next

                Dim vExtraFiles As String = Directory.GetCurrentDirectory() & "\extra files"


                ' Each optional extra file is added only when its box is checked and no file of
                ' that name is already packed. The file must also exist in the "extra files"
                ' folder; otherwise only a log line is written.
                If chkBoxIncludeObjectSpawnUnlocker.Checked Then
                    If Not findFileInOIV("ObjectSpawnUnlockNbuild.asi") Then
                        addLog("Adding ObjectSpawnUnlockNbuild.asi")
                        If File.Exists(vExtraFiles & "\ObjectSpawnUnlockNbuild.asi") Then
                            copyToOIV(vExtraFiles & "\ObjectSpawnUnlockNbuild.asi", vAuxContentFolder & "\ObjectSpawnUnlockNbuild.asi")
                            vXMLData.Add("        <add source=""ObjectSpawnUnlockNbuild.asi"">ObjectSpawnUnlockNbuild.asi</add>")
                        Else
                            addLog("File not found in ""extra files"" folder")
                        End If
                    End If
                End If
                If chkBoxIncludeNAudioDLL.Checked Then
                    If Not findFileInOIV("NAudio.dll") Then
                        addLog("Adding NAudio.dll")
                        If File.Exists(vExtraFiles & "\NAudio.dll") Then
                            copyToOIV(vExtraFiles & "\NAudio.dll", vAuxContentFolder & "\NAudio.dll")
                            vXMLData.Add("        <add source=""NAudio.dll"">Scripts\NAudio.dll</add>")
                        Else
                            addLog("File not found in ""extra files"" folder")
                        End If
                    End If
                End If


                If chkBoxIncludeDirectShgowDLL.Checked Then
                    If Not findFileInOIV("DirectShowLib-2005.dll") Then
                        addLog("Adding DirectShowLib-2005.dll")
                        If File.Exists(vExtraFiles & "\DirectShowLib-2005.dll") Then
                            copyToOIV(vExtraFiles & "\DirectShowLib-2005.dll", vAuxContentFolder & "\DirectShowLib-2005.dll")
                            vXMLData.Add("        <add source=""DirectShowLib-2005.dll"">Scripts\DirectShowLib-2005.dll</add>")
                        Else
                            addLog("File not found in ""extra files"" folder")
                        End If

                    End If
                End If
                ' The closing template ends the script after the extra files.
                vXMLData.Add(My.Resources.xml_end)

                addLog("Writing XML")

                ' The finished script is written to assembly.xml at the root of the temp folder
                ' and then recorded in filesInOIV.
                Dim sw As New StreamWriter(vAuxAssemblyXMLFile, False)

                For Each vLine In vXMLData
                    sw.WriteLine(vLine)
                Next

                sw.Close()
                sw.Dispose()
                copyToOIV(vAuxAssemblyXMLFile, vAuxAssemblyXMLFile)


                Try
                    ' A stale icon.png from an earlier build is removed. Tag 1 is set only by
                    ' picBoxOIVIcon_Click after an image loads. Any failure here is swallowed, so
                    ' the package is still built, without an icon.
                    If File.Exists(vAuxFolder & "\icon.png") Then
                        File.Delete(vAuxFolder & "\icon.png")
                        Threading.Thread.Sleep(100)
                    End If
                    If picBoxOIVIcon.Tag = 1 Then
                        addLog("Adding icon")
                        picBoxOIVIcon.Image.Save(Path.GetFullPath(vAuxFolder & "\icon.png"), ImageFormat.Png)
                        copyToOIV(vAuxFolder & "\icon.png", vAuxFolder & "\icon.png")
                    End If
                Catch
                End Try


                Dim vOIVFileName As String = vResultsFolder & "\" & removeInvalidFilenameChars(editTitle.Text) & ".oiv"

                ' An existing package with the same name in this results folder is replaced.
                If File.Exists(vOIVFileName) Then
                    File.Delete(vOIVFileName)
                    Threading.Thread.Sleep(100)
                End If

                addLog("Finishing")
                ' The contents of the temp folder, not the folder itself, become the archive root,
                ' and they are stored without compression.
                ZipFile.CreateFromDirectory(vAuxFolder, vOIVFileName, CompressionLevel.NoCompression, False)
                addLog("Done!")


                If vErros.Count = 0 Then
                    MessageBox.Show("Done! Press Ok to open the folder with the generated package...")
                Else
                    Dim vMessage As String = ""
                    ' At most the first six errors, at indexes 0 to 5, are listed in the message.
                    For i As Int16 = 0 To 5
                        If i >= vErros.Count Then Exit For
                        vMessage &= vErros(i) & vbCrLf
                    Next
                    MessageBox.Show("Done, but some errors occurred during the process: " & vbCrLf & vbCrLf & vMessage, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                ' With /select, Explorer opens the results folder with the new package
                ' highlighted.
                System.Diagnostics.Process.Start("explorer.exe", "/select,""" & vOIVFileName & """")
            End If
        Catch ex As Exception
            ' Any failure outside the per-file loop ends the build, and the failure is logged and
            ' shown.
            addLog("Error genrating .OIV file: " & ex.Message)
            MessageBox.Show("Error genrating .OIV file: " & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Compares file names only, case-insensitively, against every path recorded by copyToOIV since
    ''' the build started. For example, content\Scripts\NAudio.dll matches naudio.dll.
    ''' </summary>
    Private Function findFileInOIV(pFileName As String) As Boolean

        For Each vFile In filesInOIV
            If Path.GetFileName(vFile).ToLower = pFileName.ToLower Then Return True
        Next

        Return False
    End Function

    ''' <summary>
    ''' Copies a file into the package, overwriting any existing one, unless source and destination
    ''' are the same path when trimmed and compared case-insensitively. The destination is recorded
    ''' either way, so findFileInOIV also sees files that were generated in place.
    ''' </summary>
    Private Sub copyToOIV(pFile As String, pDest As String)

        If pFile.ToLower.Trim <> pDest.ToLower.Trim Then
            File.Copy(pFile, pDest, True)
        End If

        filesInOIV.Add(pDest)

    End Sub

    ''' <summary>
    ''' Tag 1 tells the build to save this image as icon.png.
    ''' </summary>
    Private Sub picBoxOIVIcon_Click(sender As Object, e As EventArgs) Handles picBoxOIVIcon.Click
        If openFileDlgImage.ShowDialog = DialogResult.OK Then
            picBoxOIVIcon.Load(openFileDlgImage.FileName)
            picBoxOIVIcon.Tag = 1
        End If
    End Sub

    ''' <summary>
    ''' Tag 0 makes the build skip the icon, and the placeholder image is shown again.
    ''' </summary>
    Private Sub lblRemoveOIVIcon_Click(sender As Object, e As EventArgs) Handles lblRemoveOIVIcon.Click
        picBoxOIVIcon.Tag = 0
        picBoxOIVIcon.ImageLocation = ""
        picBoxOIVIcon.Image = My.Resources.area
    End Sub

    ''' <summary>
    ''' Both color buttons share this handler. The chosen color is kept as the button's BackColor,
    ''' which the build reads back.
    ''' </summary>
    Private Sub btOIVTitleBackgColor_Click(sender As Object, e As EventArgs) Handles btOIVTitleBackgColor.Click, btOIVImageBackGColor.Click
        If ColorDialog1.ShowDialog = DialogResult.OK Then
            CType(sender, Button).BackColor = ColorDialog1.Color
        End If
    End Sub

    ''' <summary>
    ''' Runs a find and replace over the destinations of all selected files. The search text is
    ''' prefilled with the first selected file's destination, and the replacement with Scripts.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If Not listBox_files.SelectedItem Is Nothing Then

            formFixDestinations.editStrToFix.Text = CType(listBox_files.SelectedItem, TFile).destination
            formFixDestinations.editFixedStr.Text = "Scripts"
            If formFixDestinations.ShowDialog = DialogResult.OK Then

                ' An empty search text is skipped, since String.Replace throws on an empty old
                ' value.
                If formFixDestinations.editStrToFix.Text <> "" Then

                    For Each vFile As TFile In listBox_files.SelectedItems
                        vFile.destination = vFile.destination.Replace(formFixDestinations.editStrToFix.Text, formFixDestinations.editFixedStr.Text)
                    Next
                    ' Re-runs the selection handler so the displayed destination shows the change.
                    Me.listBox_files_SelectedIndexChanged(Nothing, Nothing)

                End If


            End If
        End If
    End Sub

#Region "Add files"
    ''' <summary>
    ''' Only file drops are accepted, and they are shown as a copy.
    ''' </summary>
    Private Sub formMain_DragEnter(sender As Object, e As DragEventArgs) Handles Me.DragEnter, gbFiles.DragEnter, tabFiles.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Private Sub formMain_DragDrop(sender As Object, e As DragEventArgs) Handles Me.DragDrop, gbFiles.DragDrop, tabFiles.DragDrop
        ' On the combine tab, drops go to the package list instead.
        If tabControl.SelectedTab Is tabCombineOIV Then
            listBoxPackagesToCombine_DragDrop(sender, e)
            Exit Sub
        End If

        ' The list box is unbound while files are added and rebound at the end.
        listBox_files.DataSource = Nothing

        Dim vFiles As New List(Of String)
        vFiles.AddRange(e.Data.GetData(DataFormats.FileDrop))

        ' A dropped path that isn't an existing file is handled as a folder, and addFolder is
        ' given a file path inside it.
        If vFiles.Count = 1 AndAlso Not File.Exists(vFiles(0)) Then
            addFolder(vFiles(0) & "\tmp.txt", False)
        Else
            For Each vFile As String In vFiles
                If Not File.Exists(vFile) Then
                    addFolder(vFile & "\tmp.txt", False)
                Else
                    addFiles({vFile}, "")
                End If
            Next
        End If


        Me.Activate()
        restoreListBoxFilesDatasource()
    End Sub

#End Region

End Class
