' Maintains a list of tab-title replacement rules, each made of a URL, a match mode, an old text,
' a new text and a suffix. The rules appear as five columns in ListView1 and are stored in
' numbered keys of RTT_CNF_FILE. Load sets up the file paths, loads the rules and the window
' position, and starts Timer1, which calls gsCheckNewIeNewTab at intervals. Add, Modify, Remove,
' the move buttons and Remove All change only the ListView, and each logs the URL and match pair
' it touches in the shared gtypRefreshUpdatedTab array. OK and Apply save the whole list through
' psSaveData, call gsRefreshUpdatedTab, and then clear that log. gintRtnForm carries the result of
' the editing dialog and of this form, with -1 meaning cancelled, and closing the form writes its
' placement and topmost setting to RTT_INI_FILE.
Option Explicit On
Imports VB = Microsoft.VisualBasic
Public Class frmReplaceTabTitle
    Private Sub frmReplaceTabTitle_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

    End Sub

    ''' <summary>
    ''' Persists the restored bounds and window state so the next Load can put the form back; errors
    ''' are ignored, so a failed write never blocks closing.
    ''' </summary>
    Private Sub frmReplaceTabTitle_FormClosed(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.FormClosedEventArgs) _
        Handles Me.FormClosed

        On Error Resume Next
        Dim lngRtnCode As Integer
        Dim typWindowsPlacement As WINDOWPLACEMENT
        ' GetWindowPlacement needs the Length member set to the structure size before the call.
        typWindowsPlacement.Length = VB.Len(typWindowsPlacement)
        ' rcNormalPosition is the restored rectangle, so a maximized or minimized form still saves
        ' its normal bounds; a zero return means the call failed, and no placement values are
        ' written.
        lngRtnCode = GetWindowPlacement(Me.Handle.ToInt32, typWindowsPlacement)

        If lngRtnCode <> 0 Then

            lngRtnCode = WriteIniFile(RTT_INI_FILE, _
                "WindowSize", "ReplaceTT_Top", _
                Format(typWindowsPlacement.rcNormalPosition.Top, "0"))

            lngRtnCode = WriteIniFile(RTT_INI_FILE, _
                "WindowSize", "ReplaceTT_Left", _
                Format(typWindowsPlacement.rcNormalPosition.Left, "0"))

            ' Width and height are derived from the rectangle edges; for example, Left 100 and
            ' Right 740 give a width of 640.
            lngRtnCode = WriteIniFile(RTT_INI_FILE, _
                "WindowSize", "ReplaceTT_Width", _
                Format(typWindowsPlacement.rcNormalPosition.Right - typWindowsPlacement.rcNormalPosition.Left, "0"))
            lngRtnCode = WriteIniFile(RTT_INI_FILE, _
                "WindowSize", "ReplaceTT_Height", _
                Format(typWindowsPlacement.rcNormalPosition.Bottom - typWindowsPlacement.rcNormalPosition.Top, "0"))
            ' Load reads back only Top and Left; width, height and state are stored alongside
            ' them.
            lngRtnCode = WriteIniFile(RTT_INI_FILE, _
                "WindowSize", "ReplaceTT_WindowState", _
                Format(CInt(Me.WindowState), "0"))
        End If
        ' The setting is stored as 1 or 0, and Load treats an absent value the same as 1.
        If Me.chkTopMost.CheckState = CheckState.Checked Then

            lngRtnCode = WriteIniFile(RTT_INI_FILE, _
                                        "Settings", "chkMostTop", "1")
        Else
            lngRtnCode = WriteIniFile(RTT_INI_FILE, _
                                        "Settings", "chkMostTop", "0")
        End If


    End Sub


    ''' <summary>
    ''' Order matters here: psInitialize sets the file paths that every later ReadIniFile relies on,
    ''' the splash appears before the slower setup, and the timer starts last, once the list and
    ''' buttons are ready.
    ''' </summary>
    Private Sub frmReplaceTabTitle_Load(ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles MyBase.Load

        Dim typFrmStartUp As New frmStartUp

        Call psInitialize()

        ' Show splash screen
        typFrmStartUp.Show(Me)
        ' Refresh paints the splash at once, because the rest of Load runs on the UI thread
        ' without yielding.
        typFrmStartUp.Refresh()

        Call gsInitIe7Object()
        Call gsSetIEObjTbl()

        Dim strRtnValues As String
        Dim intWork1 As Integer
        Dim intWork2 As Integer
        Dim strIndex As String

        ' Centre the form on the screen or ar the last remembered place

        strRtnValues = ReadIniFile(RTT_INI_FILE, _
            "WindowSize", "ReplaceTT_Top")

        If Trim(strRtnValues) <> "" Then

            ' The saved place stands; Mono would centre the form again after Load.
            Me.StartPosition = FormStartPosition.Manual
            ' The saved number is added to the working area origin, so a taskbar at the top or
            ' left shifts the restored position by the same amount.
            Me.Top = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Top + Val(strRtnValues)

            strRtnValues = ReadIniFile(RTT_INI_FILE, _
                "WindowSize", "ReplaceTT_Left")

            If Trim(strRtnValues) <> "" Then

                Me.Left = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Left + Val(strRtnValues)

            End If

        End If

        ' These four checks keep the form inside the primary working area. Top and left are fixed
        ' before bottom and right, so a form larger than the area ends up aligned to the bottom or
        ' right edge. For example, with an area top of 0, a height of 1040, a form height of 400
        ' and a saved top of 900, the sum 900 + 400 exceeds 1040, so Top becomes 640.
        If Me.Top < System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Top Then

            Me.Top = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Top

        End If

        If Me.Left < System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Left Then

            Me.Left = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Left

        End If

        If Me.Top + Me.Height > System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Top + System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height Then

            Me.Top = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Top + System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height - Me.Height

        End If

        If Me.Left + Me.Width > System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Left + System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width Then

            Me.Left = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Left + System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width - Me.Width

        End If


        ' Starts with no dialog result and an empty change log; because the index is -1,
        ' psBtnEnabled keeps Apply disabled until an edit is made.
        gintRtnForm = -1
        gtypRefreshUpdatedTab = Nothing
        glngLastIndexOf_RefreshUpdatedTab = -1



        ' Reset the list first from bottom to top

        If ListView1.Items.Count > 0 Then
            ' Removing from the last index down keeps the remaining indices valid while items are
            ' deleted.
            For intWork1 = ListView1.Items.Count - 1 To 0 Step -1
                Call ListView1.Items(intWork1).Remove()
            Next intWork1
        End If

        strRtnValues = ReadIniFile(RTT_CNF_FILE, _
            "Management", "Count")

        ' Rules are keyed from 1, so a Count of 3 reads URL1, URL2 and URL3 into rows 0, 1 and 2;
        ' a missing or non-numeric Count gives Val 0 and leaves the list empty.
        If Val(strRtnValues) > 0 Then

            intWork2 = Val(strRtnValues)
            For intWork1 = 0 To intWork2 - 1

                strIndex = Format(intWork1 + 1, "0")

                strRtnValues = ReadIniFile(RTT_CNF_FILE, _
                    "Replace", "URL" & strIndex)

                ' Because the list was just emptied, the new item sits at index intWork1, which
                ' the SubItems calls below depend on.
                ListView1.Items.Add(strRtnValues)

                strRtnValues = ReadIniFile(RTT_CNF_FILE, _
                    "Replace", "MATCH" & strIndex)

                ' Stored match codes become letters: 1 becomes W, 3 becomes S, and anything else,
                ' including 2 or an empty value, becomes P; psSaveData maps them back.
                Select Case strRtnValues

                    Case "1"

                        strRtnValues = "W"

                    Case "3"

                        strRtnValues = "S"

                    Case Else

                        strRtnValues = "P"


                End Select


                ListView1.Items(intWork1).SubItems.Add(strRtnValues)

                strRtnValues = ReadIniFile(RTT_CNF_FILE, _
                    "Replace", "OLD" & strIndex)

                ' psSaveData writes each text framed by S and E, and Load passes every such value
                ' through gfPullOutBothEnds before showing it.
                strRtnValues = gfPullOutBothEnds(strRtnValues)

                ListView1.Items(intWork1).SubItems.Add(strRtnValues)

                strRtnValues = ReadIniFile(RTT_CNF_FILE, _
                    "Replace", "NEW" & strIndex)

                strRtnValues = gfPullOutBothEnds(strRtnValues)

                ListView1.Items(intWork1).SubItems.Add(strRtnValues)

                strRtnValues = ReadIniFile(RTT_CNF_FILE, _
                    "Replace", "SUFFIX" & strIndex)

                strRtnValues = gfPullOutBothEnds(strRtnValues)

                ListView1.Items(intWork1).SubItems.Add(strRtnValues)

            Next intWork1

        End If

        ' Set check box for Always on Top

        strRtnValues = ReadIniFile(RTT_INI_FILE, _
                    "Settings", "chkMostTop")

        ' An empty value means no setting has been saved yet, so the first run defaults to always
        ' on top.
        If Trim(strRtnValues) = "" Or Val(strRtnValues) = 1 Then
            Me.chkTopMost.CheckState = CheckState.Checked
        Else
            Me.chkTopMost.CheckState = CheckState.Unchecked
        End If
        ' Setting CheckState raises CheckedChanged only when the state actually changes, so this
        ' explicit call applies TopMost in either case.
        Call psSetTopMost()


        Call psBtnEnabled()

        typFrmStartUp.Dispose()

        ' The counter is reset before the timer is enabled, so the first new-tab check comes a
        ' full period after Load.
        gintIEzCheckTimeCounter = 0
        Timer1.Enabled = True  ' start watching time-timer

    End Sub


    ''' <summary>
    ''' Builds the per-user data folders, moves older files into them when the new ones are missing,
    ''' and sets RTT_CNF_FILE, RTT_INI_FILE and RTT_TEMP_DIR. Under On Error Resume Next, any
    ''' failing step is skipped and the rest still runs.
    ''' </summary>
    Private Sub psInitialize()

        On Error Resume Next

        Dim strWork1 As String
        Dim strWork2 As String

        ' Create Config file and Log files or Copy these files from older version

        strWork1 = Environment.GetFolderPath( _
            Environment.SpecialFolder.LocalApplicationData)

        strWork1 = strWork1 & "\Galmetec Software"
        If Not My.Computer.FileSystem.DirectoryExists(strWork1) Then
            Call My.Computer.FileSystem.CreateDirectory(strWork1)
        End If

        ' This is the older location of the rules file, directly in the vendor folder, and it
        ' serves only as a migration source below.
        strWork2 = strWork1 & "\ie7ReplaceTabTitle.ini"

        strWork1 = strWork1 & "\ie7ReplaceTabTitle"
        If Not My.Computer.FileSystem.DirectoryExists(strWork1) Then
            Call My.Computer.FileSystem.CreateDirectory(strWork1)
        End If

        RTT_CNF_FILE = strWork1 & "\ie7ReplaceTabTitle.ini"
        RTT_INI_FILE = strWork1 & "\ie7RTT_State.ini"

        ' Migration happens only when the new rules file is absent, so an existing file is never
        ' overwritten by the older copy.
        If Not My.Computer.FileSystem.FileExists( _
                        RTT_CNF_FILE) Then
            If My.Computer.FileSystem.FileExists( _
                            strWork2) Then

                Call My.Computer.FileSystem.MoveFile(strWork2, _
                        RTT_CNF_FILE, True)
            End If
        End If

        ' A file beside the executable that carries the rules file's name is moved to become the
        ' state file, not the rules file.
        strWork2 = Application.StartupPath & "\ie7ReplaceTabTitle.ini"

        If Not My.Computer.FileSystem.FileExists( _
                        RTT_INI_FILE) Then

            If My.Computer.FileSystem.FileExists( _
                            strWork2) Then

                Call My.Computer.FileSystem.MoveFile(strWork2, _
                        RTT_INI_FILE, True)

            End If


        End If


        strWork1 = strWork1 & "\temp"
        If Not My.Computer.FileSystem.DirectoryExists(strWork1) Then
            Call My.Computer.FileSystem.CreateDirectory(strWork1)
        End If

        ' psSaveData writes its temporary file into this folder.
        RTT_TEMP_DIR = strWork1


    End Sub
    ''' <summary>
    ''' If psSaveData raises an error, control jumps to the end, so the refresh is skipped and the
    ''' form stays open with the edits still in the list.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        On Error GoTo Err_btnOK_Click

        Call psSaveData()

        ' Update tab since matching options were removed

        Call gsRefreshUpdatedTab()
        ' The change log is cleared after the refresh so that the next round of edits starts
        ' empty.
        gtypRefreshUpdatedTab = Nothing
        glngLastIndexOf_RefreshUpdatedTab = -1

        ' Sets the shared result to 0 for OK, whereas Cancel sets -1.
        gintRtnForm = 0
        Me.Close()

Err_btnOK_Click:
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        gintRtnForm = -1
        Me.Close()

    End Sub

    ''' <summary>
    ''' Prefills the editing dialog from the current tab of the topmost browser object, then appends
    ''' the accepted rule and logs it for refresh.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click

        ' Works with : frmReplaceTabTitle2

        On Error GoTo Err_btnAdd_Click

        Dim strTitle As String
        Dim strUrl As String
        Dim frmWork As frmReplaceTabTitle2
        Dim intTopIeObjIndex As Integer
        Dim intListViewIndex As Integer

        strUrl = ""
        strTitle = ""
        ' First attempt to fill in values from the top stack of IE7 object
        intTopIeObjIndex = gfGetTopIeObjIndex() ' get the topmost IE object
        ' Get the value from the current tab
        If intTopIeObjIndex >= 0 Then
            ' With a negative index this call is skipped, and strUrl and strTitle stay empty
            ' strings.
            Call gfGetIEzHtmlUrlAndTitle(intTopIeObjIndex, strUrl, strTitle)
        Else
            ' no more valid IE object, then do nothing
        End If

        ' From this point, errors are ignored line by line instead of ending the handler.
        On Error Resume Next

        frmWork = New frmReplaceTabTitle2

        ' Centre the form

        frmWork.Top = Me.Top + (Me.Height - frmWork.Height) / 2
        ' Centres the dialog on this form; for example, a Left of 200, a width of 800 and a dialog
        ' width of 400 give 200 + 200 = 400.
        frmWork.Left = Me.Left + (Me.Width - frmWork.Width) / 2
        frmWork.txtURL.Text = strUrl
        ' New rules default to the P match mode.
        frmWork.gsSetMatch("P")

        ' The current tab title becomes the old text to replace.
        frmWork.txtOld.Text = strTitle
        frmWork.txtNew.Text = ""   ' just in case user might not be populating this value
        frmWork.txtSuffix.Text = ""   ' just in case user might not be populating this value


        frmWork.ShowDialog()

        ' After ShowDialog, -1 means the dialog was dismissed without accepting. Any other value
        ' counts as accepted and is reset to -1, so the next dialog starts from the cancelled
        ' default.
        If gintRtnForm = -1 Then
            frmWork.Dispose()
            Exit Sub
        End If

        gintRtnForm = -1

        ' Load new value in Listview

        intListViewIndex = ListView1.Items.Count
        ' The new row's index equals the count taken before adding, so the SubItems lines below
        ' address that row.
        ListView1.Items.Add(frmWork.txtURL.Text.Trim)
        ListView1.Items(intListViewIndex).SubItems.Add(frmWork.gfGetMatch)
        ListView1.Items(intListViewIndex).SubItems.Add(frmWork.txtOld.Text)
        ListView1.Items(intListViewIndex).SubItems.Add(frmWork.txtNew.Text)
        ListView1.Items(intListViewIndex).SubItems.Add(frmWork.txtSuffix.Text)
        ' Selecting the row raises SelectedIndexChanged, which updates the buttons.
        ListView1.Items(intListViewIndex).Selected = True

        frmWork.Dispose()

        ' The rule is logged only after its row exists, because psAddtypReplaceTabTitle reads the
        ' URL and match from the ListView.
        Call psAddtypReplaceTabTitle(intListViewIndex)

        Call psBtnEnabled()

