Public Class StartTests

    <Fact>
    Public Sub StartLoadsSavedDetailsAndWritesTempDetails()
        Run(Sub(f)
                Assert.Matches("^Mods Setup OIV Generator Tool \(v[0-9.]+\)$", f.Text)
                Assert.Equal("Saved title", f.editTitle.Text)
                Assert.Equal("line one" & vbNewLine & "line two", f.editLargeDescription.Text)
                Assert.Contains("|editTitle|Saved title###end###", File.ReadAllText("temp_oivDetails.txt"))
            End Sub,
            Sub() File.WriteAllLines("savedInfo.txt", {"|editTitle|Saved title###end###", "|editLargeDescription|line one", "line two###end###"}))
    End Sub
End Class
