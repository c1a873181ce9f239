''' <summary>The rules window's buttons, pressed as a user would; its dialogs answered from the test.</summary>
Public Class RulesWindowTests
    Private Shared Function Dialog(ByVal d As Form) As frmReplaceTabTitle2
        Return CType(d, frmReplaceTabTitle2)
    End Function

    ''' <summary>
    ''' Button texts are compared with the &amp; access-key markers removed, so "&amp;Yes" is found
    ''' as "Yes".
    ''' </summary>
    Private Shared Sub ClickButton(ByVal d As Form, ByVal strText As String)
        d.Controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = strText).PerformClick()
    End Sub

    Private Shared Function StateFile() As String
        Return Path.Combine(CnfDir(), "ie7RTT_State.ini")
    End Function

    <Fact>
    Sub Add_PrefilledFromFrontTab_CancelAddsNothing_BlankKeepsOpen_OkAdds()
        Fresh()
        WriteTabs("1|http://a/|A", "2|http://b/x|Hidden tab", "2|http://b/y|Front tab")
        Dim prefill As String = Nothing
        Dim stayedOpen As Boolean = True
        Using f As frmReplaceTabTitle = Open()
            ' Closing the dialog without OK adds no row.
            Answer(Sub(d) d.Close())
            f.btnAdd.PerformClick()
            Assert.Empty(f.ListView1.Items)
            Answer(Sub(d)
                       prefill = Dialog(d).txtURL.Text & "|" & Dialog(d).gfGetMatch() & "|" & Dialog(d).txtOld.Text
                       ' A blank URL and then an empty find text are each refused with the dialog
                       ' left open; only the third OK adds a row.
                       Dialog(d).txtURL.Text = " "
                       Dialog(d).btnOK.PerformClick()
                       Dialog(d).txtURL.Text = "http://b/"
                       Dialog(d).txtOld.Text = ""
                       Dialog(d).btnOK.PerformClick()
                       stayedOpen = stayedOpen And d.Visible
                       Dialog(d).txtOld.Text = "Front"
                       Dialog(d).txtNew.Text = "F"
                       Dialog(d).btnOK.PerformClick()
                   End Sub)
            f.btnAdd.PerformClick()
            Assert.Equal("http://b/y|P|Front tab", prefill)
            Assert.True(stayedOpen)
            ' A row reads URL, match letter, find text, replacement and suffix, and the row just
            ' added is selected.
            Assert.Equal({"http://b/|P|Front|F|"}, Rows(f))
            Assert.True(f.ListView1.Items(0).Selected)
        End Using
    End Sub

    <Fact>
    Sub Modify_PrefilledFromRow_OkChangesRow_DoubleClickModifies()
        Fresh()
        ' Match kinds 2 and 3 show in the dialog as P and S.
        WriteRules("http://a|2|A|A1|", "http://b|3|B|B1| s")
        Dim prefill As String = Nothing
        Using f As frmReplaceTabTitle = Open()
            f.ListView1.Items(1).Selected = True
            Answer(Sub(d)
                       prefill = Dialog(d).txtURL.Text & "|" & Dialog(d).gfGetMatch() & "|" & Dialog(d).txtOld.Text & "|" & Dialog(d).txtNew.Text & "|" & Dialog(d).txtSuffix.Text
                       Dialog(d).optMatchW.Checked = True
                       Dialog(d).txtNew.Text = "B2"
                       Dialog(d).btnOK.PerformClick()
                   End Sub)
            f.btnModify.PerformClick()
            Assert.Equal("http://b|S|B|B1| s", prefill)
            f.ListView1.Items(0).Selected = True
            Answer(Sub(d)
                       Dialog(d).txtSuffix.Text = " a"
                       Dialog(d).btnOK.PerformClick()
                   End Sub)
            ' A ListView has no public way to raise DoubleClick, so the protected OnDoubleClick is
            ' called through reflection; it modifies the selected first row.
            GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.ListView1, {EventArgs.Empty})
            Assert.Equal({"http://a|P|A|A1| a", "http://b|W|B|B2| s"}, Rows(f))
        End Using
    End Sub

    <Fact>
    Sub Remove_And_RemoveAllAfterYes()
        Fresh()
        WriteRules("http://a|2|A||", "http://b|2|B||", "http://c|2|C||")
        Using f As frmReplaceTabTitle = Open()
            f.ListView1.Items(1).Selected = True
            f.btnRemove.PerformClick()
            Assert.Equal({"http://a|P|A||", "http://c|P|C||"}, Rows(f))
            ' Remove All asks first: No keeps both rows, and Yes clears the list and disables the
            ' button.
            Answer(Sub(d) ClickButton(d, "No"))
            f.btnRemoveAll.PerformClick()
            Assert.Equal(2, f.ListView1.Items.Count)
            Answer(Sub(d) ClickButton(d, "Yes"))
            f.btnRemoveAll.PerformClick()
            Assert.Empty(f.ListView1.Items)
            Assert.False(f.btnRemoveAll.Enabled)
        End Using
    End Sub

    <Fact>
    Sub UpDown_MoveSelectedRule_ButtonsFollowSelection()
        Fresh()
        WriteRules("http://a|2|A||", "http://b|2|B||", "http://c|2|C||")
        Using f As frmReplaceTabTitle = Open()
            Assert.False(f.btnModify.Enabled Or f.btnRemove.Enabled Or f.btnUp.Enabled Or f.btnDown.Enabled Or f.btnApply.Enabled)
            f.ListView1.Items(2).Selected = True
            ' The bottom row can move up but not down.
            Assert.True(f.btnUp.Enabled And Not f.btnDown.Enabled)
            f.btnUp.PerformClick()
            Assert.True(f.ListView1.Items(1).Selected)
            ' The selection follows the moved row, and the changed order enables Apply; after up
            ' twice and down once the order is a, c, b.
            Assert.True(f.btnUp.Enabled And f.btnDown.Enabled And f.btnApply.Enabled)
            f.btnUp.PerformClick()
            Assert.True(f.ListView1.Items(0).Selected)
            Assert.False(f.btnUp.Enabled)
            f.btnDown.PerformClick()
            Assert.True(f.ListView1.Items(1).Selected)
            Assert.Equal({"http://a|P|A||", "http://c|P|C||", "http://b|P|B||"}, Rows(f))
        End Using
    End Sub

    <Fact>
    Sub Apply_RewritesConfig_ReloadsChangedTabs_DisablesApply()
        Fresh()
        WriteRules("http://a|2|Page|First|", "a/b|3|Page|Second| [s]", "http://z/|1|Q|R|")
        WriteTabs("1|http://a/b|Page")
        Using f As frmReplaceTabTitle = Open()
            Assert.Equal("First", Title(0))
            f.ListView1.Items(0).Selected = True
            ' Moving the first rule down puts the a/b rule ahead, and Apply renames the tab by it.
            f.btnDown.PerformClick()
            f.btnApply.PerformClick()
            Assert.Equal("Second [s]", Title(0))
            Assert.False(f.btnApply.Enabled)
        End Using
        ' Keys are numbered from 1 in list order, each text is wrapped in S and E, the match kind
        ' is stored as its digit, and Update lines are left out of the comparison.
        Assert.Equal({"[Management]", "Count=3", "[Replace]",
                      "URL1=a/b", "MATCH1=3", "OLD1=SPageE", "NEW1=SSecondE", "SUFFIX1=S [s]E",
                      "URL2=http://a", "MATCH2=2", "OLD2=SPageE", "NEW2=SFirstE", "SUFFIX2=SE",
                      "URL3=http://z/", "MATCH3=1", "OLD3=SQE", "NEW3=SRE", "SUFFIX3=SE"},
                     File.ReadAllLines(CnfFile()).Where(Function(l) Not l.StartsWith("Update=")))
    End Sub

    <Fact>
    Sub CancelAndExitCloseWithoutSaving_OkSavesAndCloses()
        Fresh()
        WriteRules("http://a|2|A||")
        Dim saved As String = File.ReadAllText(CnfFile())
        ' Each round removes the one rule; only OK writes the file, while Cancel and Exit close
        ' the window without saving the removal.
        For Each strClose As String In {"Cancel", "Exit", "OK"}
            Dim f As frmReplaceTabTitle = Open()
            f.ListView1.Items(0).Selected = True
            f.btnRemove.PerformClick()
            Select Case strClose
                Case "Cancel" : f.btnCancel.PerformClick()
                Case "Exit" : f.mnuFile_Exit.PerformClick()
                Case "OK" : f.btnOK.PerformClick()
            End Select
            Assert.True(f.IsDisposed)
            Assert.Equal(strClose = "OK", File.ReadAllText(CnfFile()) <> saved)
        Next
        ' The OK round saved the list with no rule left.
        Assert.Equal("0", ReadIniFile(RTT_CNF_FILE, "Management", "Count"))
        ' A save that fails is shown, and OK then leaves the window open.
        Dim g As frmReplaceTabTitle = Open()
        ' A directory in the config file's place makes the save fail.
        File.Delete(CnfFile())
        Directory.CreateDirectory(CnfFile())
        Dim strShown As String = Nothing
        Answer(Sub(d)
                   strShown = d.Text
                   d.Close()
               End Sub)
        g.btnOK.PerformClick()
        Assert.Equal("system error", strShown)
        Assert.False(g.IsDisposed)
        ' The window stayed open after the failed save, so the test closes it itself.
        g.Close()
    End Sub

    <Fact>
    Sub AlwaysOnTop_FollowsBox_SavedAndRestored()
        Fresh()
        Dim f As frmReplaceTabTitle = Open()
        ' On a fresh start the box is checked, so the window stays on top.
        Assert.True(f.TopMost)
        f.chkTopMost.Checked = False
        Assert.False(f.TopMost)
        f.Close()
        ' Closing saves the box's state, and the next window reads it back.
        Assert.Equal("0", ReadIniFile(StateFile(), "Settings", "chkMostTop"))
        Using g As frmReplaceTabTitle = Open()
            Assert.False(g.chkTopMost.Checked Or g.TopMost)
        End Using
    End Sub

    <Fact>
    Sub WindowPosition_SavedOnClose_RestoredInsideWorkingArea()
        Fresh()
        Dim wa As Drawing.Rectangle = Screen.PrimaryScreen.WorkingArea
        Dim f As frmReplaceTabTitle = Open()
        f.Location = New Drawing.Point(wa.Left + 40, wa.Top + 30)
        Dim intWidth As Integer = f.Width
        f.Close()
        ' Top and Left are saved relative to the working area, here 30 and 40, and the width as it
        ' is.
        Assert.Equal({"30", "40", CStr(intWidth)}, {"Top", "Left", "Width"}.Select(Function(k) ReadIniFile(StateFile(), "WindowSize", "ReplaceTT_" & k)))
        Using g As frmReplaceTabTitle = Open()
            Assert.Equal(New Drawing.Point(wa.Left + 40, wa.Top + 30), g.Location)
        End Using
        ' A saved top far below the screen is pulled back until the window's bottom meets the
        ' working area's bottom.
        WriteIniFile(StateFile(), "WindowSize", "ReplaceTT_Top", "5000")
        Using g As frmReplaceTabTitle = Open()
            Assert.Equal(wa.Bottom, g.Bottom)
        End Using
    End Sub
End Class
