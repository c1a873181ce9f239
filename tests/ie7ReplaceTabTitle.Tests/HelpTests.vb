''' <summary>The Help menu: pages open in new IE windows, lines added to the IE_TABS file.</summary>
Public Class HelpTests
    <Fact>
    Sub Readme_And_OnlineHelp_OpenInNewIeWindows()
        Fresh()
        ' One window is already listed, so each page opened goes to a new window numbered one
        ' above the highest listed: the readme to window 2, online help to window 3.
        WriteTabs("1|http://a/|A")
        Using f As frmReplaceTabTitle = Open()
            f.mnuHelp_Readme.PerformClick()
            f.mnuHelp_OnlineHelp.PerformClick()
        End Using
        Dim lines As String() = File.ReadAllLines(TabsFile)
        ' The readme is a local file, so its title comes from its <title> element, trimmed.
        Assert.Equal("2" & vbTab & Application.StartupPath & "\readme.html" & vbTab & "ie7ReplaceTabTitle Readme", lines(1))
        ' This URL is no local file, so no title is read and the line ends with the TAB before an
        ' empty title.
        Assert.Equal("3" & vbTab & "http://help.vendor.example/software/ie7ReplaceTabTitle/help/" & vbTab, lines(2))
    End Sub

    <Fact>
    Sub About_ShowsDialogWithPicture_LinkOpensInIe()
        Fresh()
        Dim picture As Drawing.Image = Nothing
        Using f As frmReplaceTabTitle = Open()
            Answer(Sub(d)
                       picture = CType(d, frmAbout).PictureBox1.Image
                       ' A Label has no PerformClick, so its protected OnClick is called through
                       ' reflection to follow the link.
                       GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(CType(d, frmAbout).lblUrl, {EventArgs.Empty})
                       CType(d, frmAbout).btnOK.PerformClick()
                   End Sub)
            f.mnuHelp_About.PerformClick()
        End Using
        Assert.NotNull(picture)
        ' With no tab lines, DefaultIfEmpty(1) makes the new window number 1, and the file holds
        ' this line alone.
        Assert.Equal("1" & vbTab & "http://contoso.example/tools/" & vbTab, File.ReadAllLines(TabsFile).Single())
    End Sub
End Class
