''' <summary>
''' Checks how files enter the form's file list and what destination each one gets. Files arrive
''' through the Add file and Add folder pickers or by drops on the form, and each list item carries
''' a fileName and a destination. Destinations maps file names to destinations with slashes turned
''' into backslashes, so expected values can be written one way. Later tests change destinations
''' through the destinations combo box and the formFixDestinations dialog, and remove files by
''' button or by the Delete key.
''' </summary>
Public Class FilesTests

    Private Shared Function Destinations(f As formMain) As Dictionary(Of String, String)
        ' ToDictionary throws on a repeated file name, so each test gives its files distinct
        ' names.
        Return f.listBox_files.Items.Cast(Of Object).ToDictionary(Function(i) Path.GetFileName(i.fileName), Function(i) CStr(i.destination).Replace("/", "\"))
    End Function

    <Fact>
    Public Sub AddFilesJoinTheListWithDestinationsAndTheLastIsSelected()
        Run(Sub(f)
                ' Both files are picked in one dialog.
                Answer(Pick(MakeFile("MyMod/hook.asi"), MakeFile("MyMod/car.ytd")))
                f.btAddFile.PerformClick()
                Assert.Equal(2, f.listBox_files.Items.Count)
                Assert.Equal({1}, f.listBox_files.SelectedIndices.Cast(Of Integer))
                ' The last file added, car.ytd, is selected, and the combo box shows its
                ' destination.
                Assert.Equal("x64g.rpf\levels\gta5\generic\cutsobjects.rpf", f.cbFilesDestinations.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub AddFolderGivesEachFileItsDestinationByExtensionAndPath()
        Run(Sub(f)
                ' The eleven names cover each extension rule, plus files in subfolders and one
                ' with no special extension.
                For Each name In {"anim.ycd", "car.ydr", "car.yft", "car.ytd", "door.ypt", "lib.dll", "lib.ndll", "hook.asi", "Scripts/sub/c.cs", "data/d.xml", "readme.txt"}
                    MakeFile("MyMod/" & name)
                Next
                ' Picking MyMod/(this folder) adds every file under MyMod, subfolders included, as
                ' the count of 11 shows.
                Answer(Pick(Path.GetFullPath("MyMod/(this folder)")))
                f.btAddFolder.PerformClick()
                Dim d = Destinations(f)
                Assert.Equal(11, d.Count)
                ' The destination follows the extension: .ycd goes to the anims pack, .ydr, .yft
                ' and .ytd to cutsobjects.rpf, .ypt to the vault door archive, .dll and .ndll to
                ' Scripts, and .asi to the game main folder.
                Assert.Equal("update\x64\dlcpacks\nib_mods_anims\dlc.rpf\nib_mods_anims.rpf", d("anim.ycd"))
                For Each name In {"car.ydr", "car.yft", "car.ytd"}
                    Assert.Equal("x64g.rpf\levels\gta5\generic\cutsobjects.rpf", d(name))
                Next
                Assert.Equal("x64c.rpf\levels\gta5\destruction\interior\des_vaultdoor.rpf", d("door.ypt"))
                Assert.Equal("Scripts", d("lib.dll"))
                Assert.Equal("Scripts", d("lib.ndll"))
                Assert.Equal("#1 - Game main folder", d("hook.asi"))
                Assert.Equal("Scripts\sub", d("c.cs"))
                ' Other files go to Scripts\MyMod plus their folder inside MyMod: data/d.xml gives
                ' Scripts\MyMod\data, and readme.txt gives Scripts\MyMod.
                Assert.Equal("Scripts\MyMod\data", d("d.xml"))
                Assert.Equal("Scripts\MyMod", d("readme.txt"))
                ' The last of the 11 files, at index 10, is left selected.
                Assert.Equal(10, f.listBox_files.SelectedIndex)
            End Sub)
    End Sub

    <Fact>
    Public Sub DroppedFilesAndFoldersJoinTheFileListOrOnCombineThePackageList()
        Run(Sub(f)
                MakeFile("MyMod/a.asi")
                MakeFile("MyMod/sub/b.dll")
                ' A dropped folder brings in its subfolder files too, and on the files tab all
                ' three land in the file list.
                Drop(f, Path.GetFullPath("MyMod"), MakeFile("c.asi"))
                Assert.Equal({"a.asi", "b.dll", "c.asi"}, Destinations(f).Keys.OrderBy(Function(n) n))
                f.tabControl.SelectedTab = f.tabCombineOIV
                ' On the combine tab the same kind of drop goes to the package list and leaves the
                ' file list at 3.
                Drop(f, MakeFile("one.oiv"))
                Assert.Equal(1, f.listBoxPackagesToCombine.Items.Count)
                Assert.Equal(3, f.listBox_files.Items.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub RemoveSelectedFilesOnlyAfterYesByButtonOrDeleteKey()
        Run(Sub(f)
                Drop(f, MakeFile("a.asi"), MakeFile("b.asi"), MakeFile("c.asi"))
                f.listBox_files.SetSelected(0, True)
                Answer(Press("No"))
                f.btRemoveFile.PerformClick()
                Assert.Equal(3, f.listBox_files.Items.Count)
                f.listBox_files.ClearSelected()
                ' After No, the selection is reset, so Yes removes only c.asi.
                f.listBox_files.SetSelected(2, True)
                Answer(Press("Yes"))
                f.btRemoveFile.PerformClick()
                Assert.Equal({"a.asi", "b.asi"}, Destinations(f).Keys)
                f.listBox_files.SetSelected(1, True)
                f.listBox_files.Focus()
                ' Delete has to reach the focused list as a real key press, so the test waits for
                ' focus first and then for the item count to drop.
                Pump(Function() f.listBox_files.Focused AndAlso Form.ActiveForm Is f)
                Answer(Press("Yes"))
                Xdo("key Delete")
                Pump(Function() f.listBox_files.Items.Count = 1)
                Assert.Equal({"a.asi"}, Destinations(f).Keys)
            End Sub)
    End Sub

    <Fact>
    Public Sub CtrlASelectsEveryItemOfTheThreeLists()
        Run(Sub(f)
                Drop(f, MakeFile("mod/a.asi"), MakeFile("mod/b.dll"), MakeFile("mod/c.asi"))
                For Each line In {"<delete>a</delete>", "<delete>b</delete>"}
                    f.editNewCommand.Text = line
                    f.btAddCommand.PerformClick()
                Next
                Drop(f.listBoxPackagesToCombine, MakeFile("one.oiv"), MakeFile("two.oiv"))
                ' The form is activated so the keystrokes sent below reach it.
                f.Activate()
                For Each list In {f.listBox_files, f.listBox_Commands, f.listBoxPackagesToCombine}
                    ' Each list sits two levels below its tab page, so its grandparent is the page
                    ' to show.
                    f.tabControl.SelectedTab = CType(list.Parent.Parent, TabPage)
                    list.Focus()
                    Pump(Function() list.Focused AndAlso Form.ActiveForm Is f)
                    Xdo("keydown Control_L key a")
                    Pump(Function() list.SelectedItems.Count = list.Items.Count, 3000)
                    Xdo("keyup Control_L")
                    ' More than one item is needed for the check to mean anything, because a
                    ' single selected item would match its count even without select-all.
                    Assert.True(list.Items.Count > 1)
                Next
            End Sub)
    End Sub

    <Fact>
    Public Sub MenuEntryOrTypedPathBecomesTheDestinationOfTheSelectedFiles()
        Run(Sub(f)
                Drop(f, MakeFile("a.txt"), MakeFile("b.txt"), MakeFile("c.txt"))
                f.listBox_files.ClearSelected()
                f.listBox_files.SetSelected(0, True)
                f.listBox_files.SetSelected(1, True)
                ' Combo entry 2 is applied at once to every selected file, here a.txt and b.txt.
                f.cbFilesDestinations.SelectedIndex = 2
                ' The test waits until b.txt no longer has its default Scripts destination built
                ' from its own folder.
                Pump(Function() Destinations(f)("b.txt") <> "Scripts\" & Path.GetDirectoryName(Path.GetFullPath("b.txt")).Replace("/", "\"))
                Assert.Equal("x64c.rpf\anim\ingame\clip_melee@.rpf", Destinations(f)("a.txt"))
                Assert.Equal("x64c.rpf\anim\ingame\clip_melee@.rpf", Destinations(f)("b.txt"))
                ' c.txt was not selected, so it keeps its default Scripts destination.
                Assert.StartsWith("Scripts\", Destinations(f)("c.txt"))
                f.cbFilesDestinations.Focus()
                ' Typed text is applied when focus leaves the combo box, which is why focus moves
                ' on before the checks.
                f.cbFilesDestinations.Text = "mods\typed"
                f.listBox_files.Focus()
                Assert.Equal("mods\typed", Destinations(f)("a.txt"))
                Assert.Equal("mods\typed", Destinations(f)("b.txt"))
            End Sub)
    End Sub

    <Fact>
    Public Sub FixDestinationsReplacesTextInTheSelectedFiles()
        Run(Sub(f)
                Answer(Pick(MakeFile("MyMod/a.txt"), MakeFile("MyMod/data/b.txt"), MakeFile("MyMod/c.txt")))
                f.btAddFile.PerformClick()
                f.listBox_files.ClearSelected()
                f.listBox_files.SetSelected(0, True)
                f.listBox_files.SetSelected(1, True)
                ' The reply fills in the dialog: it opens with Scripts\MyMod, and MyMod is
                ' replaced with Other.
                Answer(Sub(d)
                           Dim fix = CType(d, formFixDestinations)
                           Assert.Equal("Scripts\MyMod", fix.editStrToFix.Text)
                           fix.editStrToFix.Text = "MyMod"
                           fix.editFixedStr.Text = "Other"
                           fix.btOk.PerformClick()
                       End Sub)
                ' Button1 opens the formFixDestinations dialog answered above.
                f.Button1.PerformClick()
                Assert.Equal("Scripts\Other", Destinations(f)("a.txt"))
                ' The replacement works on the text inside each selected destination:
                ' Scripts\MyMod\data becomes Scripts\Other\data, while the unselected c.txt keeps
                ' Scripts\MyMod.
                Assert.Equal("Scripts\Other\data", Destinations(f)("b.txt"))
                Assert.Equal("Scripts\MyMod", Destinations(f)("c.txt"))
            End Sub)
    End Sub
End Class
