''' <summary>
''' Drives the form's Combine OIV tab and checks the single package it writes from several source
''' packages. Each test runs inside Run with the form, queues dialog replies with Answer before the
''' click that opens the dialog, and reads the result through ResultPackage as a list of entries
''' plus the assembly.xml text. MakeOiv builds tiny packages whose one content file is named after
''' the package, so every source can be traced in the result. In the combined package each source
''' sits under content/&lt;package name&gt;_OIV/, and its add sources are rewritten with that same
''' prefix.
''' </summary>
Public Class CombineTests

    <Fact>
    Public Sub RarOfPackagesJoinsTheListAndIsCombined()
        Run(Sub(f)
                ' Path.GetFullPath resolves against the working directory, so the copied archive
                ' lands beside the other files the tests create and is picked from there.
                Dim rar = Path.GetFullPath("two packages.rar")
                File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "two packages.rar"), rar)
                f.tabControl.SelectedTab = f.tabCombineOIV
                ' Picking a .rar adds the packages inside it rather than the archive itself, as
                ' the names check below shows.
                Answer(Pick(rar))
                f.btAddPackage.PerformClick()
                Dim names = f.listBoxPackagesToCombine.Items.Cast(Of Object).Select(Function(p) Path.GetFileName(p.fileName)).ToList()
                ' The names are sorted before comparing, so the check does not depend on the order
                ' the archive yields its packages.
                Assert.Equal({"pkg one.oiv", "pkg two.oiv"}, names.OrderBy(Function(n) n))

                Answer(Press("OK"))
                f.btCombinePackages.PerformClick()
                Dim package = ResultPackage()
                ' Each source keeps its own content/ path under a new folder; for example, pkg
                ' one.oiv's content/one.txt becomes content/pkg one_OIV/content/one.txt.
                Assert.Contains("content/pkg one_OIV/content/one.txt", package.Entries)
                Assert.Contains("content/pkg two_OIV/content/two.txt", package.Entries)
                ' Add sources get the same prefix written with backslashes, while the destination
                ' Scripts\one.txt stays as the source package had it.
                Assert.Contains("<add source=""pkg one_OIV\content\one.txt"">Scripts\one.txt</add>", package.Xml)
                Assert.Contains("<add source=""pkg two_OIV\content\two.txt"">Scripts\two.txt</add>", package.Xml)
            End Sub)
    End Sub

    ''' <summary>Writes a package whose assembly.xml adds its one content file to Scripts.</summary>
    Private Shared Function MakeOiv(name As String, content As String) As String
        Dim full = Path.GetFullPath(name)
        ' The parent folder is created first, so names such as "zipped/three.oiv" can be written
        ' into subfolders.
        Directory.CreateDirectory(Path.GetDirectoryName(full))
        Using zip = ZipFile.Open(full, ZipArchiveMode.Create)
            Using w As New StreamWriter(zip.CreateEntry("assembly.xml").Open())
                ' The single add maps the content file to Scripts under the same name, matching
                ' the content/ entry written next.
                w.Write("<package version=""2.1"" target=""Five"">" & vbLf & "    <content>" & vbLf & "        <add source=""" & content & """>Scripts\" & content & "</add>" & vbLf & "    </content>" & vbLf & "</package>" & vbLf)
            End Using
            ' The entry's text is its own name, which is enough to tell the packages apart.
            Using w As New StreamWriter(zip.CreateEntry("content/" & content).Open())
                w.Write(content)
            End Using
        End Using
        Return full
    End Function

    <Fact>
    Public Sub PackagesAddedOnceRemovedAfterYesAndCombinedIntoOne()
        Run(Sub(f)
                Dim one = MakeOiv("one.oiv", "one.txt")
                MakeOiv("zipped/three.oiv", "three.txt")
                ' packs.zip holds three.oiv at its root, so picking the zip must add the package
                ' inside it.
                ZipFile.CreateFromDirectory("zipped", "packs.zip")
                MakeOiv("folder/sub/two.oiv", "two.txt")
                f.tabControl.SelectedTab = f.tabCombineOIV
                Answer(Pick(one, Path.GetFullPath("packs.zip")))
                f.btAddPackage.PerformClick()
                ' Dropping "folder" finds sub/two.oiv two levels down, and one.oiv is dropped a
                ' second time; the next check shows it is not listed twice.
                Drop(f.listBoxPackagesToCombine, Path.GetFullPath("folder"), one)
                Dim names = Function() f.listBoxPackagesToCombine.Items.Cast(Of Object).Select(Function(p) Path.GetFileName(p.fileName)).ToArray()
                Assert.Equal({"one.oiv", "three.oiv", "two.oiv"}, names())
                Answer(Press("OK"))
                f.btCombinePackages.PerformClick()
                ' The first combine's results folder is removed, so the second combine leaves
                ' exactly one.
                Directory.Delete(Directory.GetDirectories(".", "* - Results *").Single(), True)
                f.listBoxPackagesToCombine.ClearSelected()
                ' Index 2 is two.oiv, the last of the three names.
                f.listBoxPackagesToCombine.SetSelected(2, True)
                ' There are two replies for two clicks: No refuses the first removal and keeps
                ' three items, and Yes confirms the second.
                Answer(Press("No"), Press("Yes"))
                f.btRemovePackage.PerformClick()
                Assert.Equal(3, names().Length)
                f.btRemovePackage.PerformClick()
                Assert.Equal({"one.oiv", "three.oiv"}, names())
                f.editTitle.Text = "Combined"
                Answer(Press("OK"))
                f.btCombinePackages.PerformClick()
                Dim package = ResultPackage()
                Assert.Contains("content/one_OIV/content/one.txt", package.Entries)
                Assert.Contains("content/three_OIV/content/three.txt", package.Entries)
                Assert.DoesNotContain("content/two_OIV/content/two.txt", package.Entries)
                Dim xml = XDocument.Parse(package.Xml)
                Assert.Equal("Combined", xml.Root...<name>.Value)
                ' Add sources follow the list order, one before three, and the removed two.oiv is
                ' gone.
                Assert.Equal({"one_OIV\content\one.txt", "three_OIV\content\three.txt"}, xml.Root...<add>.Select(Function(a) a.@source))
                f.listBoxPackagesToCombine.ClearSelected()
                f.listBoxPackagesToCombine.SetSelected(0, True)
                ' Yes confirms removing one.oiv, then Cancel dismisses the picker opened by Add,
                ' so nothing new joins the list.
                Answer(Press("Yes"), Press("Cancel"))
                f.btRemovePackage.PerformClick()
                f.btAddPackage.PerformClick()
                Assert.Equal({"three.oiv"}, names())
            End Sub)
    End Sub

    <Fact>
    Public Sub ArchivesAndPackagesOfTheSameNameAreEachCombined()
        Run(Sub(f)
                MakeOiv("a/pkg.oiv", "a.txt")
                MakeOiv("b/pkg.oiv", "b.txt")
                Directory.CreateDirectory("x")
                Directory.CreateDirectory("y")
                ZipFile.CreateFromDirectory("a", "x/packs.zip")
                ' Both archives are named packs.zip and both hold a pkg.oiv, so the names clash at
                ' both levels.
                ZipFile.CreateFromDirectory("b", "y/packs.zip")
                f.tabControl.SelectedTab = f.tabCombineOIV
                Drop(f.listBoxPackagesToCombine, Path.GetFullPath("x/packs.zip"), Path.GetFullPath("y/packs.zip"))
                Assert.Equal(2, f.listBoxPackagesToCombine.Items.Count)
                Answer(Press("OK"))
                f.btCombinePackages.PerformClick()
                Dim package = ResultPackage()
                Assert.Contains("content/pkg_OIV/content/a.txt", package.Entries)
                ' The second package of the same name gets _2 before _OIV, in drop order: pkg_OIV
                ' from x, then pkg_2_OIV from y.
                Assert.Contains("content/pkg_2_OIV/content/b.txt", package.Entries)
                Assert.Equal({"pkg_OIV\content\a.txt", "pkg_2_OIV\content\b.txt"}, XDocument.Parse(package.Xml).Root...<add>.Select(Function(a) a.@source))
            End Sub)
    End Sub

    <Fact>
    Public Sub CombineWithNoPackageOnlyWarns()
        Run(Sub(f)
                f.tabControl.SelectedTab = f.tabCombineOIV
                Answer(Press("OK"))
                f.btCombinePackages.PerformClick()
                ' With no package the OK reply only dismisses a warning, and no results folder is
                ' created.
                Assert.Empty(Directory.GetDirectories(".", "* - Results *"))
            End Sub)
    End Sub
End Class
