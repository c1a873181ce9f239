' Tracks the visible Internet Explorer objects listed by Shell.Application in the table gtypIEz,
' one slot each, with a flag telling whether the object is still present. gsSetIEObjTbl refreshes
' the table with a mark-and-sweep pass: it appends new objects, each wrapped in a clsIeEvent that
' holds its slot index, and disables vanished ones rather than removing them, so indexes stay
' stable. gsIeTabWindowStateChanged, gsIeTabQuit and gsIeTabTitleChange each take such an index
' and update one slot. gfGetTopIeHwnd enumerates windows by title suffix into module-level fields
' that the getter functions read, so those getters are current only after it runs.
' gfGetTopIeObjIndex, gsIeTabTitleChange and gsRefreshUpdatedTab build on this to find the shown
' tab, rename tabs and refresh tabs by URL rules.
Imports SHDocVw
Module modIe7Object

    ''' <summary>
    ''' One slot per IE object. intMainIeHWND is the frame window handle shared by all tabs of that
    ''' frame. dwWindowStateFlags is the last state stored by gsIeTabWindowStateChanged, and it is 0
    ''' until a state is reported. bolEnabled says whether the object is still present. intFlag is a
    ''' mark used only during the sweep in gsSetIEObjTbl.
    ''' </summary>
    Public Structure typeIEz
        Dim intMainIeHWND As Integer
        Dim ie As SHDocVw.InternetExplorer
        Dim dwWindowStateFlags As UInteger
        Dim bolEnabled As Boolean
        Dim intFlag As Integer
    End Structure

    ''' <summary>
    ''' Handle and title of each top-level window whose title ends with the IE suffix.
    ''' EnumerateWindows fills it with the suffix removed.
    ''' </summary>
    Structure typeIEWindowsByEnum
        Dim intHWND As Integer
        Dim strWindowTittle As String
    End Structure

    ''' <summary>
    ''' Refresh rule for gsRefreshUpdatedTab. strMatch "W" means the whole URL must be equal, "S"
    ''' means strUrl may occur anywhere in the URL, and any other value means the URL must start
    ''' with strUrl.
    ''' </summary>
    Structure typeRefreshUpdatedTab
        Dim strUrl As String
        Dim strMatch As String
    End Structure

    Public Const navOpenInNewTab As Short = 2048 ' Requests that the URL be opened in a new tab.
    Public Const navOpenInBackgroundTab As Short = 4096

    ''' <summary>
    ''' The table only grows by appending, and slots are disabled but never removed, so an index
    ''' stored in a clsIeEvent stays valid. gintLastIndexOf_IEz is -1 when the table is empty.
    ''' </summary>
    Public gtypIEz() As typeIEz
    Public gintLastIndexOf_IEz As Integer

    ''' <summary>
    ''' Results of the last gfGetTopIeHwnd run. They are reset at its start and read through the gf
    ''' getter functions.
    ''' </summary>
    Dim pintIeTopHwnd As Integer
    Dim pintTopIeCurrentTabHwnd As Integer
    Dim pintTopIeChildNums As Integer
    Dim pstrIeTopWindowTittle As String
    Dim pstrTopIeCurrentTabWindowTittle As String

    Public gtypIEWindowsByEnum() As typeIEWindowsByEnum
    Public gintLastIndexOf_IEWBE As Integer
    Public gintIEzCheckTimeCounter As Integer

    ''' <summary>
    ''' Rules read by gsRefreshUpdatedTab. Its loop runs from 0 to
    ''' glngLastIndexOf_RefreshUpdatedTab, so that value must be the last valid index.
    ''' </summary>
    Public gtypRefreshUpdatedTab() As typeRefreshUpdatedTab
    Public glngLastIndexOf_RefreshUpdatedTab As Integer

    ''' <summary>
    ''' Call this before the first gsSetIEObjTbl. It sets the last indexes to -1 instead of the
    ''' default 0, which would make the loops read element 0 of an empty array.
    ''' </summary>
    Public Sub gsInitIe7Object()
        gtypIEz = Nothing
        gintLastIndexOf_IEz = -1
        pintIeTopHwnd = 0
        pintTopIeCurrentTabHwnd = 0
        pintTopIeChildNums = 0
        pstrIeTopWindowTittle = ""
        pstrTopIeCurrentTabWindowTittle = ""
        gtypIEWindowsByEnum = Nothing
        gintLastIndexOf_IEWBE = -1
    End Sub

    ''' <summary>
    ''' Refreshes the table by mark and sweep: all slots are unmarked, each visible iexplore.exe
    ''' object is either matched to an enabled slot and marked or appended as a new marked slot, and
    ''' unmarked slots are then disabled. The shell's window list can also hold non-IE windows,
    ''' hence the file-name filter.
    ''' </summary>
    Public Sub gsSetIEObjTbl()
        gintIEzCheckTimeCounter = 0
        On Error GoTo errL
        Dim intIndex1 As Integer
        Dim ie As SHDocVw.InternetExplorer
        Dim lngEndTickCount As Integer
        Dim lngStartTickCount As Integer = GetTickCount()
        Dim colWindowList As Object
        Dim objShellWindows As Object
        Dim strLowCaseFileNameOnly As String
        Dim clsIeEventz As clsIeEvent
        ' Clear every mark first, so a slot keeps 0 only if its object is not found again below.
        For intIndex1 = 0 To gintLastIndexOf_IEz
            gtypIEz(intIndex1).intFlag = 0
        Next
        objShellWindows = CreateObject("Shell.Application")
        colWindowList = objShellWindows.Windows
        For Each ie In colWindowList
            ' FullName is the path of the host executable, so a path ending in \IEXPLORE.EXE gives
            ' IEXPLORE.EXE, which LCase then matches.
            strLowCaseFileNameOnly = System.IO.Path.GetFileName(ie.FullName)
            If LCase(Trim$(strLowCaseFileNameOnly)) = "iexplore.exe" And ie.Visible Then
                For intIndex1 = 0 To gintLastIndexOf_IEz ' 搜尋一下有否已在 gtypIEz
                    If gtypIEz(intIndex1).bolEnabled Then
                        ' Matching is by object reference and only against enabled slots, so a
                        ' disabled slot is never revived; a returning object gets a new slot.
                        If gtypIEz(intIndex1).ie Is ie Then
                            gtypIEz(intIndex1).intFlag = 1
                            Exit For
                        End If
                    End If
                Next
                ' Example: with slots 0 to 2 and no match, the loop ends with intIndex1 at 3,
                ' which is greater than 2.
                If intIndex1 > gintLastIndexOf_IEz Then ' 即表示 gtypIEz() 找不到該 ie, this ie is a new loaded one, we put it into gtypIEz()
                    clsIeEventz = New clsIeEvent
                    clsIeEventz.IE = ie
                    gintLastIndexOf_IEz = gintLastIndexOf_IEz + 1
                    ' The new slot is filled completely before gsIeTabTitleChange runs, because
                    ' that routine returns early unless the index is in range and bolEnabled is
                    ' set.
                    ReDim Preserve gtypIEz(gintLastIndexOf_IEz)
                    clsIeEventz.gintIndexOf_IEz = gintLastIndexOf_IEz
                    gtypIEz(gintLastIndexOf_IEz).intMainIeHWND = ie.HWND ' this is a valid ie
                    gtypIEz(gintLastIndexOf_IEz).ie = ie
                    gtypIEz(gintLastIndexOf_IEz).dwWindowStateFlags = 0
                    gtypIEz(gintLastIndexOf_IEz).bolEnabled = True
                    gtypIEz(gintLastIndexOf_IEz).intFlag = 1
                    gsIeTabTitleChange(gintLastIndexOf_IEz)
                End If
            End If
        Next
        ' Sweep: any slot still unmarked was not listed by the shell this pass and is disabled.
        For intIndex1 = 0 To gintLastIndexOf_IEz
            If gtypIEz(intIndex1).intFlag = 0 Then
                gtypIEz(intIndex1).bolEnabled = False
            End If
        Next
        lngEndTickCount = GetTickCount()
        Console.WriteLine("gsSetIEObjTbl():: " & Format$(lngEndTickCount - lngStartTickCount, "0") & " msec")
        Exit Sub
' An error here also skips the disable sweep, so slots whose objects vanished stay enabled until a
' later pass completes.
errL:
        Console.WriteLine("gsSetIEObjTbl():: " & Err.Description)
    End Sub

    ' Store the window state flags reported by an IE tab, so that gfGetTopIeObjIndex()
    ' can find the index of the tab currently shown in the top IE window.
    ' 当有一頁IE Closed時候，須自動設置時IE Top Tab 使 gfGetTopIeObjIndex() 正確地傳回該一頁的Index
    Public Sub gsIeTabWindowStateChanged(IE As InternetExplorer _
                                         , dwWindowStateFlags As UInteger _
                                         , intIndexOf_IEz As Integer)
        If intIndexOf_IEz < 0 Or intIndexOf_IEz > gintLastIndexOf_IEz Then ' 指定的Ie Z Index 不存在
            Exit Sub ' 有可能是User所Open的Ie
        End If
        If Not gtypIEz(intIndexOf_IEz).bolEnabled Then ' If this .bolEnabled=false then Exit sub
            Exit Sub
        End If
        gtypIEz(intIndexOf_IEz).dwWindowStateFlags = dwWindowStateFlags
    End Sub

    ''' <summary>
    ''' Disables the slot without removing it, so other indexes stay valid; the top-window lookups
    ''' then ignore it.
    ''' </summary>
    Public Sub gsIeTabQuit(IE As InternetExplorer _
                           , intIndexOf_IEz As Integer)
        If intIndexOf_IEz < 0 Or intIndexOf_IEz > gintLastIndexOf_IEz Then ' 指定的Ie Z Index 不存在
            Exit Sub ' 有可能是User所Open的Ie
        End If
        gtypIEz(intIndexOf_IEz).bolEnabled = False
    End Sub

    ''' <summary>
    ''' Resets the shared results, then lets EnumWindows pick the first non-minimized IE frame that
    ''' is also an enabled gtypIEz slot. If one is found, its descendants are enumerated to count
    ''' tabs and find the visible one. Returns 0 when no frame qualifies.
    ''' </summary>
    Public Function gfGetTopIeHwnd() As Integer
        pintIeTopHwnd = 0
        pintTopIeCurrentTabHwnd = 0
        pintTopIeChildNums = 0
        pstrIeTopWindowTittle = ""
        pstrTopIeCurrentTabWindowTittle = ""
        gtypIEWindowsByEnum = Nothing
        gintLastIndexOf_IEWBE = -1
        EnumWindows(AddressOf EnumerateWindows, 0)
        If pintIeTopHwnd <> 0 Then
            EnumChildWindows(CType(pintIeTopHwnd, System.IntPtr), AddressOf EnumerateChildWindows, 0)
        End If
        If pintTopIeCurrentTabHwnd <> 0 Then
        End If
        Return pintIeTopHwnd
    End Function

    ''' <summary>
    ''' EnumWindows callback. Every top-level window whose title ends with the IE suffix is appended
    ''' to gtypIEWindowsByEnum, minimized or not. Only the first non-minimized one that belongs to
    ''' an enabled slot becomes the top window.
    ''' </summary>
    Public Function EnumerateWindows(ByVal hWnd As IntPtr, _
                                    ByVal lParam As Integer) As Integer
        Dim strWindowTittle As String
        Dim strTitle As String = Space(4096)
        Dim intT1 As Integer
        Dim intIndex1 As Integer
        Dim strGivenExtender As String
        ' Untitled windows are skipped. The callback returns 1 or -1, both nonzero, so the
        ' enumeration never stops early.
        If GetWindowText(hWnd, strTitle, 4096) = 0 Then
            Return 1 ' Continue with next window.
        End If
        strWindowTittle = StripTerminator(strTitle)
        strGivenExtender = "- Windows Internet Explorer"
        intT1 = InStr(1, strWindowTittle, strGivenExtender, CompareMethod.Binary)
        ' The suffix must end the title. For "Home - Windows Internet Explorer" it starts at
        ' position 6, and 6 + 27 - 1 = 32 equals the length, so the title becomes "Home " before
        ' RTrim. InStr finds only the first occurrence, so a title holding the suffix twice fails
        ' this test.
        If intT1 > 0 And intT1 + Len(strGivenExtender) - 1 = Len(strWindowTittle) Then
            strWindowTittle = Mid(strWindowTittle, 1, intT1 - 1)
            If IsIconic(hWnd) = 0 Then ' not minimized
                If pintIeTopHwnd = 0 Then
                    For intIndex1 = 0 To gintLastIndexOf_IEz
                        ' Requiring an enabled slot means an IE frame not yet in the table is
                        ' never chosen as the top window.
                        If gtypIEz(intIndex1).bolEnabled And CType(gtypIEz(intIndex1).intMainIeHWND, System.IntPtr) = hWnd Then
                            pintIeTopHwnd = hWnd
                            pstrIeTopWindowTittle = strWindowTittle
                            Exit For
                        End If
                    Next
                End If
            End If
            gintLastIndexOf_IEWBE = gintLastIndexOf_IEWBE + 1
            ReDim Preserve gtypIEWindowsByEnum(gintLastIndexOf_IEWBE)
            With gtypIEWindowsByEnum(gintLastIndexOf_IEWBE)
                .intHWND = hWnd
                .strWindowTittle = RTrim(strWindowTittle)
            End With
        End If
        Return -1
    End Function

    ''' <summary>
    ''' EnumChildWindows callback for the top frame. Each descendant whose title ends with the IE
    ''' suffix is counted in pintTopIeChildNums, and the first one that is both visible and enabled
    ''' is kept as the shown tab, with its title minus the suffix.
    ''' </summary>
    Public Function EnumerateChildWindows(ByVal hWnd As IntPtr, _
                                    ByVal lParam As Integer) As Integer
        Dim strWindowTittle As String
        Dim strTitle As String = Space(4096)
        Dim intT1 As Integer
        Dim strGivenExtender As String
        If GetWindowText(hWnd, strTitle, 4096) = 0 Then
            Return 1
        End If
        strWindowTittle = StripTerminator(strTitle)
        strGivenExtender = "- Windows Internet Explorer"
        intT1 = InStr(1, strWindowTittle, strGivenExtender, CompareMethod.Binary)
        If intT1 > 0 And intT1 + Len(strGivenExtender) - 1 = Len(strWindowTittle) Then
            If IsWindowVisible(hWnd) <> 0 And IsWindowEnabled(hWnd) <> 0 Then
                If pintTopIeCurrentTabHwnd = 0 Then
                    pintTopIeCurrentTabHwnd = hWnd
                    pstrTopIeCurrentTabWindowTittle = Mid(strWindowTittle, 1, intT1 - 1)
                End If
            End If
            pintTopIeChildNums = pintTopIeChildNums + 1
        End If
        Return -1
    End Function

    ''' <summary>
    ''' This getter and the ones below only return what the last gfGetTopIeHwnd stored.
    ''' </summary>
    Public Function gfGetTopIeCurrentTabHwnd() As Integer
        Return pintTopIeCurrentTabHwnd
    End Function

    ''' <summary>
    ''' Counts every IE-titled top-level window, minimized ones included.
    ''' </summary>
    Public Function gfGetIeWindowsNum() As Integer
        Return gintLastIndexOf_IEWBE + 1
    End Function

    Public Function gfGetTopIeChildNums() As Integer
        Return pintTopIeChildNums
    End Function

    Public Function gfGetTopIeWindowTittle() As String
        Return pstrIeTopWindowTittle
    End Function

    Public Function gfGetTopIeCurrentTabWindowTittle() As String
        Return pstrTopIeCurrentTabWindowTittle
    End Function

    ' Return the index in gtypIEz() of the tab shown in the top IE window
    Public Function gfGetTopIeObjIndex() As Integer
        ' Among the enabled slots of the top frame, a slot whose flags are 3 is taken first.
        ' Otherwise a single tab, or a single slot still at 0, is taken and set to 3. Otherwise
        ' the window is minimized and restored, and the flags are polled for a 3 for about 5.5
        ' seconds.
        Dim intIndexOf_IeObjIE0 As Integer = -1
        On Error GoTo errL
        gsSetIEObjTbl() ' The table is rebuilt each time, because IE windows may have been opened or closed meanwhile.
        Dim intIndex02 As Integer
        Dim intTopIeHWND As Integer = gfGetTopIeHwnd()
        Dim intRestoreCnt As Integer
        Dim intT2 As Integer
        Dim sintTopIeTabs() As Integer
        Dim sintIndexOfNewOpened As Integer
        Dim sintLastIndexOfTopIeTabs As Integer
        Dim sintIndexOfMinimized As Integer
        If intTopIeHWND = 0 Then
            Return -1
        End If
        If IsWindowEnabled(intTopIeHWND) = 0 Then
            Console.WriteLine("gfGetTopIeObjIndex() ::IsWindowEnabled(intTopIeHWND) = False")
            Return -1
        End If
        Erase sintTopIeTabs
        sintLastIndexOfTopIeTabs = -1
        sintIndexOfNewOpened = -1
        sintIndexOfMinimized = -1
        intRestoreCnt = 0
        For intIndex02 = 0 To gintLastIndexOf_IEz
            If gtypIEz(intIndex02).bolEnabled And gtypIEz(intIndex02).intMainIeHWND = intTopIeHWND Then
                Console.WriteLine("gfGetTopIeObjIndex() ::index= " & Format$(intIndex02, "0") & ", WindowStateFlags=" & Format$(gtypIEz(intIndex02).dwWindowStateFlags, "0"))
                sintLastIndexOfTopIeTabs = sintLastIndexOfTopIeTabs + 1
                ReDim Preserve sintTopIeTabs(sintLastIndexOfTopIeTabs)
                sintTopIeTabs(sintLastIndexOfTopIeTabs) = intIndex02
                ' If several slots hold 3, the last one in table order is kept.
                If gtypIEz(intIndex02).dwWindowStateFlags = 3 Then ' restored state
                    sintIndexOfNewOpened = intIndex02
                End If
                If gtypIEz(intIndex02).dwWindowStateFlags = 0 Then ' Not openend yet, it is a empty ie
                    sintIndexOfMinimized = intIndex02
                    intRestoreCnt = intRestoreCnt + 1
                End If
            End If
        Next
        If sintIndexOfNewOpened <> -1 Then
            Return sintIndexOfNewOpened ' best condidate found
        End If
        ' Example: a top frame with one slot gives sintLastIndexOfTopIeTabs = 0, so that slot is
        ' returned and set to 3 for later calls.
        If sintLastIndexOfTopIeTabs = 0 Then ' just 1 element only, we do not need to bother it
            sintIndexOfNewOpened = sintTopIeTabs(0)
            gtypIEz(sintTopIeTabs(0)).dwWindowStateFlags = 3
            Return sintIndexOfNewOpened
        End If
        ' A lone slot at 0 has reported no state yet and is taken as the shown tab. Two or more
        ' slots at 0 are ambiguous and fall through to the minimize and restore step.
        If sintIndexOfMinimized <> -1 And intRestoreCnt = 1 Then
            gtypIEz(sintIndexOfMinimized).dwWindowStateFlags = 3
            Return sintIndexOfMinimized
        End If
        ' Minimize and restore Ie, so that the shown tab reports its state
        intIndex02 = SendMessage(intTopIeHWND, WM_SYSCOMMAND, SC_MINIMIZE, 0)
        intIndex02 = SendMessage(intTopIeHWND, WM_SYSCOMMAND, SC_RESTORE, 0)
        ' Each round checks all top-frame slots and then sleeps 500 ms; -1 is returned after 11
        ' rounds without a 3.
        For intT2 = 0 To 10 ' wait up to 11 * 500 ms
            For intIndex02 = 0 To sintLastIndexOfTopIeTabs
                If gtypIEz(sintTopIeTabs(intIndex02)).dwWindowStateFlags = 3 Then ' WindowStateFlags = 3 即表示 新一頁 IE
                    sintIndexOfNewOpened = sintTopIeTabs(intIndex02)
                    Return sintIndexOfNewOpened
                End If
            Next
            Call Sleep(500)
        Next
        Return -1
