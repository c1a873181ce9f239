''' <summary>
''' Checks that opening the main window shows a splash while it loads. It also checks that the
''' window creates its config folders, moves an older config file from the parent folder into the
''' config folder, applies the moved rules to an open tab, and lists saved rules with their match
''' codes mapped.
''' </summary>
Public Class StartTests
    <Fact>
    Sub Start_ShowsSplash_MakesFolders_MovesOlderConfigIn()
        Fresh()
        Dim parent As String = Path.GetDirectoryName(CnfDir())
        Directory.CreateDirectory(parent)
        File.WriteAllText(Path.Combine(parent, "ie7ReplaceTabTitle.ini"), "[Replace]" & vbLf & "URL1=http://a/" & vbLf & "OLD1=SAE" & vbLf & "NEW1=SBE" & vbLf & "[Management]" & vbLf & "Count=1" & vbLf)
        WriteTabs("1|http://a/|A")
        ' The splash is asked about while Load looks at the tabs.
        Dim splash As String = Nothing
        For Each ie As SHDocVw.InternetExplorer In CreateObject("Shell.Application").Windows
            AddHandler ie.TitleChange, Sub(t) splash = Application.OpenForms.OfType(Of frmStartUp)().Single().lblMsg.Text
        Next
        Using f As frmReplaceTabTitle = Open()
            Assert.Equal("Initializing...", splash)
            Assert.Empty(Application.OpenForms.OfType(Of frmStartUp)())
            Assert.True(Directory.Exists(Path.Combine(CnfDir(), "temp")))
            ' The program's path may use backslashes, so only RTT_CNF_FILE is normalised before
            ' comparing.
            Assert.Equal(CnfFile(), RTT_CNF_FILE.Replace("\", "/"))
            Assert.False(File.Exists(Path.Combine(parent, "ie7ReplaceTabTitle.ini")))
            Assert.Equal({"http://a/|P|A|B|"}, Rows(f))
            Assert.Equal("B", Title(0))
        End Using
    End Sub

    <Fact>
    Sub Load_ListsRulesWithMatchCodesMappedAndMarkersOff()
        Fresh()
        ' Match codes 1, 3, 2 and 9 are expected as W, S, P and P, so an unknown code falls back
        ' to P. Spaces inside the markers survive.
        WriteRules("http://w|1| a |b|", "s|3|c| d | e", "http://p|2|f||", "http://x|9|g|h|")
        Using f As frmReplaceTabTitle = Open()
            Assert.Equal({"http://w|W| a |b|", "s|S|c| d | e", "http://p|P|f||", "http://x|P|g|h|"}, Rows(f))
        End Using
    End Sub
End Class
