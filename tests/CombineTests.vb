Imports System.IO.Compression

Public Class CombineTests

    <Fact>
    Public Sub RarOfPackagesJoinsTheListAndIsCombined()
        Run(Sub(f)
                Dim rar = Path.GetFullPath("two packages.rar")
                File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "two packages.rar"), rar)
                f.tabControl.SelectedTab = f.tabCombineOIV
                Answer(Pick(rar))
                f.btAddPackage.PerformClick()
                Dim names = f.listBoxPackagesToCombine.Items.Cast(Of Object).Select(Function(p) Path.GetFileName(p.fileName)).ToList()
                Assert.Equal({"pkg one.oiv", "pkg two.oiv"}, names.OrderBy(Function(n) n))

                Answer(Press("OK"))
                f.btCombinePackages.PerformClick()
                Dim oiv = Directory.GetFiles(".", "*.oiv", SearchOption.AllDirectories).Single(Function(p) p.Contains(" - Results "))
                Using zip = ZipFile.OpenRead(oiv)
                    Dim entries = zip.Entries.Select(Function(e) e.FullName.Replace("\", "/")).ToList()
                    Assert.Contains("content/pkg one_OIV/content/one.txt", entries)
                    Assert.Contains("content/pkg two_OIV/content/two.txt", entries)
                    Dim xml = New StreamReader(zip.GetEntry("assembly.xml").Open()).ReadToEnd()
                    Assert.Contains("<add source=""pkg one_OIV\content\one.txt"">Scripts\one.txt</add>", xml)
                    Assert.Contains("<add source=""pkg two_OIV\content\two.txt"">Scripts\two.txt</add>", xml)
                End Using
            End Sub)
    End Sub
End Class
