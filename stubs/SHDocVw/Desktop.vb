' Stand-in for the windows of Internet Explorer and the calls of user32 and shell32 that look at
' them. The browser's state is a text file, named by the environment variable IE_TABS (unset:
' ie-tabs.txt in the temp folder; no file: IE isn't running), one line a tab:
' window number, TAB, URL, TAB, page title. Lines with the same number are one window's tabs, its
' last listed tab is the one shown, and the window whose first line comes last stands in front.
' The native libuser32.so and libshell32.so (stubs/win32) hand their calls to the handlers here.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Namespace SHDocVw

    Friend Module Desktop
        ' IE's window handles lie above the 29 bits of an X11 window id, so they can't be taken
        ' for the program's own windows. A window's tabs follow its handle.
        Private Const FRAME_BASE As Integer = &H40000000
        Private Const TITLE_END As String = " - Windows Internet Explorer"

        Friend Tabs As New List(Of InternetExplorer)
        Private ReadOnly Minimized As New HashSet(Of Integer)

        Private Delegate Function Handler(ByVal intFunction As Integer, ByVal a As IntPtr, ByVal b As IntPtr, ByVal c As IntPtr) As IntPtr
        Private Delegate Function EnumCallback(ByVal hWnd As IntPtr, ByVal lParam As Integer) As Integer
        Private ReadOnly User32Handler As Handler = AddressOf User32Call
        Private ReadOnly Shell32Handler As Handler = AddressOf Shell32Call

        Private Declare Sub SetUser32Handler Lib "user32" Alias "SetHandler" (ByVal h As Handler)
        Private Declare Sub SetShell32Handler Lib "shell32.dll" Alias "SetHandler" (ByVal h As Handler)

        Sub New()
            SetUser32Handler(User32Handler)
            SetShell32Handler(Shell32Handler)
        End Sub

        Private Function TabsFile() As String
            Dim strPath As String = Environment.GetEnvironmentVariable("IE_TABS")
            Return If(String.IsNullOrEmpty(strPath), Path.Combine(Path.GetTempPath(), "ie-tabs.txt"), strPath)
        End Function

        Private Function ReadLines() As String()()
            If Not File.Exists(TabsFile()) Then
                Return New String()() {}
            End If
            Return File.ReadAllLines(TabsFile()).Where(Function(s) s.Contains(vbTab)).Select(Function(s) (s & vbTab).Split(CChar(vbTab))).ToArray()
        End Function

        ''' <summary>
        ''' Reads the file again and shows what IE would: a new line is a new tab, a line gone is
        ''' that tab closed, a line whose URL or title changed is that tab having navigated.
        ''' </summary>
        Friend Sub Sync()
            Dim shownBefore As List(Of InternetExplorer) = Tabs.Where(AddressOf IsShown).ToList()
            Dim seen As New List(Of InternetExplorer)
            For Each f As String() In ReadLines()
                Dim intWindow As Integer = CInt(f(0))
                Dim intPlace As Integer = seen.Where(Function(t) t.WindowNumber = intWindow).Count()
                Dim ie As InternetExplorer = Tabs.Find(Function(t) t.WindowNumber = intWindow And t.Place = intPlace)
                If ie Is Nothing Then
                    ie = New InternetExplorer(intWindow, intPlace, f(1), f(2))
                ElseIf ie.PageUrl <> f(1) Or ie.PageTitle <> f(2) Then
                    ie.Navigate(f(1), f(2))
                End If
                seen.Add(ie)
            Next
            Dim gone As List(Of InternetExplorer) = Tabs.Except(seen).ToList()
            Tabs = seen
            Minimized.RemoveWhere(Function(w) Not Tabs.Exists(Function(t) t.WindowNumber = w))
            For Each ie As InternetExplorer In gone
                ie.Quit()
            Next
            For Each ie As InternetExplorer In Tabs
                If IsShown(ie) And Not shownBefore.Contains(ie) Then
                    ie.SetState(3)
                ElseIf Not IsShown(ie) And shownBefore.Contains(ie) Then
                    ie.SetState(2)
                End If
            Next
        End Sub

        Private Function IsShown(ByVal ie As InternetExplorer) As Boolean
            Return Tabs.FindLast(Function(t) t.WindowNumber = ie.WindowNumber) Is ie
        End Function

        Friend Function FrameHandle(ByVal intWindow As Integer) As Integer
            Return FRAME_BASE + intWindow * 256
        End Function

        ''' <summary>The window numbers, the front window first.</summary>
        Private Function Windows() As IEnumerable(Of Integer)
            Return Tabs.Select(Function(t) t.WindowNumber).Distinct().Reverse()
        End Function

        ''' <summary>The tabs of an IE window's handle, or the one tab of a tab's handle.</summary>
        Private Function TabsOf(ByVal hWnd As IntPtr, ByVal bolTab As Boolean) As List(Of InternetExplorer)
            Dim h As Long = hWnd.ToInt64() - FRAME_BASE
            Return Tabs.FindAll(Function(t) t.WindowNumber = h \ 256 And If(bolTab, t.Place = h Mod 256 - 1, h Mod 256 = 0))
        End Function

        Private Function Enumerate(ByVal hWnds As IEnumerable(Of Integer), ByVal callback As IntPtr, ByVal lParam As IntPtr) As IntPtr
            Dim d As [Delegate] = Marshal.GetDelegateForFunctionPointer(callback, GetType(EnumCallback))
            For Each h As Integer In hWnds.ToList()
                If CInt(d.DynamicInvoke(New IntPtr(h), lParam.ToInt32())) = 0 Then
                    Exit For
                End If
            Next
            Return New IntPtr(1)
        End Function

        Private Sub SetMinimized(ByVal intWindow As Integer, ByVal bolMinimized As Boolean)
            If bolMinimized Then
                Minimized.Add(intWindow)
            Else
                Minimized.Remove(intWindow)
            End If
            Tabs.FindLast(Function(t) t.WindowNumber = intWindow).SetState(If(bolMinimized, 2UI, 3UI))
        End Sub

        ' Function numbers as stubs/win32/user32.c passes them.
        Private Function User32Call(ByVal intFunction As Integer, ByVal a As IntPtr, ByVal b As IntPtr, ByVal c As IntPtr) As IntPtr
            Dim frame As List(Of InternetExplorer) = TabsOf(a, False)
            Dim tab As List(Of InternetExplorer) = TabsOf(a, True)
            Select Case intFunction
                Case 1 ' EnumWindows(callback, lParam)
                    Sync()
                    Return Enumerate(Windows().Select(AddressOf FrameHandle), a, b)
                Case 2 ' EnumChildWindows(window, callback, lParam)
                    Return Enumerate(frame.Select(Function(t) FrameHandle(t.WindowNumber) + 1 + t.Place), b, c)
                Case 3 ' GetWindowTextA(window, buffer, cch)
                    Dim shown As InternetExplorer = If(frame.LastOrDefault(), tab.FirstOrDefault())
                    If shown Is Nothing Or c.ToInt32() <= 0 Then
                        Return IntPtr.Zero
                    End If
                    Dim bytes As Byte() = Encoding.UTF8.GetBytes(shown.LocationName & TITLE_END)
                    Dim n As Integer = Math.Min(bytes.Length, c.ToInt32() - 1)
                    Marshal.Copy(bytes, 0, b, n)
                    Marshal.WriteByte(b, n, 0)
                    Return New IntPtr(n)
                Case 4 ' IsIconic(window)
                    Return New IntPtr(If(frame.Count > 0 AndAlso Minimized.Contains(frame(0).WindowNumber), 1, 0))
                Case 5 ' IsWindowEnabled(window)
                    Return New IntPtr(1)
                Case 6 ' IsWindowVisible(window)
                    Return New IntPtr(If(frame.Count > 0 Or (tab.Count > 0 AndAlso IsShown(tab(0))), 1, 0))
                Case 7 ' SendMessageA(window, WM_SYSCOMMAND, SC_MINIMIZE or SC_RESTORE)
                    If frame.Count > 0 And b.ToInt32() = &H112 And (c.ToInt32() = &HF020 Or c.ToInt32() = &HF120) Then
                        SetMinimized(frame(0).WindowNumber, c.ToInt32() = &HF020)
                    End If
                    Return IntPtr.Zero
                Case 8 ' GetWindowPlacement(window, placement)
                    Dim f As Form = TryCast(Control.FromHandle(a), Form)
                    If f Is Nothing Then
                        Return IntPtr.Zero
                    End If
                    Dim r As Drawing.Rectangle = If(f.WindowState = FormWindowState.Normal, f.Bounds, f.RestoreBounds)
                    r.Offset(-Screen.PrimaryScreen.WorkingArea.Left, -Screen.PrimaryScreen.WorkingArea.Top)
                    ' showCmd: SW_SHOWNORMAL 1, SW_SHOWMINIMIZED 2, SW_SHOWMAXIMIZED 3
                    Marshal.WriteInt32(b, 8, f.WindowState + 1)
                    Marshal.WriteInt32(b, 28, r.Left)
                    Marshal.WriteInt32(b, 32, r.Top)
                    Marshal.WriteInt32(b, 36, r.Right)
                    Marshal.WriteInt32(b, 40, r.Bottom)
                    Return New IntPtr(1)
            End Select
            Return IntPtr.Zero
        End Function

        ''' <summary>
        ''' ShellExecuteA(operation, file, parameters): "open" of iexplore.exe opens the URL in a new
        ''' IE window, a new line in the file; a local file's title is its &lt;title&gt;.
        ''' </summary>
        Private Function Shell32Call(ByVal intFunction As Integer, ByVal a As IntPtr, ByVal b As IntPtr, ByVal c As IntPtr) As IntPtr
            If Marshal.PtrToStringAnsi(a) <> "open" Or LCase(Marshal.PtrToStringAnsi(b)) <> "iexplore.exe" Then
                Return IntPtr.Zero
            End If
            Dim strUrl As String = Marshal.PtrToStringAnsi(c)
            Dim strTitle As String = ""
            If File.Exists(strUrl) Then
                strTitle = Regex.Match(File.ReadAllText(strUrl), "<title>(.*?)</title>", RegexOptions.IgnoreCase Or RegexOptions.Singleline).Groups(1).Value.Trim()
            End If
            Dim intWindow As Integer = ReadLines().Select(Function(f) CInt(f(0)) + 1).DefaultIfEmpty(1).Max()
            Dim strText As String = If(File.Exists(TabsFile()), File.ReadAllText(TabsFile()), "")
            If strText <> "" And Not strText.EndsWith(vbLf) Then
                strText &= vbLf
            End If
            File.WriteAllText(TabsFile(), strText & intWindow & vbTab & strUrl & vbTab & strTitle & vbLf)
            Return New IntPtr(42)
        End Function
    End Module

End Namespace
