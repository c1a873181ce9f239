''' <summary>gsIeTabTitleChange: rules of the config file applied to the tabs the program sees.</summary>
Public Class RenameTests
    <Theory>
    <InlineData("1", "http://a.org/x", "http://a.org/x/y")>
    <InlineData("3", "a.org", "http://b.org/")>
    <InlineData("2", "http://a.org", "http://b.org/?http://a.org")>
    Sub EachMatchKind_RenamesMatchingTabOnly(ByVal strMatch As String, ByVal strUrl As String, ByVal strOtherUrl As String)
        Fresh()
        ' Each row pairs a match kind with a URL it fits and one it does not: 1 needs the whole
        ' URL, 2 its start, 3 any part of it.
        WriteRules(strUrl & "|" & strMatch & "|Page|Renamed| *")
        WriteTabs("1|http://a.org/x|Page one", "1|" & strOtherUrl & "|Page two")
        Using f As frmReplaceTabTitle = Open()
            ' The find text is replaced inside the title and the suffix is added, so "Page one"
            ' becomes "Renamed one *".
            Assert.Equal({"Renamed one *", "Page two"}, {Title(0), Title(1)})
        End Using
    End Sub

    <Fact>
    Sub FirstRuleWithFindTextInTitleWins()
        Fresh()
        ' The first rule is passed over because its find text is absent from the title, and the
        ' third never gets a turn.
        WriteRules("http://a|2|Absent|X|", "http://a|2|Page|First|", "http://a|2|Page|Second|")
        WriteTabs("1|http://a/1|Page", "1|http://a/2|Other")
        Using f As frmReplaceTabTitle = Open()
            Assert.Equal({"First", "Other"}, {Title(0), Title(1)})
        End Using
    End Sub

    <Fact>
    Sub RenamedTitle_IsNotRenamedAgain()
        Fresh()
        WriteRules("http://a|2|Foo|Foo Bar|", "http://b|2|Foo|Foo| (b)", "http://c|2|Google|G|", "http|2|Bar|Baz|")
        WriteTabs("1|http://a/|Foo", "1|http://b/|Foo", "1|http://c/|G search - Google")
        Using f As frmReplaceTabTitle = Open()
            For i As Integer = 0 To 1
                ' A second run on the renamed titles changes nothing, although the fourth rule's
                ' Bar is in "Foo Bar" and Foo is still in both titles.
                gsIeTabTitleChange(i)
            Next
            Assert.Equal({"Foo Bar", "Foo (b)", "G search - G"}, {Title(0), Title(1), Title(2)})
        End Using
    End Sub

    <Fact>
    Sub RuleRemovedWithApply_GivesPageTitleBack()
        Fresh()
        WriteRules("http://a|2|Page|Renamed|")
        WriteTabs("1|http://a/x|Page")
        Using f As frmReplaceTabTitle = Open()
            Assert.Equal("Renamed", Title(0))
            f.ListView1.Items(0).Selected = True
            f.btnRemove.PerformClick()
            ' Apply reloads the tab, and with no rule left its title is the page's own again.
            f.btnApply.PerformClick()
            Assert.Equal("Page", Title(0))
        End Using
    End Sub

    <Fact>
    Sub NavigatedTab_IsRenamedByRuleOfNewPage()
        Fresh()
        WriteRules("http://a|2|A|A1|", "http://b|2|B|B2|")
        WriteTabs("1|http://a/|A")
        Using f As frmReplaceTabTitle = Open()
            ' The same window and place with a new URL and title means the tab navigated, not a
            ' new tab, so the table keeps one entry.
            WriteTabs("1|http://b/|B page")
            gsSetIEObjTbl()
            Assert.Equal(0, gintLastIndexOf_IEz)
            Assert.Equal("B2 page", Title(0))
        End Using
    End Sub
End Class