' Any error shows a message box and returns -1.
errL:
        MsgBox("gfGetTopIeObjIndex()::" & Err.Description, MsgBoxStyle.OkOnly, "system error")
        Return intIndexOf_IeObjIE0
    End Function

    ''' <summary>
    ''' Refreshes the table and finds the top frame as gfGetTopIeObjIndex does, but returns the
    ''' frame handle, or 0 when there is none or it is disabled.
    ''' </summary>
    Public Function gfGetEnabledTopIeHwnd() As Integer
        Dim intResult As Integer = 0
        On Error GoTo errL
        gsSetIEObjTbl() ' The table is rebuilt each time, because IE windows may have been opened or closed meanwhile.

        Dim intTopIeHWND As Integer = gfGetTopIeHwnd()
        If intTopIeHWND = 0 Then
            Return 0
        End If
        If IsWindowEnabled(intTopIeHWND) = 0 Then
            Return 0
        End If
        Return intTopIeHWND
errL:
        MsgBox("gfGetEnabledTopIeHwnd()::" & Err.Description, MsgBoxStyle.OkOnly, "system error")
        Return intResult
    End Function

    ''' <summary>
    ''' Rebuilds the table when enumeration disagrees with it. That happens if the count of IE
    ''' top-level windows differs from the number of distinct frame handles among enabled slots, or
    ''' if the top frame's child tab count differs from its enabled slots. Example: two frames
    ''' enumerated but enabled slots spanning one frame gives 2 against 1, so gsSetIEObjTbl runs.
    ''' </summary>
    Public Sub gsCheckNewIeNewTab()
        On Error GoTo errL
        Dim intT1 As Integer
        Dim intT0 As Integer
        Dim intTopIeHWND As Integer
        Dim intIeWindowsNumByEnum As Integer
        Dim intTopIeChildNums As Integer
        Dim intOpenIen As Integer
        Dim intOpenIe() As Integer
        Dim intTopIeOpenNums As Integer
        Dim intIndex1 As Integer
        Dim lngEndTickCount As Integer
        Dim lngStartTickCount As Integer = GetTickCount()
        intTopIeHWND = gfGetTopIeHwnd()
        If intTopIeHWND = 0 Then
            Exit Sub
        End If
        intIeWindowsNumByEnum = gfGetIeWindowsNum()
        intTopIeChildNums = gfGetTopIeChildNums()
        intTopIeOpenNums = 0
        Erase intOpenIe
        intOpenIen = -1
        For intIndex1 = 0 To gintLastIndexOf_IEz
            If gtypIEz(intIndex1).bolEnabled Then
                ' Linear search for distinct handles. With intOpenIen at -1 the body does not run
                ' and intT0 stays 0, so 0 > -1 adds the first handle.
                For intT0 = 0 To intOpenIen
                    If intOpenIe(intT0) = gtypIEz(intIndex1).intMainIeHWND Then
                        Exit For
                    End If
                Next
                If intT0 > intOpenIen Then ' Means: intOpenIe() does not have this main window yet, add it to tail
                    intOpenIen = intOpenIen + 1
                    ReDim Preserve intOpenIe(intOpenIen)
                    intOpenIe(intOpenIen) = gtypIEz(intIndex1).intMainIeHWND
                End If
                If gtypIEz(intIndex1).intMainIeHWND = intTopIeHWND Then
                    intTopIeOpenNums = intTopIeOpenNums + 1
                End If
            End If
        Next
        lngEndTickCount = GetTickCount()
        If intIeWindowsNumByEnum = intOpenIen + 1 And _
           intTopIeOpenNums = intTopIeChildNums Then
            ' No new IE
        Else
            ' Found a new tab (new Ie)
            gsSetIEObjTbl()
        End If
        Exit Sub