Err_btnAdd_Click:
    End Sub

    ''' <summary>
    ''' Edits the first selected row through the same dialog and logs the pattern both before and
    ''' after the change, so the refresh covers both the old and the new URL and match pair.
    ''' </summary>
    Private Sub btnModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnModify.Click

        ' Works with : frmReplaceTabTitle2

        On Error GoTo Err_btnModify_Click

        Dim intWork1 As Integer
        Dim frmWork As frmReplaceTabTitle2

        For intWork1 = 0 To ListView1.Items.Count - 1
            If ListView1.Items(intWork1).Selected Then
                Exit For
            End If
        Next intWork1
        ' When no row is selected, the loop ends with intWork1 equal to Count, and this check
        ' turns that into an exit.
        If intWork1 < 0 Or intWork1 > ListView1.Items.Count - 1 Then
            Exit Sub
        End If
        On Error Resume Next

        frmWork = New frmReplaceTabTitle2

        ' Centre the form

        frmWork.Top = Me.Top + (Me.Height - frmWork.Height) / 2
        frmWork.Left = Me.Left + (Me.Width - frmWork.Width) / 2
        ' The columns are 0 for the URL, 1 for the match letter, 2 for old, 3 for new and 4 for
        ' the suffix, the same layout that Load and psSaveData use.
        frmWork.txtURL.Text = ListView1.Items(intWork1).SubItems(0).Text
        frmWork.gsSetMatch(ListView1.Items(intWork1).SubItems(1).Text)
        frmWork.txtOld.Text = ListView1.Items(intWork1).SubItems(2).Text
        frmWork.txtNew.Text = ListView1.Items(intWork1).SubItems(3).Text
        frmWork.txtSuffix.Text = ListView1.Items(intWork1).SubItems(4).Text

        frmWork.ShowDialog()

        If gintRtnForm = -1 Then
            frmWork.Dispose()
            Exit Sub
        End If

        gintRtnForm = -1

        ' Logs the old URL and match before they are overwritten.
        Call psAddtypReplaceTabTitle(intWork1)

        ' Update value in Listview
        ListView1.Items(intWork1).SubItems(0).Text = frmWork.txtURL.Text.Trim
        ListView1.Items(intWork1).SubItems(1).Text = frmWork.gfGetMatch
        ListView1.Items(intWork1).SubItems(2).Text = frmWork.txtOld.Text
        ListView1.Items(intWork1).SubItems(3).Text = frmWork.txtNew.Text
        ListView1.Items(intWork1).SubItems(4).Text = frmWork.txtSuffix.Text

        frmWork.Dispose()

        ' Logs the new values; if the URL and match are unchanged, the duplicate check in
        ' psAddtypReplaceTabTitle skips them.
        Call psAddtypReplaceTabTitle(intWork1)

        Call psBtnEnabled()

