''' <summary>
''' Checks that starting the main window restores text, colour and check-box values from
''' savedInfo.txt and writes temp_oivDetails.txt; each test writes savedInfo.txt in Run's prepare
''' step, before the window shows.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartLoadsSavedDetailsAndWritesTempDetails()
        Run(Sub(f)
                ' Run waits for the (v in the title before calling this body.
                Assert.Matches("^Mods Setup OIV Generator Tool \(v[0-9.]+\)$", f.Text)
                Assert.Equal("Saved title", f.editTitle.Text)
                ' A value runs across file lines until ###end###, joined with line breaks.
                Assert.Equal("line one" & vbNewLine & "line two", f.editLargeDescription.Text)
                Assert.Contains("|editTitle|Saved title###end###", File.ReadAllText("temp_oivDetails.txt"))
            End Sub,
            Sub() File.WriteAllLines("savedInfo.txt", {"|editTitle|Saved title###end###", "|editLargeDescription|line one", "line two###end###"}))
    End Sub

    <Fact>
    Public Sub SavedMultiLineValuesColoursAndBoxesAreLoaded()
        Run(Sub(f)
                ' A | inside a value stays part of it.
                Assert.Equal("a" & vbNewLine & "b|c" & vbNewLine & "d", f.editLargeDescription.Text)
                Assert.Equal("next", f.editDescription.Text)
                Assert.Equal(Color.FromArgb(12, 34, 56).ToArgb(), f.btOIVTitleBackgColor.BackColor.ToArgb())
                ' The two-part saved value 1:2 is expected to leave SteelBlue.
                Assert.Equal(Color.SteelBlue.ToArgb(), f.btOIVImageBackGColor.BackColor.ToArgb())
                ' A saved 1 checks a box and 0 unchecks it.
                Assert.True(f.chkBoxOIVBlackTextColor.Checked)
                Assert.False(f.chkSimplifyPaths.Checked)
            End Sub,
            Sub() File.WriteAllLines("savedInfo.txt", {"|editLargeDescription|a", "b|c", "d###end###", "|editDescription|next###end###",
                                                       "###button###btOIVTitleBackgColor|12:34:56", "###button###btOIVImageBackGColor|1:2",
                                                       "###checkBOX###chkBoxOIVBlackTextColor|1", "###checkBOX###chkSimplifyPaths|0"}))
    End Sub
End Class
