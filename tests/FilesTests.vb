Public Class FilesTests

    <Fact>
    Public Sub CtrlASelectsEveryItemOfTheThreeLists()
        Run(Sub(f)
                Drop(f, MakeFile("mod\a.asi"), MakeFile("mod\b.dll"), MakeFile("mod\c.asi"))
                For Each line In {"<delete>a</delete>", "<delete>b</delete>"}
                    f.editNewCommand.Text = line
                    f.btAddCommand.PerformClick()
                Next
                Drop(f.listBoxPackagesToCombine, MakeFile("one.oiv"), MakeFile("two.oiv"))
                f.Activate()
                For Each list In {f.listBox_files, f.listBox_Commands, f.listBoxPackagesToCombine}
                    f.tabControl.SelectedTab = CType(list.Parent.Parent, TabPage)
                    list.Focus()
                    Pump(Function() list.Focused AndAlso Form.ActiveForm Is f)
                    Xdo("keydown Control_L key a")
                    Pump(Function() list.SelectedItems.Count = list.Items.Count, 3000)
                    Xdo("keyup Control_L")
                    Assert.True(list.Items.Count > 1)
                Next
            End Sub)
    End Sub
End Class
