Imports System.IO.Compression
Imports System.Xml.Linq

Public Class GenerateTests

    ''' <summary>Presses Generate OIV, answers the "Done!" box, returns the package's entries and assembly.xml.</summary>
    Friend Shared Function Generate(f As formMain) As (Entries As List(Of String), Xml As String)
        f.tabControl.SelectedTab = f.tabOIVDetails
        Answer(Press("OK"))
        f.btGenerateOIV.PerformClick()
        Dim oiv = Directory.GetFiles(".", "*.oiv", SearchOption.AllDirectories).Single(Function(p) p.Contains(" - Results "))
        Using zip = ZipFile.OpenRead(oiv)
            Return (zip.Entries.Select(Function(e) e.FullName.Replace("\", "/")).ToList(), New StreamReader(zip.GetEntry("assembly.xml").Open()).ReadToEnd())
        End Using
    End Function

    Private Shared Sub SetDestinations(f As formMain, ParamArray destinations() As String)
        For i = 0 To destinations.Length - 1
            f.listBox_files.Items(i).destination = destinations(i)
        Next
    End Sub

    <Fact>
    Public Sub GenerateWritesThePackageWithFilesAndCommandsAndShowsTheSteps()
        Run(Sub(f)
                Drop(f, MakeFile("MyMod/hook.asi", "asi"), MakeFile("MyMod/lib.dll"))
                f.editNewCommand.Text = "<delete>old.asi</delete>"
                f.btAddCommand.PerformClick()
                f.editTitle.Text = "My: Pack"
                Dim package = Generate(f)
                Assert.Single(Directory.GetDirectories(".", "My Pack - Results *"))
                Assert.Contains("content/MyMod/hook.asi", package.Entries)
                Assert.Contains("content/MyMod/lib.dll", package.Entries)
                Assert.DoesNotContain("icon.png", package.Entries)
                Dim content = XDocument.Parse(package.Xml).Root.Element("content")
                Assert.Equal({"hook.asi", "Scripts\lib.dll"}, content.Elements("add").Select(Function(a) a.Value))
                Assert.Equal("MyMod\hook.asi", content.Element("add").Attribute("source").Value)
                Assert.Equal("old.asi", content.Element("delete").Value)
                Assert.Equal("My: Pack", XDocument.Parse(package.Xml).Root.Element("metadata").Element("name").Value)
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
                Dim png = Path.GetFullPath("icon.png")
                Using b As New Bitmap(8, 8)
                    b.Save(png, Imaging.ImageFormat.Png)
                End Using
                For Each extra In {"ObjectSpawnUnlockNbuild.asi", "NAudio.dll", "DirectShowLib-2005.dll"}
                    MakeFile("extra files/" & extra)
                Next
                f.editNewCommand.Text = "<delete>x</delete>"
                f.btAddCommand.PerformClick()
                f.tabControl.SelectedTab = f.tabOIVDetails
                Dim boxes = {f.editTitle, f.editAuthor, f.editAuthorLink, f.editAuthorWebPage, f.editFacebook, f.editTwitter, f.editYoutube, f.editDescription, f.editShortDescriptionLink, f.editShortDescriptionLinkText, f.editLargeDescriptionTitle, f.editLargeDescription, f.editLargeDescriptionLinkl, f.editLargeDescriptionLinkText}
                For Each box In boxes
                    box.Text = box.Name & " value"
                Next
                f.editVersionNumber1.Text = "3"
                f.editVersionNumber2.Text = "7"
                f.chkBoxOIVBlackTextColor.Checked = True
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
                Assert.Equal("$FFFF8000", root...<headerBackground>.Value)
                Assert.Equal("True", root...<headerBackground>.@useBlackTextColor)
                Assert.Equal("$FF008000", root...<iconBackground>.Value)
                Assert.Contains("icon.png", package.Entries)
                Assert.Equal({"ObjectSpawnUnlockNbuild.asi", "Scripts\NAudio.dll", "Scripts\DirectShowLib-2005.dll"}, root...<add>.Select(Function(a) a.Value))
                Assert.Contains("content/NAudio.dll", package.Entries)
            End Sub)
    End Sub
End Class