errL:
        MsgBox("gsCheckNewIeNewTab()::" & Err.Description, MsgBoxStyle.OkOnly, "system error")
    End Sub

    ''' <summary>
    ''' Returns an empty result when the window has no text or the call fails.
    ''' </summary>
    Public Function gfGetWindowText(ByVal hwnd As IntPtr) As String
        Dim strText As String = ""
        Dim strWindowText As String = Space(4096)
        If GetWindowText(hwnd, strWindowText, 4096) Then
            strText = StripTerminator(strWindowText)
        End If
        Return strText
    End Function

    ''' <summary>
    ''' Renames one tab's document title by the first configured rule whose URL matches and whose
    ''' find text occurs in the title.
    ''' </summary>
    Public Sub gsIeTabTitleChange(intIndexOf_IEz As Integer)
        On Error GoTo errL
        Dim strTitle As String
        Dim strIEURL As String
        Dim intT2 As Integer
        Dim intIndex01 As Integer
        Dim strSearchTitle As String
        Dim strIndex As String
        Dim strUrl As String
        Dim strNew As String
        Dim strSuffix As String
        If intIndexOf_IEz < 0 Or intIndexOf_IEz > gintLastIndexOf_IEz Then ' 指定的Ie Z Index 不存在
            Exit Sub
        End If
        If Not gtypIEz(intIndexOf_IEz).bolEnabled Then
            Exit Sub
        End If
        strIEURL = ""
        strTitle = ""
        ' True means the document's URL or title could not be read, so nothing is renamed.
        If gfGetIEzHtmlUrlAndTitle(intIndexOf_IEz, strIEURL, strTitle) Then
            Exit Sub
        End If
        ' Rules are read from the file each time, in list order, and the first one that applies
        ' stops the loop. Codes and S...E markers as in frmReplaceTabTitle_Load.
        For intIndex01 = 1 To Val(ReadIniFile(RTT_CNF_FILE, "Management", "Count"))
            strIndex = Format(intIndex01, "0")
            strUrl = ReadIniFile(RTT_CNF_FILE, "Replace", "URL" & strIndex)
            strSearchTitle = gfPullOutBothEnds(ReadIniFile(RTT_CNF_FILE, "Replace", "OLD" & strIndex))
            strNew = gfPullOutBothEnds(ReadIniFile(RTT_CNF_FILE, "Replace", "NEW" & strIndex))
            strSuffix = gfPullOutBothEnds(ReadIniFile(RTT_CNF_FILE, "Replace", "SUFFIX" & strIndex))
            ' The URL matches as in gsRefreshUpdatedTab: intT2 >= 0 for a match.
            Select Case ReadIniFile(RTT_CNF_FILE, "Replace", "MATCH" & strIndex)
                Case "1" ' W
                    intT2 = IIf(Trim(strIEURL) = Trim(strUrl), 0, -1)
                Case "3" ' S
                    intT2 = strIEURL.IndexOf(strUrl, 0)
                Case Else ' P
                    intT2 = strIEURL.IndexOf(strUrl, 0)
                    If intT2 > 0 Then
                        intT2 = -1
                    End If
            End Select
            If intT2 >= 0 Then
                ' Setting the title raises TitleChange, which comes back here: a title that this
                ' rule has renamed already (it ends with the suffix, or, without one, it holds a
                ' replacement that holds the find text) is left as it is.
                If strSuffix <> "" And Right(strTitle, Len(strSuffix)) = strSuffix Then
                    Exit Sub
                End If
                If strSuffix = "" And InStr(strNew, strSearchTitle, CompareMethod.Binary) > 0 And InStr(strTitle, strNew, CompareMethod.Binary) > 0 Then
                    Exit Sub
                End If
                ' A rule whose URL matches but whose find text is absent from the title lets the
                ' loop go on to the next rule.
                If InStr(strTitle, strSearchTitle, CompareMethod.Binary) > 0 Then
                    ' Replace swaps every occurrence, case-sensitively, then appends the suffix.
                    ' For example, "Mail - Inbox" with find "Mail", replacement "Post" and suffix
                    ' " *" becomes "Post - Inbox *".
                    gtypIEz(intIndexOf_IEz).ie.Document.title = Replace(strTitle, strSearchTitle, strNew, 1, -1, CompareMethod.Binary) & strSuffix
                    Exit Sub
                End If
            End If
        Next
        Exit Sub
errL:
        Console.WriteLine("gsIeTabTitleChange():: " & Err.Description)
    End Sub

    ' Send Ie Refresh if the ie Tab is in gtypRefreshUpdatedTab.
    Public Sub gsRefreshUpdatedTab()
        ' Rebuilds the table, then checks each enabled, readable tab against the rules in order
        ' and calls Refresh once on the first match.
        Console.WriteLine("gsRefreshUpdatedTab()")
        On Error GoTo errL
        gsSetIEObjTbl()
        Dim strTitle As String
        Dim strIEURL As String
        Dim intT0 As Integer
        Dim intT1 As Integer
        Dim intT2 As Integer
        Dim intT3 As Integer
        Dim intIndex01 As Integer
        Dim strSearchTitle As String
        Dim bolMatch As Integer
        For intIndex01 = 0 To gintLastIndexOf_IEz
            If gtypIEz(intIndex01).bolEnabled Then
                strIEURL = ""
                strTitle = ""
                If gfGetIEzHtmlUrlAndTitle(intIndex01, strIEURL, strTitle) = False Then
                    ' intT0 is reset for each tab, so a match on one tab does not refresh the
                    ' next.
                    intT0 = 0
                    For intT1 = 0 To glngLastIndexOf_RefreshUpdatedTab
                        Select Case (Trim$(gtypRefreshUpdatedTab(intT1).strMatch))
                            Case "W"
                                If Trim(strIEURL) = Trim(gtypRefreshUpdatedTab(intT1).strUrl) Then
                                    intT0 = 1
                                End If
                            Case "S"
                                intT2 = strIEURL.IndexOf(gtypRefreshUpdatedTab(intT1).strUrl, 0)
                                If intT2 >= 0 Then
                                    intT0 = 1
                                End If
                            ' The default case needs the URL to start with the rule, unlike S,
                            ' which accepts it anywhere.
                            Case Else
                                intT2 = strIEURL.IndexOf(gtypRefreshUpdatedTab(intT1).strUrl, 0)
                                If intT2 = 0 Then
                                    intT0 = 1
                                End If
                        End Select
                        If intT0 = 1 Then ' a matched tab found
                            Exit For
                        End If
                    Next
                    If intT0 = 1 Then
                        gtypIEz(intIndex01).ie.Refresh()
                    End If
                End If
            End If
        Next
        Exit Sub
' An error on one tab is logged, and the remaining tabs are still refreshed.
errL:
        Console.WriteLine("gsRefreshUpdatedTab():: " & Err.Description)
        Resume Next
    End Sub

    ''' <summary>
    ''' Returns False on success and True on failure. The function value is set to True first, so an
    ''' error that ends at errL leaves True. The URL is read before the title, so a failure on the
    ''' title can leave only the URL filled. A blank title falls back to LocationName.
    ''' </summary>
    Public Function gfGetIEzHtmlUrlAndTitle(intIEzIndex As Integer, ByRef strUrl As String, ByRef strtitle As String) As Boolean
        gfGetIEzHtmlUrlAndTitle = True
        On Error GoTo errL
        strUrl = ""
        strtitle = ""
        strUrl = gtypIEz(intIEzIndex).ie.Document.url
        strtitle = gtypIEz(intIEzIndex).ie.Document.title
        If Trim(strtitle) = "" Then
            strtitle = gtypIEz(intIEzIndex).ie.LocationName
        End If
        gfGetIEzHtmlUrlAndTitle = False ' returns successed
        Exit Function
errL:
    End Function

End Module
