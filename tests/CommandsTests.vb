''' <summary>
''' Exercises the form's command list: the sample picker, adding a command with its entity name,
''' editing the selected command in place, and removal after confirmation. Commands reads the list
''' back as the command text of each item, in list order. The editing test sends keystrokes through
''' Xdo and waits with Pump, because typing and focus changes have to go through the window system
''' to reach the form's handlers.
''' </summary>
Public Class CommandsTests

    Private Shared Function Commands(f As formMain) As String()
        ' Items are read late-bound, so each item only needs a command member.
        Return f.listBox_Commands.Items.Cast(Of Object).Select(Function(c) CStr(c.command)).ToArray()
    End Function

    <Fact>
    Public Sub EachSampleFillsTheNewCommandBox()
        Run(Sub(f)
                Dim marks = {"<add xpath=""/SMandatoryPacksData/Paths""", "<remove xpath=""/SMandatoryPacksData/Paths", ".ytyp</filename>", "<remove xpath=""/CDataFileMgr__ContentsOfDataFileXml", "<delete>#Entity#</delete>"}
                ' The five marks follow the samples' order in the combo box, indexes 0 to 4, and
                ' each sample still holds the #Entity# placeholder.
                For i = 0 To 4
                    f.cbCommandSamples.SelectedIndex = i
                    Assert.Contains(marks(i), f.editNewCommand.Text)
                    Assert.Contains("#Entity#", f.editNewCommand.Text)
                Next
            End Sub)
    End Sub

    <Fact>
    Public Sub AddCommandReplacesTheEntityWithTheNameAskedFor()
        Run(Sub(f)
                f.cbCommandSamples.SelectedIndex = 0
                ' The name typed in the dialog replaces #Entity#: sample 0 with mymod yields an
                ' Item of dlcpacks:/mymod/.
                Answer(Type("mymod"))
                f.btAddCommand.PerformClick()
                Assert.Contains("<Item>dlcpacks:/mymod/</Item>", Commands(f).Single())
                ' After adding, the new-command box is cleared and the new command is selected.
                Assert.Equal("", f.editNewCommand.Text)
                Assert.Equal(0, f.listBox_Commands.SelectedIndex)
            End Sub)
    End Sub

    <Fact>
    Public Sub EmptyBoxAddsNothingAndBlankEntityKeepsThePlaceholder()
        Run(Sub(f)
                ' A box holding only spaces adds no command.
                f.editNewCommand.Text = "  "
                f.btAddCommand.PerformClick()
                Assert.Empty(Commands(f))
                f.editNewCommand.Text = "<delete>#Entity#</delete>"
                ' A blank answer leaves #Entity# in the command as it was written.
                Answer(Type(" "))
                f.btAddCommand.PerformClick()
                Assert.Equal({"<delete>#Entity#</delete>"}, Commands(f))
            End Sub)
    End Sub

    <Fact>
    Public Sub EditedCommandIsKeptAfterAPauseOrOnLeavingTheBox()
        Run(Sub(f)
                For Each line In {"<delete>a</delete>", "<delete>b</delete>"}
                    f.editNewCommand.Text = line
                    f.btAddCommand.PerformClick()
                Next
                f.listBox_Commands.ClearSelected()
                f.listBox_Commands.SetSelected(0, True)
                ' Selecting a command loads its text into editCommand for editing.
                Assert.Equal("<delete>a</delete>", f.editCommand.Text)
                f.editCommand.Focus()
                f.editCommand.SelectAll()
                ' The test waits until the box has focus in the active form, so the typed keys
                ' reach it.
                Pump(Function() f.editCommand.Focused AndAlso Form.ActiveForm Is f)
                Xdo("type <delete>typed</delete>")
                ' The typed change reaches the list while focus stays in the box, once typing
                ' stops.
                Pump(Function() Commands(f)(0) = "<delete>typed</delete>")
                ' Text set directly is written back when focus moves to the list, and the check
                ' follows without any wait.
                f.editCommand.Text = "<delete>left</delete>"
                f.listBox_Commands.Focus()
                Assert.Equal({"<delete>left</delete>", "<delete>b</delete>"}, Commands(f))
            End Sub)
    End Sub

    <Fact>
    Public Sub RemoveSelectedCommandsOnlyAfterYes()
        Run(Sub(f)
                For Each line In {"<delete>a</delete>", "<delete>b</delete>", "<delete>c</delete>"}
                    f.editNewCommand.Text = line
                    f.btAddCommand.PerformClick()
                Next
                f.listBox_Commands.ClearSelected()
                f.listBox_Commands.SetSelected(1, True)
                f.listBox_Commands.SetSelected(2, True)
                ' Mono's ClearSelected leaves item 0 selected, as its CurrencyManager's Position.
                f.listBox_Commands.SetSelected(0, False)
                ' No keeps both selected commands, and the repeat with Yes removes b and c,
                ' leaving only a.
                Answer(Press("No"))
                f.btRemoveCommand.PerformClick()
                Assert.Equal(3, Commands(f).Length)
                Answer(Press("Yes"))
                f.btRemoveCommand.PerformClick()
                Assert.Equal({"<delete>a</delete>"}, Commands(f))
            End Sub)
    End Sub
End Class
