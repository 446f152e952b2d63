' Fills the package list on the combine tab from the open dialog or from paths dropped onto the
' list. Each chosen path goes through addPackageToCombineList, which turns folders and zip or rar
' archives into .oiv paths and appends new ones to packagesToCombine. Both callers unbind the list
' box first and call restoreListBoxPackagesDatasource at the end to bind it to the updated list.
Imports System.IO
Imports System.IO.Compression

Partial Public Class formMain

    Private Sub btAddPackage_Click(sender As Object, e As EventArgs) Handles btAddPackage.Click
        If OpenFileDialogCombinePackages.ShowDialog = DialogResult.OK Then
            listBoxPackagesToCombine.DataSource = Nothing
            For Each vFile As String In OpenFileDialogCombinePackages.FileNames
                addPackageToCombineList(vFile)
            Next
            restoreListBoxPackagesDatasource()
        End If
    End Sub

    Private Sub listBoxPackagesToCombine_DragEnter(sender As Object, e As DragEventArgs) Handles listBoxPackagesToCombine.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    ''' <summary>
    ''' A folder is searched recursively. zip and rar files are extracted under "temp
    ''' unzip\&lt;archive name&gt;_&lt;hash of its path&gt;" and the .oiv files found inside are added. A
    ''' path already in the list is skipped.
    ''' </summary>
    Private Sub addPackageToCombineList(pFile As String)
        ' The log form is shown so the progress of each addition and extraction can be followed.
        If Not formLog.Visible Then
            formLog.Show()
        End If

        addLog("Adding file " & pFile)
        Dim vCurrentFolder As String = Directory.GetCurrentDirectory()

        Dim vListTemp As New List(Of String)
        ' A path that isn't an existing file is taken as a folder, and every file below it is
        ' checked.
        If Not File.Exists(pFile) Then
            vListTemp.AddRange(Directory.GetFiles(pFile, "*.*", SearchOption.AllDirectories))
        Else
            vListTemp.Add(pFile)
        End If

        Dim vListOIV As New List(Of String)

        Dim bCompactedFilesFound As Boolean = False
        Dim vFolder As String = vCurrentFolder & "\temp unzip"
        ' This is a one-shot flag. The first call after it is set empties the whole "temp unzip"
        ' folder, while later calls keep earlier extractions.
        If bClearUnzipFolder Then
            bClearUnzipFolder = False
            If Directory.Exists(vFolder) Then
                For Each vFileToDelete As String In Directory.GetFiles(vFolder, "*.*", SearchOption.AllDirectories)
                    File.Delete(vFileToDelete)
                Next
                Directory.Delete(vFolder, True)
            End If
        End If
        If Not Directory.Exists(vFolder) Then
            Directory.CreateDirectory(vFolder)
        End If


        For Each vFileToCombine In vListTemp

            If vFileToCombine.ToLower.EndsWith(".zip") OrElse vFileToCombine.ToLower.EndsWith(".rar") Then
                addLog("Extracting compacted file")
                bCompactedFilesFound = True


                ' The hash of the archive's path keeps archives of the same name from different
                ' folders apart, while the same archive added again reuses its folder.
                Dim vFolderNew As String = vCurrentFolder & "\temp unzip\" & Path.GetFileNameWithoutExtension(vFileToCombine) & "_" & Hex(vFileToCombine.GetHashCode())
                If Not Directory.Exists(vFolderNew) Then
                    Directory.CreateDirectory(vFolderNew)
                End If

                ' The folder is emptied first because ZipFile.ExtractToDirectory throws when a
                ' file it would write already exists.
                For Each vFileToDelete As String In Directory.GetFiles(vFolderNew, "*.*", SearchOption.AllDirectories)
                    File.Delete(vFileToDelete)
                Next

                If vFileToCombine.ToLower.EndsWith(".zip") Then
                    ' As in UnRar, an archive that can't be extracted is only reported.
                    Try
                        ZipFile.ExtractToDirectory(vFileToCombine, vFolderNew)
                    Catch ex As Exception
                        addLog("Error extracting file: " & ex.Message)
                    End Try
                ElseIf vFileToCombine.ToLower.EndsWith(".rar") Then
                    UnRar(vFileToCombine, vFolderNew)
                End If

                ' .oiv files at any depth of the extracted tree are collected.
                For Each vOIVFolderNewFound In Directory.GetFiles(vFolderNew, "*.oiv", SearchOption.AllDirectories)
                    vListOIV.Add(vOIVFolderNewFound)
                Next

            End If
        Next

        If vListOIV.Count > 0 Then
            vListTemp.AddRange(vListOIV)
        End If

        ' Original paths and extracted package paths are checked together, and only those ending
        ' in .oiv are added.
        For Each vFileToCombine In vListTemp

            If vFileToCombine.ToLower.EndsWith(".oiv") Then

                Dim bAlreadyInList As Boolean = False
                ' Paths are compared as exact, case-sensitive strings.
                For Each vListedPackage As TPackageToCombine In packagesToCombine
                    If vListedPackage.fileName = vFileToCombine Then
                        addLog("File already in list: " & vFileToCombine)
                        bAlreadyInList = True

                        Exit For
                    End If
                Next
                If Not bAlreadyInList Then
                    ' The added name is logged only when archives were extracted, since the
                    ' package then did not come straight from the user.
                    If bCompactedFilesFound Then
                        addLog("Adding .OIV to list: " & Path.GetFileName(vFileToCombine))
                    End If
                    Dim vNewPackage As New TPackageToCombine
                    vNewPackage.fileName = vFileToCombine
                    packagesToCombine.Add(vNewPackage)
                End If

            End If

        Next
        addLog("Done!")
    End Sub

    Private Sub listBoxPackagesToCombine_DragDrop(sender As Object, e As DragEventArgs) Handles listBoxPackagesToCombine.DragDrop
        Me.Activate()
        listBoxPackagesToCombine.DataSource = Nothing

        For Each vFile As String In e.Data.GetData(DataFormats.FileDrop)
            addPackageToCombineList(vFile)
        Next

        restoreListBoxPackagesDatasource()
    End Sub

    Private Sub restoreListBoxPackagesDatasource()
        ' The refresh lets the list box see items added while it was unbound. It is then bound
        ' again, showing fileName and using id as the value.
        CType(BindingContext(packagesToCombine), CurrencyManager).Refresh()
        listBoxPackagesToCombine.DataSource = packagesToCombine
        listBoxPackagesToCombine.ValueMember = "id"
        listBoxPackagesToCombine.DisplayMember = "fileName"
    End Sub

End Class