Err_btnModify_Click:
    End Sub

    ''' <summary>
    ''' Logs the pattern of the first selected row before removing it, since the row is needed to
    ''' read the pattern, and removes only that row.
    ''' </summary>
    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click

        On Error GoTo Err_btnRemove_Click

        Dim intWork1 As Integer

        For intWork1 = 0 To ListView1.Items.Count - 1
            If ListView1.Items(intWork1).Selected Then

                Call psAddtypReplaceTabTitle(intWork1)

                ListView1.Items(intWork1).Remove()
                Exit For

            End If
        Next intWork1

        Call psBtnEnabled()

Err_btnRemove_Click:
    End Sub

    ''' <summary>
    ''' Moves the selected row up by swapping the text of every subitem with the row above, instead
    ''' of moving ListViewItem objects.
    ''' </summary>
    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click

        On Error GoTo Err_btnUp_Click

        Dim intWork1 As Integer
        Dim intWork2 As Integer
        Dim strWork1 As String

        For intWork1 = 0 To ListView1.Items.Count - 1
            If ListView1.Items(intWork1).Selected Then
                Exit For
            End If
        Next intWork1
        ' With no selection, the loop leaves intWork1 at Count.
        If intWork1 >= ListView1.Items.Count Then
            ' Not found then exit
            Exit Sub
        End If

        If intWork1 = 0 Then
            Exit Sub   ' no Move Up action when selected already reached the first item
        End If

        For intWork2 = 0 To ListView1.Items(intWork1).SubItems.Count - 1
            strWork1 = ListView1.Items(intWork1 - 1).SubItems(intWork2).Text
            ListView1.Items(intWork1 - 1).SubItems(intWork2).Text = ListView1.Items(intWork1).SubItems(intWork2).Text
            ListView1.Items(intWork1).SubItems(intWork2).Text = strWork1
        Next
        ' Moves the highlight so it follows the moved content.
        ListView1.Items(intWork1 - 1).Selected = True  ' Set this highlight
        ' Logs the pattern now at the upper position, which is the one that was moved.
        Call psAddtypReplaceTabTitle(intWork1 - 1)

        Call psBtnEnabled()
