''' <summary>modIe7Object's view of IE's windows and tabs, through the Internet Explorer stand-in.</summary>
Public Class IeTests
    <Fact>
    Sub SetIEObjTbl_ListsEveryTabOnce()
        Fresh()
        ' Window 1 has two tabs, at places 0 and 1, and window 2's tab is listed between them.
        WriteTabs("1|http://a/|A", "2|http://b/|B", "1|http://c/|C")
        gsSetIEObjTbl()
        ' The second pass finds each tab again by its window and place, so the table still holds
        ' three entries, indexes 0 to 2.
        gsSetIEObjTbl()
        Assert.Equal(2, gintLastIndexOf_IEz)
        Assert.Equal({"A", "B", "C"}, {Title(0), Title(1), Title(2)})
        ' The handle belongs to the window: tabs 0 and 2 of window 1 share &H40000100, and window
        ' 2's tab has &H40000200.
        Assert.Equal(gtypIEz(0).intMainIeHWND, gtypIEz(2).intMainIeHWND)
        Assert.NotEqual(gtypIEz(0).intMainIeHWND, gtypIEz(1).intMainIeHWND)
    End Sub

    <Fact>
    Sub TopIeObjIndex_ShownTabOfFrontWindow_ClosedTabDisabled()
        Fresh()
        ' Window 2 is in front because its first line comes last, and its last line, D at index 3,
        ' is the tab it shows.
        WriteTabs("1|http://a/|A", "2|http://b/|B", "2|http://c/|C", "2|http://d/|D")
        ' No tab of the front window has told its state: it is minimized and restored.
        Assert.Equal(3, gfGetTopIeObjIndex())
        ' D closes, so C is shown and says so.
        WriteTabs("1|http://a/|A", "2|http://b/|B", "2|http://c/|C")
        ' D's line is gone, so Sync quits it, and C, now last of window 2, is told state 3.
        gsSetIEObjTbl()
        Assert.False(gtypIEz(3).bolEnabled)
        Assert.Equal(3UI, gtypIEz(2).dwWindowStateFlags)
        Assert.Equal(2, gfGetTopIeObjIndex())
    End Sub

    <Fact>
    Sub RefreshUpdatedTab_ReloadsOnlyTabsOfQueuedPatterns()
        Fresh()
        WriteTabs("1|http://w.org/x|W", "1|http://w.org/x/y|W2", "1|http://s.org/p|S", "1|http://p.org/a|P", "1|http://q.org/?http://p.org|P2")
        gsSetIEObjTbl()
        For i As Integer = 0 To 4
            gtypIEz(i).ie.Document.title = "changed"
        Next
        gtypRefreshUpdatedTab = {New typeRefreshUpdatedTab With {.strUrl = "http://w.org/x", .strMatch = "W"},
                                 New typeRefreshUpdatedTab With {.strUrl = "s.org", .strMatch = "S"},
                                 New typeRefreshUpdatedTab With {.strUrl = "http://p.org", .strMatch = "P"}}
        glngLastIndexOf_RefreshUpdatedTab = 2
        gsRefreshUpdatedTab()
        Assert.Equal({"W", "changed", "S", "P", "changed"}, Enumerable.Range(0, 5).Select(AddressOf Title))
    End Sub

    <Fact>
    Sub Timer_FindsNewTabAndRenamesIt()
        Fresh()
        WriteRules("http://a|2|Page|Renamed|")
        WriteTabs("1|http://b/|B")
        Using f As frmReplaceTabTitle = Open()
            File.AppendAllText(TabsFile, "2" & vbTab & "http://a/" & vbTab & "Page" & vbLf)
            Dim t As Date = Now.AddSeconds(20)
            ' DoEvents lets the form's messages run while the test waits for the new line to be
            ' picked up, for at most 20 seconds.
            While gintLastIndexOf_IEz < 1 And Now < t
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            End While
            Assert.Equal("Renamed", Title(1))
        End Using
    End Sub
End Class
