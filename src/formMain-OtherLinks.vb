Partial Public Class formMain

    ''' <summary>
    ''' Handles only the Patreon label's click. Process.Start is given a web address rather than a
    ''' program path, so which program opens it is left to the system.
    ''' </summary>
    Private Sub lnkPatreon_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkPatreon.LinkClicked
        System.Diagnostics.Process.Start("https://modder.example/support")
    End Sub


    ''' <summary>
    ''' One handler for all link labels, chosen by comparing window handles. A label not listed
    ''' below does nothing.
    ''' </summary>
    Private Sub linkGuide_LinkClicked_1(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles linkModsSetupGuide.LinkClicked, linkGameCrashFIx.LinkClicked, linkModsByMe.LinkClicked, linkAddPedsTool.LinkClicked, linkAddPropsTool.LinkClicked, linkModsSetupTool.LinkClicked, linkYoutube.LinkClicked, linkYoutubeBR.LinkClicked, linkFacebook.LinkClicked, linkTwitter.LinkClicked, linkInsta.LinkClicked, linkGuide.LinkClicked

        ' The cast to Control holds because every event in the Handles list comes from a
        ' LinkLabel. Reading Handle creates a label's window handle if none exists yet. Each label
        ' has its own handle, so at most one case matches. For example, a click on linkTwitter
        ' fails every earlier case and stops at the linkTwitter case.
        Select Case CType(sender, Control).Handle
            ' The order of these cases changes only how many comparisons run before the match, not
            ' which page opens.
            Case linkGuide.Handle
                System.Diagnostics.Process.Start("https://modder.example/videos/oiv-guide")
            Case linkGameCrashFIx.Handle
                System.Diagnostics.Process.Start("https://modder.example/blog/added-peds-limit-fix")
            Case linkModsSetupGuide.Handle
                System.Diagnostics.Process.Start("https://modder.example/videos/mods-setup-guide")
            Case linkModsByMe.Handle
                System.Diagnostics.Process.Start("https://modder.example/posts/mods")
            Case linkAddPedsTool.Handle
                System.Diagnostics.Process.Start("https://modder.example/posts/add-peds-tool")
            Case linkAddPropsTool.Handle
                System.Diagnostics.Process.Start("https://modder.example/posts/add-props-tool")
            Case linkModsSetupTool.Handle
                System.Diagnostics.Process.Start("https://modder.example/posts/mods-setup-tool")
            Case linkYoutube.Handle
                System.Diagnostics.Process.Start("https://modder.example/channel/videos")
            ' This label sits next to linkYoutube but opens a separate channel path, so the two
            ' are not interchangeable.
            Case linkYoutubeBR.Handle
                System.Diagnostics.Process.Start("https://modder.example/channel-br/videos")
            Case linkFacebook.Handle
                System.Diagnostics.Process.Start("https://modder.example/facebook")
            Case linkTwitter.Handle
                System.Diagnostics.Process.Start("https://modder.example/twitter")
            Case linkInsta.Handle
                System.Diagnostics.Process.Start("https://modder.example/instagram")
        End Select

    End Sub


End Class
