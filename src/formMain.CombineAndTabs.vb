' Combines several OIV packages into one new OIV package and handles the form events around that
' tab. Each listed package is unzipped into its own folder under "temp unzip\New_OIV\content". The
' lines of its assembly.xml inside <content> are collected with their source paths rewritten to
' that folder. A new assembly.xml is built from a resource template filled with the form fields,
' and the whole folder is zipped into a timestamped results folder. The combine tab and the
' details tab share one group box and pass their inputs to each other through temp state files,
' controlled by flags that each tab's Leave handler sets and the other tab's Enter handler clears.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Threading
Imports Microsoft.Win32

Partial Public Class formMain
    Inherits System.Windows.Forms.Form

#Region "Tab combine packages"

    ''' <summary>
    ''' Asks before removing, naming the file when one item is selected or the count otherwise, then
    ''' removes the selected packages from packagesToCombine while the list is unbound.
    ''' </summary>
    Private Sub btRemovePackage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btRemovePackage.Click
        Me.listBoxPackagesToCombine.Focus()

        If (Me.listBoxPackagesToCombine.SelectedItems.Count = 0) Then
            Return
        End If

        ' SelectedItem is the first selected entry; with three entries selected the prompt reads
        ' "Remove 3 items from the list?".
        Dim pkgName As String = CType(Me.listBoxPackagesToCombine.SelectedItem, TPackageToCombine).fileName
        If (Me.listBoxPackagesToCombine.SelectedItems.Count > 1) Then
            pkgName = Me.listBoxPackagesToCombine.SelectedItems.Count & " items"
        End If

        If (MessageBox.Show(Me, "Remove " & pkgName & " from the list?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes) Then
            Return
        End If

        'the datasource must removed of listbox.
        'We can't remove items directly from datasource when using it in a databound control.
        Dim removeItems As New List(Of TPackageToCombine)
        ' The selection is copied first because clearing DataSource on the next line empties the
        ' list box and its SelectedItems.
        For Each pkg As TPackageToCombine In Me.listBoxPackagesToCombine.SelectedItems
            removeItems.Add(pkg)

        Next
        Me.listBoxPackagesToCombine.DataSource = Nothing

        For Each pkg As TPackageToCombine In removeItems
            Me.packagesToCombine.Remove(pkg)
        Next
        ' Called only after every removal, so the list is bound again to the reduced collection.
        restoreListBoxPackagesDatasource()
        Me.listBoxPackagesToCombine.Focus()
    End Sub

    Private Sub btCombinePackages_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btCombinePackages.Click
        Try


            ' Checked before the log window is shown, so an empty list only produces the warning.
            If (Me.packagesToCombine.Count = 0) Then
                MessageBox.Show("You didn't added any OIV file to combine...", Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If

            formLog.Show()

            ' Calling the Leave handler directly writes the current inputs to
            ' temp_combinePackages.txt and flags the details tab to reload them, as if the user
            ' had switched tabs.
            tabCombineOIV_Leave(Nothing, Nothing)
            Me.saveState("combinePackages.txt", True)

            Dim errors As New List(Of String)

            '******************************************************************************************
            '******************************************************************************************
            '  Generating list of files in the ASSEBLY.XML file of each package of this OIVS package
            '******************************************************************************************
            '******************************************************************************************
            Dim curDir As String = IO.Directory.GetCurrentDirectory()
            Dim filesTemp As New List(Of String)

            ' dir becomes the root of the new package: the generated assembly.xml and icon.png go
            ' here, and every extracted package goes under its content folder.
            Dim dir As String = curDir & "\temp unzip\New_OIV"
            Dim dirContent As String = dir & "\content"

            ' Folders extracted by an earlier run are removed, so only this run's packages are zipped.
            If (IO.Directory.Exists(dirContent) = True) Then
                IO.Directory.Delete(dirContent, True)
            End If

            Dim xmlContent As New List(Of String)

            For Each pkg As TPackageToCombine In Me.packagesToCombine
                ' Each package has its own Try, so one failing package is logged and added to
                ' errors while the others still go in. Lines already added to xmlContent before a
                ' failure stay in the result.
                Try

                    addLog("Processing " & pkg.fileName)

                    'extracting packages
                    Dim extractedDir As String = dirContent & "\" & Path.GetFileNameWithoutExtension(pkg.fileName) & "_OIV"
                    ' A package whose name an earlier package of this run has already taken gets a
                    ' numbered folder of its own, so every package extracts into a new, empty folder.
                    Dim n As Integer = 1
                    While (IO.Directory.Exists(extractedDir) = True)
                        n += 1
                        ' Example: three packages all named "Foo.oiv" extract to Foo_OIV,
                        ' Foo_2_OIV and Foo_3_OIV, since n is raised to 2 before it is first used.
                        extractedDir = dirContent & "\" & Path.GetFileNameWithoutExtension(pkg.fileName) & "_" & n & "_OIV"
                    End While
                    IO.Directory.CreateDirectory(extractedDir)

                    addLog("Extracting OIV files")
                    ' The target folder was just created empty, so extraction does not meet
                    ' existing files. A file that is not a valid zip throws here and counts as a
                    ' package error.
                    IO.Compression.ZipFile.ExtractToDirectory(pkg.fileName, extractedDir)

                    'directory 'content'
                    For Each cFile As String In System.IO.Directory.GetFiles(extractedDir & "\content", "*.*", System.IO.SearchOption.AllDirectories)
                        ' The file-name comparison ignores case. Every other file under the
                        ' package's content folder, at any depth, is gathered into filesTemp.
                        If (Path.GetFileName(cFile).ToLower() = "assembly.xml" OrElse Path.GetFileName(cFile).ToLower() = "icon.png") Then
                            Continue For
                        Else
                            filesTemp.Add(cFile)
                        End If
                    Next

                    '---------------------------------------------------------
                    '--- reading original 'assembly.xml' file of the package
                    addLog("Reading XML")
                    Using srAsmbly As New IO.StreamReader(extractedDir & "\assembly.xml")
                        Dim enterContent As Boolean = False
                        ' Only lines after the first line containing "<content>" are kept. That
                        ' line itself is skipped, including any text after the tag on it.
                        Do Until srAsmbly.EndOfStream
                            Dim l As String = srAsmbly.ReadLine().TrimEnd()
                            If enterContent = False Then
                                If l.Contains("<content>") Then
                                    enterContent = True
                                End If
                                Continue Do
                            End If

                            ' The match is on the whole trimmed, lowercased line. A "</content>"
                            ' sharing a line with other text does not stop reading, and lines
                            ' would then be collected up to the end of the file.
                            If l.Trim().ToLower() = "</content>" Then
                                Exit Do
                            End If

                            '--- changing "<add source" path to extracted dir
                            l = l.Replace("<add     source", "<add source")
                            l = l.Replace("<add    source", "<add source")
                            l = l.Replace("<add   source", "<add source")
                            l = l.Replace("<add  source", "<add source")
                            If (l.ToLower().Contains("<add source")) Then
                                Dim lineParts As String() = l.Split(""""c)
                                ' Removing the dirContent prefix gives a path relative to the new
                                ' package's content folder, which is where the zipped package
                                ' keeps each extracted package.
                                Dim contentFolder As String = (extractedDir & "\content").Replace(dirContent & "\", "")
                                ' Example: for a package "Foo.oiv", extractedDir is "...\temp
                                ' unzip\New_OIV\content\Foo_OIV", so contentFolder is "Foo_OIV\content" and
                                ' source "data.rpf" becomes "Foo_OIV\content\data.rpf". This works
                                ' only when the line holds at least two quote marks, otherwise the
                                ' index throws and the whole package is counted as an error.
                                l = lineParts(0) & """" & contentFolder & "\" & lineParts(1) & """" & lineParts(2)
                            End If

                            ' Every kept line is copied, rewritten or not, so comments and other
                            ' elements inside <content> carry over too.
                            xmlContent.Add(l)
                        Loop
                    End Using
                    ' Renamed so that the only file named assembly.xml in the zip is the generated
                    ' one at the root. The old file still travels inside the extracted folder.
                    Rename(extractedDir & "\assembly.xml", extractedDir & "\assembly.xml.notused")

                    addLog("Done!")
                Catch ex As Exception
                    addLog("Error processing file:")
                    addLog(ex.Message)
                    errors.Add(ex.Message)
                End Try
            Next

            addLog("Creating final OIV file")
            ' Parts are not zero-padded, and dots replace colons because colons are not allowed in
            ' Windows file names. For example, 9:05:07 gives "9.5.7". The month abbreviation
            ' follows the current culture.
            Dim dateTimeStr As String = Now.Day & "-" & MonthName(Now.Month, True) & "-" & Now.Year & " " & Now.Hour & "." & Now.Minute & "." & Now.Second
            Dim resultsDir As String = IO.Directory.GetCurrentDirectory & "\" & removeInvalidFilenameChars(Me.editTitle.Text) & " - Results " & dateTimeStr
            If (IO.Directory.Exists(resultsDir) = False) Then
                IO.Directory.CreateDirectory(resultsDir)
            End If

            Dim xmlFile As New List(Of String)

            ' The template supplies the package header. Each "#name#" placeholder is replaced with
            ' the text of the matching field.
            Dim xml As String = My.Resources.xml_start

            xml = xml.Replace("#packageName#", Me.editTitle.Text)
            xml = xml.Replace("#versionNumber1#", Me.editVersionNumber1.Text)
            xml = xml.Replace("#versionNumber2#", Me.editVersionNumber2.Text)

            xml = xml.Replace("#authorName#", Me.editAuthor.Text)
            xml = xml.Replace("#authorLink#", Me.editAuthorLink.Text)
            xml = xml.Replace("#authorWebpageLink#", Me.editAuthorWebPage.Text)
            xml = xml.Replace("#authorFacebook#", Me.editFacebook.Text)
            xml = xml.Replace("#authorTwitter#", Me.editTwitter.Text)
            xml = xml.Replace("#authorYoutubeChannelName#", Me.editYoutube.Text)

            xml = xml.Replace("#link#", Me.editShortDescriptionLink.Text)
            xml = xml.Replace("#linkText#", Me.editShortDescriptionLinkText.Text)
            xml = xml.Replace("#shortDescription#", Me.editDescription.Text)

            xml = xml.Replace("#largeDescriptionTitle#", Me.editLargeDescriptionTitle.Text)
            xml = xml.Replace("#largeDescriptionLink#", Me.editLargeDescriptionLinkl.Text)
            xml = xml.Replace("#largeDescriptionLinkText#", Me.editLargeDescriptionLinkText.Text)
            xml = xml.Replace("#largeDescriptionText#", Me.editLargeDescription.Text)

            Dim c As Color = Me.btOIVTitleBackgColor.BackColor
            ' "#RRGGBB" becomes "$FFRRGGBB" once "#" is replaced. For example, pure red (255, 0,
            ' 0) gives "$FFFF0000".
            Dim colorStr As String = String.Format("#{0:X2}{1:X2}{2:X2}", c.R, c.G, c.B).Replace("#", "$FF").ToUpper()
            xml = xml.Replace("#colorHeader#", colorStr)
            c = Me.btOIVImageBackGColor.BackColor
            colorStr = String.Format("#{0:X2}{1:X2}{2:X2}", c.R, c.G, c.B).Replace("#", "$FF").ToUpper()
            xml = xml.Replace("#colorIconBackground#", colorStr)
            If (Me.chkBoxOIVBlackTextColor.Checked = True) Then
                xml = xml.Replace("#useBlackTextColor#", "True")
            Else
                xml = xml.Replace("#useBlackTextColor#", "False")
            End If

            ' The template must end with <content> left open, because only "</content>" and
            ' "</package>" are appended after the collected lines.
            xmlFile.Add(xml)
            xmlFile.AddRange(xmlContent)
            xmlFile.Add("</content>")
            xmlFile.Add("</package>")

            ' Opened with append set to False, so an assembly.xml from an earlier run is
            ' overwritten.
            Dim sw As New StreamWriter(dir & "\assembly.xml", False)
            For Each s As String In xmlFile
                sw.WriteLine(s)
            Next
            sw.Close()
            sw.Dispose()

            ' The icon step has its own Try, so a failure here neither stops the package nor
            ' appears in errors.
            Try
                If (File.Exists(dir & "\icon.png") = True) Then
                    File.Delete(dir & "\icon.png")
                    'delay to let the file be freed
                    Thread.Sleep(100)
                End If

                ' The image is saved only when the picture box's Tag equals 1. Otherwise, since
                ' any old icon.png was deleted above, the package gets no icon.
                If (Me.picBoxOIVIcon.Tag = 1) Then
                    addLog("Adding icon")
                    Me.picBoxOIVIcon.Image.Save(Path.GetFullPath(dir & "\icon.png"), System.Drawing.Imaging.ImageFormat.Png)
                End If
            Catch ex As Exception
                'this is a extra procedure, no need do an error out in errors
            End Try

            Dim oivFilePath As String = resultsDir & "\" & removeInvalidFilenameChars(Me.editTitle.Text) & ".oiv"
            ' An existing file is deleted first because CreateFromDirectory throws when the
            ' destination file already exists.
            If (File.Exists(oivFilePath) = True) Then
                File.Delete(oivFilePath)
                Thread.Sleep(100)
            End If

            addLog("Finishing OIV file")

            ' Everything under dir is zipped: the new assembly.xml, the icon if present, and each
            ' extracted folder with its assembly.xml.notused.
            IO.Compression.ZipFile.CreateFromDirectory(dir, oivFilePath)

            addLog("Done!")


            If (errors.Count = 0) Then
                MessageBox.Show("Done! Press Ok to open the folder with the generated package...")
            Else
                Dim errorsStr As String = ""
                ' At most six messages are listed (indexes 0 to 5); the loop stops early when
                ' there are fewer errors.
                For i As Short = 0 To 5
                    If (i >= errors.Count) Then
                        Exit For
                    End If
                    errorsStr = errorsStr & errors(i) & vbNewLine
                Next
                MessageBox.Show("Done, but some errors occurred during the process: " & vbNewLine & vbNewLine & errorsStr)
            End If

            ' Reached after either message box is closed. Explorer opens the results folder with
            ' the new .oiv file selected.
            Process.Start("explorer.exe", "/select,""" & oivFilePath & """")
        Catch ex As Exception
            MessageBox.Show("Error generating package: " & vbNewLine & vbNewLine & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes a line to the log window. The work runs on the UI thread, so the window is repainted
    ''' explicitly, at most once every 500 ms as tracked by lastLogUpdate.
    ''' </summary>
    Private Sub addLog(ByVal pLogMsg As String)
        formLog.editLog.AppendText(pLogMsg & vbNewLine)

        If Now.Subtract(Me.lastLogUpdate).TotalMilliseconds > 500 Then
            Me.lastLogUpdate = Now
            formLog.Update()
            Thread.Sleep(1)
        End If
    End Sub

    Private Sub UnRar(ByVal filepath As String, ByVal destinationDirectory As String)
        Try
            ' The path of the WinRAR executable comes from the command registered under
            ' HKEY_CLASSES_ROOT. A missing key leaves winRarKey as Nothing, and the exception from
            ' the next line reaches the message box below.
            Dim winRarKey As RegistryKey = Registry.ClassesRoot.OpenSubKey("WinRAR\Shell\Open\Command")
            Dim winRarPath As String = winRarKey.GetValue("").ToString()
            ' The value is trimmed by fixed offsets, starting at the second character and dropping
            ' the last six. The registered command must have the layout these offsets expect, or
            ' the path is wrong or Substring throws.
            winRarPath = winRarPath.Substring(1, winRarPath.Length - 7)
            winRarKey.Close()

            ' Each path is quoted, so a name with spaces stays one argument.
            Dim arguments As String = " X  """ & filepath & """ *.* """ & destinationDirectory & """"

            ' With UseShellExecute False, FileName is started directly as an executable, and the
            ' working directory is the destination folder.
            Dim startInfo As New ProcessStartInfo() With _
            {
            .UseShellExecute = False,
            .FileName = winRarPath,
            .Arguments = arguments,
            .WindowStyle = ProcessWindowStyle.Hidden,
            .WorkingDirectory = Path.GetFullPath(destinationDirectory & "\")
            }

            Dim session As New Process() With _
            {
                .StartInfo = startInfo
            }
            session.Start()

            ' Polls every 10 ms until WinRAR exits, blocking the calling thread so the files are
            ' complete when the method returns.
            While Not session.HasExited
                Thread.Sleep(10)
            End While
        Catch ex As Exception
            MessageBox.Show("Error extracting RAR file, did you installed WinRAR?" & vbNewLine & vbNewLine & ex.Message)
        End Try
    End Sub

#End Region

#Region "Form generic events"

    ''' <summary>
    ''' Moves the shared details group box into this tab. The flags choose the inputs to load:
    ''' combinePackages.txt on first entry, or the temp file written when the details tab was left.
    ''' </summary>
    Private Sub tabCombineOIV_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles tabCombineOIV.Enter
        Me.gbOIVDetails.Parent = Me.tabCombineOIV
        If (Me.bLoadIniStatePackage) Then
            'on ini
            Me.bLoadIniStatePackage = False
            loadState("combinePackages.txt", True)
        ElseIf (Me.bLoadTempSavedPackage) Then
            'from "details tab"
            Me.bLoadTempSavedPackage = False
            loadState("temp_combinePackages.txt", True)
        End If

        ' The extra-files group is hidden here and the group box is laid out more compactly.
        ' tabOIVDetails_Enter restores the larger layout.
        Me.gbExtraFIles.Hide()
        Me.editLargeDescription.Width = 404
        Me.gbAppearence.Location = New Point(gbAppearence.Location.X, 230)
        Me.gbOIVDetails.Height = 405
    End Sub

    ''' <summary>
    ''' Moves the shared group box back and uses the larger layout. When the combine tab has set the
    ''' flag, the inputs it saved are loaded.
    ''' </summary>
    Private Sub tabOIVDetails_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles tabOIVDetails.Enter
        Me.gbOIVDetails.Parent = Me.tabOIVDetails
        Me.gbExtraFIles.Show()
        Me.editLargeDescription.Width = 730
        Me.gbAppearence.Location = New Point(gbAppearence.Location.X, 345)
        Me.gbOIVDetails.Height = 518
        If (Me.bLoadTempSavedOIVDetails) Then
            Me.bLoadTempSavedOIVDetails = False
            loadState("temp_oivDetails.txt", True)
        End If
    End Sub

    Private Sub tabOIVDetails_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles tabOIVDetails.Leave
        'on exit, will load inputs with the data of tab "details" when entering tab "COMBINE OIV PACKAGES"
        Me.bLoadTempSavedPackage = True
        ' The flag is set before saving, so the next Enter of the combine tab loads the file
        ' written here.
        saveState("temp_oivDetails.txt", True)
    End Sub

    Private Sub tabCombineOIV_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles tabCombineOIV.Leave
        'on exit, will load inputs with the data of tab "combine packages" when entering tab "details"
        Me.bLoadTempSavedOIVDetails = True
        saveState("temp_combinePackages.txt", True)
    End Sub

    Private Sub listBoxPackagesToCombine_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles listBoxPackagesToCombine.KeyDown
        'prevent listbox to use keys from used keys
        'the panel component has the focus in this UI, so when ENTER key is pressed into listbox
        'is called the procedure/function to add a new file
        'https://stackoverflow.com/questions/2575115/keypreview-not-working-when-other-forms-open
        If (Me.listBoxPackagesToCombine.SelectedItems.Count > 0 AndAlso e.KeyCode = Keys.Delete) Then
            ' Goes through the button's click handler, so the confirmation prompt is shown for
            ' keyboard deletes too.
            btRemovePackage.PerformClick()
        End If
    End Sub

    Private Sub listBoxPackagesToCombine_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles listBoxPackagesToCombine.KeyUp
        ' Ctrl+A is detected on the key-up of A while _iskeyPressed reports Control held down. The
        ' selection is then cleared and every index is selected one by one.
        If (e.KeyCode = Keys.A AndAlso _iskeyPressed(Keys.ControlKey) = True) Then
            'ctrl + a
            Me.listBoxPackagesToCombine.SelectedItems.Clear()
            For i As Integer = 0 To Me.listBoxPackagesToCombine.Items.Count - 1
                Me.listBoxPackagesToCombine.SetSelected(i, True)
            Next
        End If
    End Sub

    Private Sub formMain_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

    End Sub

#End Region

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Dispose runs even when disposing the components
        ' throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