Err_btnUp_Click:
    End Sub

    ''' <summary>
    ''' Mirrors btnUp_Click but swaps with the row below, and the bottom row cannot move down.
    ''' </summary>
    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click

        On Error GoTo Err_btnDown_Click

        Dim intWork1 As Integer
        Dim intWork2 As Integer
        Dim strWork1 As String

        For intWork1 = 0 To ListView1.Items.Count - 1
            If ListView1.Items(intWork1).Selected Then
                Exit For
            End If
        Next intWork1
        If intWork1 >= ListView1.Items.Count Then
            ' Not found then exit
            Exit Sub
        End If

        If intWork1 = ListView1.Items.Count - 1 Then
            'no Move Down action when selected already reached the bottom item
            Exit Sub
        End If

        For intWork2 = 0 To ListView1.Items(intWork1).SubItems.Count - 1
            strWork1 = ListView1.Items(intWork1 + 1).SubItems(intWork2).Text
            ListView1.Items(intWork1 + 1).SubItems(intWork2).Text = ListView1.Items(intWork1).SubItems(intWork2).Text
            ListView1.Items(intWork1).SubItems(intWork2).Text = strWork1
        Next
        ListView1.Items(intWork1 + 1).Selected = True  ' Set this highlight
        Call psAddtypReplaceTabTitle(intWork1 + 1)

        Call psBtnEnabled()

Err_btnDown_Click:
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then logs and removes every row from the last to the first, so
    ''' indices stay valid during removal.
    ''' </summary>
    Private Sub btnRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveAll.Click

        On Error GoTo Err_btnRemoveAll_Click

        Dim intWork1 As Integer
        Dim intWork2 As Integer
        Dim strWork1 As String

        If ListView1.Items.Count <= 0 Then
            ' no item on the list 
            Exit Sub
        End If

        strWork1 = "Are you sure you want to remove all ?"
        ' MsgBox returns the button that was pressed; only No cancels the removal.
        intWork2 = MsgBox(strWork1, VB.MsgBoxStyle.YesNo Or _
                    VB.MsgBoxStyle.Question, "Confirm")
        If intWork2 = VB.MsgBoxResult.No Then
            Exit Sub
        End If

        For intWork1 = ListView1.Items.Count - 1 To 0 Step -1

            Call psAddtypReplaceTabTitle(intWork1)

            ListView1.Items(intWork1).Remove()
        Next intWork1

        Call psBtnEnabled()

Err_btnRemoveAll_Click:
    End Sub

    Private Sub ListView1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.Click

    End Sub

    ''' <summary>
    ''' Double-click reuses Modify, which exits when nothing is selected.
    ''' </summary>
    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick

        btnModify_Click(sender, e)

    End Sub


    Private Sub ListView1_MouseClick(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseClick

    End Sub

    ''' <summary>
    ''' Keeps Up, Down, Modify and Remove in step with the selection.
    ''' </summary>
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object,
ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

        Call psBtnEnabled()

    End Sub

    ''' <summary>
    ''' Sets the button states from the change log and the first selected row; Apply is enabled only
    ''' while pattern changes are logged.
    ''' </summary>
    Private Sub psBtnEnabled()

        On Error GoTo Err_psBtnEnabled

        If glngLastIndexOf_RefreshUpdatedTab = -1 Then
            btnApply.Enabled = False
        Else
            btnApply.Enabled = True
        End If


        If ListView1.Items.Count > 0 Then
            btnRemoveAll.Enabled = True
        Else
            btnRemoveAll.Enabled = False
        End If

        Dim intWork1 As Integer

        For intWork1 = 0 To ListView1.Items.Count - 1
            If ListView1.Items(intWork1).Selected Then
                Exit For
            End If
        Next intWork1
        If intWork1 >= ListView1.Items.Count Then
            ' No selection
            btnModify.Enabled = False

            btnRemove.Enabled = False
            btnDown.Enabled = False
            btnUp.Enabled = False

            Exit Sub
        End If

        btnModify.Enabled = True

        btnRemove.Enabled = True
        ' For example, with 3 rows and row 2 selected, Down is disabled and Up is enabled; with
        ' row 0 selected, Up is disabled instead.
        If intWork1 = ListView1.Items.Count - 1 Then
            btnDown.Enabled = False
        Else
            btnDown.Enabled = True
        End If

        If intWork1 = 0 Then
            btnUp.Enabled = False
        Else
            btnUp.Enabled = True
        End If

Err_psBtnEnabled:
    End Sub
    ''' <summary>
    ''' Appends the URL and match of a row to the shared change log unless that exact pair is
    ''' already present; an index of -1 marks an empty log, whose array may be Nothing.
    ''' </summary>
    Private Sub psAddtypReplaceTabTitle(ByVal intListView1_Items_Index As Integer)

        On Error GoTo Err_psAddtypReplaceTabTitle

        ' Out-of-range indices are ignored, so callers can pass an index without checking it
        ' first.
        If intListView1_Items_Index < 0 Then
            Exit Sub  ' invalid index
        End If

        If intListView1_Items_Index >= ListView1.Items.Count Then
            Exit Sub  ' invalid index
        End If

        Dim intWork1 As Integer
        Dim strUrl As String
        Dim strMatch As String

        strUrl = ListView1.Items(intListView1_Items_Index).SubItems(0).Text
        strMatch = ListView1.Items(intListView1_Items_Index).SubItems(1).Text


        ' With an empty log the upper bound is -1 and the loop does not run, so intWork1 stays 0;
        ' since 0 is greater than -1, the check below lets the pair be added.
        For intWork1 = 0 To glngLastIndexOf_RefreshUpdatedTab
            ' Entries match only when both the URL and the match letter are equal, so the same URL
            ' with a different match becomes a separate entry.
            If gtypRefreshUpdatedTab(intWork1).strUrl = strUrl And _
                gtypRefreshUpdatedTab(intWork1).strMatch = strMatch Then
                Exit For
            End If
        Next intWork1
        If intWork1 <= glngLastIndexOf_RefreshUpdatedTab Then
            ' such pattern has already been processed before
            Exit Sub
        End If

        ' This newly found pattern is added to the array
        glngLastIndexOf_RefreshUpdatedTab = glngLastIndexOf_RefreshUpdatedTab + 1
        ' ReDim Preserve grows the array by one, creating it when it is Nothing, and keeps the
        ' earlier entries.
        ReDim Preserve gtypRefreshUpdatedTab(glngLastIndexOf_RefreshUpdatedTab)

        With gtypRefreshUpdatedTab(glngLastIndexOf_RefreshUpdatedTab)
            .strUrl = strUrl
            .strMatch = strMatch
        End With

Err_psAddtypReplaceTabTitle:

    End Sub
    ''' <summary>
    ''' Writes all rows to a temp file, then moves it over RTT_CNF_FILE. Any error jumps past the
    ''' move, leaving the config as it was, is shown, and goes on to the caller.
    ''' </summary>
    Private Sub psSaveData()
        On Error GoTo err_psSaveData

        Dim intWork1 As Integer
        Dim intWork2 As Integer
        Dim lngRtnValues As Integer
        Dim strWork1 As String
        Dim strWork2 As String
        Dim strTempFile As String

        strTempFile = RTT_TEMP_DIR & "\" & "ie7ReplaceTabTitle.tmp"


        ' Deleting a leftover temp file stops keys from an earlier, larger save from surviving in
        ' the new config; for example, URL5 would otherwise remain after the list shrank to 4
        ' rows.
        If My.Computer.FileSystem.FileExists(strTempFile) Then
            Call My.Computer.FileSystem.DeleteFile(strTempFile)
        End If


        ' Write update time

        intWork2 = GetTickCount()

        ' GetTickCount gives milliseconds since the system started, and that count is written as
        ' the Update stamp.
        lngRtnValues = WriteIniFile(strTempFile, _
            "Management", "Update", Format(intWork2, "0"))

        ' Write counter

        lngRtnValues = WriteIniFile(strTempFile, _
            "Management", "Count", Format(ListView1.Items.Count, "0"))

        ' Delete then Write Replacement patterns

        lngRtnValues = WriteIniFile(strTempFile, _
            "Replace", Nothing, Nothing)

        ' Keys are numbered from 1, matching what Load reads.
        For intWork1 = 0 To ListView1.Items.Count - 1

            strWork1 = Format(intWork1 + 1, "0")
            lngRtnValues = WriteIniFile(strTempFile, _
                "Replace", "URL" & strWork1, _
                ListView1.Items(intWork1).SubItems(0).Text)

            strWork2 = ListView1.Items(intWork1).SubItems(1).Text

            ' Letters go back to stored codes after trimming: W becomes 1, S becomes 3, and
            ' anything else becomes 2.
            Select Case Trim(strWork2)

                Case "W"
                    strWork2 = "1"

                Case "S"
                    strWork2 = "3"

                Case Else
                    strWork2 = "2"

            End Select
            lngRtnValues = WriteIniFile(strTempFile, _
                        "Replace", "MATCH" & strWork1, _
                        strWork2)


            ' Texts are framed with S and E, so an empty text is stored as SE rather than as an
            ' empty value.
            lngRtnValues = WriteIniFile(strTempFile, _
                "Replace", "OLD" & strWork1, "S" & _
                ListView1.Items(intWork1).SubItems(2).Text & "E")

            lngRtnValues = WriteIniFile(strTempFile, _
                "Replace", "NEW" & strWork1, "S" & _
                ListView1.Items(intWork1).SubItems(3).Text & "E")

            lngRtnValues = WriteIniFile(strTempFile, _
                "Replace", "SUFFIX" & strWork1, "S" & _
                ListView1.Items(intWork1).SubItems(4).Text & "E")
        Next intWork1

        ' The move overwrites RTT_CNF_FILE only after every row has been written.
        If My.Computer.FileSystem.FileExists(strTempFile) Then
            Call My.Computer.FileSystem.MoveFile(strTempFile, _
                    RTT_CNF_FILE, True)
        End If

        Exit Sub
Err_psSaveData:
        MsgBox("psSaveData(): " & Err.Description, MsgBoxStyle.OkOnly, "system error")
        ' Re-raising passes the error on to the caller after the message, so OK and Apply skip
        ' their refresh.
        Err.Raise(Err.Number, , Err.Description)
    End Sub

    ''' <summary>
    ''' Saves and refreshes like OK but keeps the form open; on error the change log is kept, so
    ''' Apply stays enabled.
    ''' </summary>
    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click

        On Error GoTo Err_btnApply_Click

        ' The wait cursor covers both the save and the refresh, and it is restored on the normal
        ' path and on the error path.
        Cursor.Current = Cursors.WaitCursor

        Call psSaveData()

        Call gsRefreshUpdatedTab()
        gtypRefreshUpdatedTab = Nothing
        glngLastIndexOf_RefreshUpdatedTab = -1

        Call psBtnEnabled()

        Cursor.Current = Cursors.Default

        Exit Sub
Err_btnApply_Click:

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Each tick adds Timer1's Interval in milliseconds to a running total; once the total passes
    ''' 8000, gsCheckNewIeNewTab runs and the total restarts. For example, with an Interval of 1000,
    ''' the ninth tick reaches 9000 and triggers the check.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        On Error Resume Next

        gintIEzCheckTimeCounter = gintIEzCheckTimeCounter + Timer1.Interval

        If gintIEzCheckTimeCounter > 8000 Then

            gintIEzCheckTimeCounter = 0

            ' check newTab or newIE normally is always on

            Call gsCheckNewIeNewTab()

        End If

    End Sub

    Private Sub mnuHelp_About_Click(ByVal sender As System.Object, ByVal e As _
        System.EventArgs) Handles mnuHelp_About.Click

        ' Shows frmAbout modally through its default instance.
        frmAbout.ShowDialog()


    End Sub

    Private Sub mnuFile_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFile_Exit.Click
        ' Closing runs FormClosed, which saves the placement and settings, while gintRtnForm keeps
        ' its current value.
        Me.Close()
    End Sub

    Private Sub mnuHelp_Readme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp_Readme.Click
        Dim strUrl As String

        ' The readme path is built from the folder the executable started from.
        strUrl = Application.StartupPath & "\readme.html"
        Call gsOpenUrlOnNewIE(strUrl)

    End Sub

    Private Sub mnuHelp_OnlineHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp_OnlineHelp.Click
        Dim strUrl As String

        ' Online help opens through the same helper that opens the readme.
        strUrl = "http://help.vendor.example/software/ie7ReplaceTabTitle/help/"
        Call gsOpenUrlOnNewIE(strUrl)

    End Sub

    Private Sub chkTopMost_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTopMost.CheckedChanged


        Call psSetTopMost()
    End Sub

    ''' <summary>
    ''' Applies the check box to the form's TopMost property; both Load and the CheckedChanged
    ''' handler call it.
    ''' </summary>
    Private Sub psSetTopMost()
        If chkTopMost.CheckState = CheckState.Checked Then

            Me.TopMost = True
        Else
            Me.TopMost = False
        End If

    End Sub
End Class
