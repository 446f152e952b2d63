''' <summary>
''' Checks the package written by the Generate OIV button. The tests cover which files and commands
''' land in it, how destinations become archive and add elements in assembly.xml, the details tab's
''' metadata, colours and icon, the optional extra files, the saved details and the log window.
''' Generate selects the details tab, queues OK for the closing box, clicks, and returns
''' ResultPackage's entries and XML. Each test fills the lists first and then calls Generate once
''' per results folder. SetDestinations overwrites destinations by list index, and MakePng writes an
''' 8 by 8 icon that can be told apart from the 128-wide placeholder.
''' </summary>
Public Class GenerateTests

    ''' <summary>Presses Generate OIV, answers the "Done!" box, returns the package's entries and assembly.xml.</summary>
    Friend Shared Function Generate(f As formMain) As (Entries As List(Of String), Xml As String)
        f.tabControl.SelectedTab = f.tabOIVDetails
        Answer(Press("OK"))
        f.btGenerateOIV.PerformClick()
        Return ResultPackage()
    End Function

    Private Shared Sub SetDestinations(f As formMain, ParamArray destinations() As String)
        For i = 0 To destinations.Length - 1
            ' Value i goes to item i, so there must be no more destinations than items in the
            ' list.
            f.listBox_files.Items(i).destination = destinations(i)
        Next
    End Sub

    Private Shared Function MakePng() As String
        Dim png = Path.GetFullPath("icon.png")
        ' At 8 pixels wide the picked icon is easy to tell from the 128-wide placeholder.
        Using b As New Bitmap(8, 8)
            b.Save(png, Imaging.ImageFormat.Png)
        End Using
        Return png
    End Function

    <Fact>
    Public Sub GenerateWritesThePackageWithFilesAndCommandsAndShowsTheSteps()
        Run(Sub(f)
                Drop(f, MakeFile("MyMod/hook.asi", "asi"), MakeFile("MyMod/lib.dll"))
                f.editNewCommand.Text = "<delete>old.asi</delete>"
                f.btAddCommand.PerformClick()
                ' The colon is left out of the results folder name, which is checked as My Pack -
                ' Results, while the name element keeps My: Pack.
                f.editTitle.Text = "My: Pack"
                Dim package = Generate(f)
                Assert.Single(Directory.GetDirectories(".", "My Pack - Results *"))
                Assert.Contains("content/MyMod/hook.asi", package.Entries)
                Assert.Contains("content/MyMod/lib.dll", package.Entries)
                ' No icon was picked, so no icon.png entry is written.
                Assert.DoesNotContain("icon.png", package.Entries)
                Dim content = XDocument.Parse(package.Xml).Root.Element("content")
                ' The .asi file is added to the game folder as a bare name and the .dll under
                ' Scripts, while each source keeps MyMod\ from the file's folder.
                Assert.Equal({"hook.asi", "Scripts\lib.dll"}, content.Elements("add").Select(Function(a) a.Value))
                Assert.Equal("MyMod\hook.asi", content.Element("add").Attribute("source").Value)
                ' The command is written as a delete element inside content.
                Assert.Equal("old.asi", content.Element("delete").Value)
                Assert.Equal("My: Pack", XDocument.Parse(package.Xml).Root.Element("metadata").Element("name").Value)
                ' The log window stays open after generation, so its text can be read here.
                Dim log = Application.OpenForms.OfType(Of formLog).Single().editLog.Text
                For Each stepText In {"Processing file: ", "Adding commands", "Writing XML", "Finishing", "Done!"}
                    Assert.Contains(stepText, log)
                Next
            End Sub)
    End Sub

    <Fact>
    Public Sub GenerateWithNoFileAndNoCommandOnlyWarns()
        Run(Sub(f)
                f.tabControl.SelectedTab = f.tabOIVDetails
                Answer(Press("OK"))
                f.btGenerateOIV.PerformClick()
                Assert.Empty(Directory.GetDirectories(".", "* - Results *"))
                Assert.Empty(Application.OpenForms.OfType(Of formLog))
            End Sub)
    End Sub

    <Fact>
    Public Sub DetailsColoursIconAndExtraFilesReachThePackage()
        Run(Sub(f)
                Dim png = MakePng()
                For Each extra In {"ObjectSpawnUnlockNbuild.asi", "NAudio.dll", "DirectShowLib-2005.dll"}
                    MakeFile("extra files/" & extra)
                Next
                f.editNewCommand.Text = "<delete>x</delete>"
                f.btAddCommand.PerformClick()
                f.tabControl.SelectedTab = f.tabOIVDetails
                ' Each box gets its own name plus " value", so every field can be found in the XML
                ' by that text.
                Dim boxes = {f.editTitle, f.editAuthor, f.editAuthorLink, f.editAuthorWebPage, f.editFacebook, f.editTwitter, f.editYoutube, f.editDescription, f.editShortDescriptionLink, f.editShortDescriptionLinkText, f.editLargeDescriptionTitle, f.editLargeDescription, f.editLargeDescriptionLinkl, f.editLargeDescriptionLinkText}
                For Each box In boxes
                    box.Text = box.Name & " value"
                Next
                f.editVersionNumber1.Text = "3"
                f.editVersionNumber2.Text = "7"
                f.chkBoxOIVBlackTextColor.Checked = True
                ' The replies come in click order: two colours for the title and image background
                ' buttons, then the icon file for the picture box.
                Answer(Swatch(Color.FromArgb(255, 128, 0)), Swatch(Color.FromArgb(0, 128, 0)), Pick(png))
                f.btOIVTitleBackgColor.PerformClick()
                f.btOIVImageBackGColor.PerformClick()
                Click(f.picBoxOIVIcon)
                For Each box In {f.chkBoxIncludeObjectSpawnUnlocker, f.chkBoxIncludeNAudioDLL, f.chkBoxIncludeDirectShgowDLL}
                    box.Checked = True
                Next
                Dim package = Generate(f)
                For Each box In boxes
                    Assert.Contains(box.Name & " value", package.Xml)
                Next
                Dim root = XDocument.Parse(package.Xml).Root
                Assert.Equal("3", root...<major>.Value)
                Assert.Equal("7", root...<minor>.Value)
                ' Colours are written as $ followed by ARGB hex: FromArgb(255, 128, 0) is alpha
                ' FF, red FF, green 80 and blue 00, giving $FFFF8000.
                Assert.Equal("$FFFF8000", root...<headerBackground>.Value)
                Assert.Equal("True", root...<headerBackground>.@useBlackTextColor)
                Assert.Equal("$FF008000", root...<iconBackground>.Value)
                Assert.Contains("icon.png", package.Entries)
                ' The extra files are added in checkbox order, the .asi at the game root and both
                ' DLLs under Scripts.
                Assert.Equal({"ObjectSpawnUnlockNbuild.asi", "Scripts\NAudio.dll", "Scripts\DirectShowLib-2005.dll"}, root...<add>.Select(Function(a) a.Value))
                Assert.Contains("content/NAudio.dll", package.Entries)
            End Sub)
    End Sub

    <Fact>
    Public Sub ArchiveDestinationsNestAndCloseWhenTheDestinationChanges()
        Run(Sub(f)
                Drop(f, MakeFile("m/a.ytd"), MakeFile("m/b.ytd"), MakeFile("m/c.ydr"), MakeFile("m/d.txt"), MakeFile("m/e.ydr"), MakeFile("m/f.ytd"))
                ' The six destinations are set so that a and b share an inner archive, c sits in a
                ' subfolder of another inner archive, d has no archive, e is in x64g.rpf, and f
                ' repeats a's archive in upper case.
                SetDestinations(f, "x64c.rpf\anim\ingame\clip_melee@.rpf", "x64c.rpf\anim\ingame\clip_melee@.rpf",
                                "x64c.rpf\levels\gta5\props\lev_des\v_minigame.rpf\sub folder", "mods\typed", "x64g.rpf\levels\gta5\generic\cutsobjects.rpf",
                                "X64C.RPF\anim\ingame\CLIP_MELEE@.RPF")
                Dim content = XDocument.Parse(Generate(f).Xml).Root.Element("content")
                Dim archives = content.Elements("archive").ToList()
                ' A new outer archive element starts whenever the inner archive changes, not only
                ' when the outer one does: a and b share one, c gets a second x64c.rpf, d is a
                ' plain add, e opens x64g.rpf and f opens a fourth.
                Assert.Equal({"x64c.rpf", "x64c.rpf", "x64g.rpf", "x64c.rpf"}, archives.Select(Function(a) a.@path))
                ' f's upper-case destination comes out in lower case in both archive paths.
                Assert.Equal("f.ytd", archives(3).<archive>.Single(Function(a) a.@path = "anim\ingame\clip_melee@.rpf").<add>.Single().Value)
                Assert.Equal({"a.ytd", "b.ytd"}, archives(0).<archive>.Single(Function(a) a.@path = "anim\ingame\clip_melee@.rpf").<add>.Select(Function(a) a.Value))
                ' Text after the inner .rpf becomes a folder in the add, giving sub folder\c.ydr.
                Assert.Equal("sub folder\c.ydr", archives(1).<archive>.Single(Function(a) a.@path = "levels\gta5\props\lev_des\v_minigame.rpf").<add>.Single().Value)
                ' A destination with no .rpf becomes a plain add, with the destination path before
                ' the file name.
                Assert.Equal("mods\typed\d.txt", content.<add>.Single().Value)
                Assert.Equal("e.ydr", archives(2)...<add>.Single().Value)
            End Sub)
    End Sub

    <Fact>
    Public Sub AnimationsPackFilesAndDlclistEntryAreWrittenOncePerPackage()
        Run(Sub(f)
                Drop(f, MakeFile("m/a.ycd"), MakeFile("m/b.txt"), MakeFile("m/c.ycd"))
                SetDestinations(f, "update\x64\dlcpacks\nib_mods_anims\dlc.rpf\nib_mods_anims.rpf", "mods", "update\x64\dlcpacks\nib_mods_anims\dlc.rpf\nib_mods_anims.rpf")
                Dim package = Generate(f)
                Dim root = XDocument.Parse(package.Xml).Root
                ' b.txt splits a.ycd and c.ycd into two nib_mods_anims.rpf archives, yet
                ' content.xml, setup2.xml and the dlcpacks Item are each added once.
                Assert.Equal(1, root...<add>.Count(Function(a) a.Value = "content.xml"))
                Assert.Equal(1, root...<add>.Count(Function(a) a.Value = "setup2.xml"))
                Assert.Equal(1, root...<Item>.Count(Function(i) i.Value = "dlcpacks:/nib_mods_anims/"))
                Assert.Equal(2, root...<archive>.Count(Function(a) a.@path = "nib_mods_anims.rpf"))
                Assert.Contains("content/nibAnims_content4564513.xml", package.Entries)
                Assert.Contains("content/nibAnims_setup27894123.xml", package.Entries)
            End Sub)
    End Sub

    <Fact>
    Public Sub ExtraFilesAreAddedOnlyWhenPresentAndNotAlreadyPacked()
        Run(Sub(f)
                MakeFile("extra files/ObjectSpawnUnlockNbuild.asi")
                MakeFile("extra files/NAudio.dll", "extra")
                Drop(f, MakeFile("m/naudio.dll", "own"))
                For Each box In {f.chkBoxIncludeObjectSpawnUnlocker, f.chkBoxIncludeNAudioDLL, f.chkBoxIncludeDirectShgowDLL}
                    box.Checked = True
                Next
                Dim package = Generate(f)
                ' The dropped naudio.dll counts as already packed despite the different case, so
                ' the extra NAudio.dll is skipped. DirectShowLib-2005.dll is missing from "extra
                ' files", so it is logged instead of added.
                Assert.Equal({"Scripts\naudio.dll", "ObjectSpawnUnlockNbuild.asi"}, XDocument.Parse(package.Xml).Root...<add>.Select(Function(a) a.Value))
                Assert.DoesNotContain("content/NAudio.dll", package.Entries)
                Assert.Contains("File not found in ""extra files"" folder", Application.OpenForms.OfType(Of formLog).Single().editLog.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub RemovedIconPutsThePlaceholderBackAndNoIconIsWritten()
        Run(Sub(f)
                Dim png = MakePng()
                f.tabControl.SelectedTab = f.tabOIVDetails
                Answer(Pick(png))
                Click(f.picBoxOIVIcon)
                Assert.Equal(8, f.picBoxOIVIcon.Image.Width)
                Click(f.lblRemoveOIVIcon)
                ' Removing the icon puts the 128-wide placeholder back in place of the 8-wide
                ' picked icon.
                Assert.Equal(128, f.picBoxOIVIcon.Image.Width)
                Drop(f, MakeFile("a.asi"))
                Assert.DoesNotContain("icon.png", Generate(f).Entries)
            End Sub)
    End Sub

    <Fact>
    Public Sub DetailsAreSavedOnGenerateAndEachTabKeepsItsOwn()
        Run(Sub(f)
                Drop(f, MakeFile("a.asi"))
                f.editTitle.Text = "Saved title"
                Generate(f)
                ' Details are saved to savedInfo.txt as |name|value###end### records.
                Assert.Contains("|editTitle|Saved title###end###", File.ReadAllText("savedInfo.txt"))
                f.editTitle.Text = "Details title"
                f.tabControl.SelectedTab = f.tabCombineOIV
                ' The combine tab's title comes from combinePackages.txt, which is written by the
                ' second delegate given to Run.
                Assert.Equal("Combine title", f.editTitle.Text)
                f.editTitle.Text = "Combine title 2"
                f.tabControl.SelectedTab = f.tabOIVDetails
                ' Switching tabs swaps the title box's text, so each tab gets back its own last
                ' value.
                Assert.Equal("Details title", f.editTitle.Text)
                f.tabControl.SelectedTab = f.tabCombineOIV
                Assert.Equal("Combine title 2", f.editTitle.Text)
            End Sub,
            Sub() File.WriteAllText("combinePackages.txt", "|editTitle|Combine title###end###"))
    End Sub

    <Fact>
    Public Sub LogWindowShowsTheStepsClosesAndTheNextRunOpensAFreshOne()
        Run(Sub(f)
                Drop(f, MakeFile("a.asi"))
                Generate(f)
                Dim log = Application.OpenForms.OfType(Of formLog).Single()
                Assert.Contains("Processing file: ", log.editLog.Text)
                log.btClose.PerformClick()
                Assert.Empty(Application.OpenForms.OfType(Of formLog))
                ' The first results folder is deleted, so the second run's folder is the only one.
                Directory.Delete(Directory.GetDirectories(".", "* - Results *").Single(), True)
                Generate(f)
                Dim fresh = Application.OpenForms.OfType(Of formLog).Single()
                Assert.NotSame(log, fresh)
                ' Splitting on the step text and subtracting one counts how often it appears; a
                ' count of one means the fresh log holds only the second run.
                Assert.Equal(1, fresh.editLog.Text.Split({"Processing file: "}, StringSplitOptions.None).Length - 1)
            End Sub)
    End Sub
End Class
