' Declares the Win32 structures, message and command constants, and user32, kernel32 and shell32
' entry points that the rest of the program calls. Window handles are typed Integer in most
' declarations but IntPtr in the text, visibility and enumeration ones, so callers convert between
' the two, as modIe7Object does with CType. The structures mirror the native layouts field by
' field and are passed by reference, so their field order must not change. Option Strict Off lets
' callers pass values whose types differ from the declared parameters, relying on implicit
' conversion.
Option Strict Off
Option Explicit On
Module modApiAndDll

    ''' <summary>
    ''' Screen point in pixels, laid out like the native POINT so that it can be embedded in
    ''' WINDOWPLACEMENT.
    ''' </summary>
    Public Structure POINTAPI
        Dim x As Integer
        Dim y As Integer
    End Structure

    ''' <summary>
    ''' Edges in the native order left, top, right, bottom. GetWindowRect and WINDOWPLACEMENT fill
    ''' it by position, so the field order must match.
    ''' </summary>
    Public Structure RECT
        Dim Left As Integer
        Dim Top As Integer
        Dim Right As Integer
        Dim Bottom As Integer
    End Structure
    ''' <summary>
    ''' gfGetTopIeObjIndex sends WM_SYSCOMMAND with SC_MINIMIZE and then SC_RESTORE to the top IE
    ''' window, which makes the tab it shows report a window state change.
    ''' </summary>
    Public Const WM_SYSCOMMAND As Integer = &H112
    Public Const SC_MAXIMIZE As Integer = &HF030
    Public Const SC_MINIMIZE As Integer = &HF020
    Public Const SC_RESTORE As Integer = &HF120
    ''' <summary>
    ''' Vertical scroll line codes. WM_HSCROLL below reuses the same small numbers, and the message,
    ''' not the code, tells the direction.
    ''' </summary>
    Public Const WM_VSCROLL As Integer = &H115
    Public Const SB_LINEUP As Integer = 0
    Public Const SB_LINEDOWN As Integer = 1

    ''' <summary>
    ''' Native window placement record. Per the Win32 API, Length must be set to the structure's
    ''' size before GetWindowPlacement or SetWindowPlacement is called.
    ''' </summary>
    Public Structure WINDOWPLACEMENT
        Dim Length As Integer
        Dim flags As Integer
        Dim showCmd As Integer
        Dim ptMinPosition As POINTAPI
        Dim ptMaxPosition As POINTAPI
        Dim rcNormalPosition As RECT
    End Structure

    ''' <summary>
    ''' Callback signature for EnumWindows and EnumChildWindows. A nonzero return keeps the
    ''' enumeration going and zero stops it.
    ''' </summary>
    Public Delegate Function EnumerateWindowsCallback(ByVal hWnd As IntPtr, ByVal lParam As Integer) As Integer

    ''' <summary>
    ''' Milliseconds since system start. Callers time a pass by subtracting two readings.
    ''' </summary>
    Public Declare Function GetTickCount Lib "kernel32" () As Integer
    ''' <summary>
    ''' Blocks the calling thread for the given milliseconds; gfGetTopIeObjIndex polls with it.
    ''' </summary>
    Public Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)
    ''' <summary>
    ''' Synchronous: it returns only after the target window has processed the message.
    ''' </summary>
    Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As Long) As Integer

    Public Declare Function GetActiveWindow Lib "user32" () As Integer
    Public Declare Function GetForegroundWindow Lib "user32" () As Integer
    Public Declare Function IsIconic Lib "user32" (ByVal hWnd As Integer) As Integer

    Public Declare Function IsZoomed Lib "user32" (ByVal hWnd As Integer) As Integer
    Public Declare Function SetActiveWindow Lib "user32" (ByVal hWnd As Integer) As Integer
    Public Declare Function ShowWindow Lib "user32" (ByVal hWnd As Integer, ByVal nCmdShow As Integer) As Integer
    Public Declare Function SetForegroundWindow Lib "user32" (ByVal hWnd As Integer) As Integer
    Public Declare Function EnumWindows Lib "user32" (ByVal lpEnumFunc As EnumerateWindowsCallback, ByVal lParam As Integer) As Integer
    ''' <summary>
    ''' The ANSI form copies at most cch minus one characters into the caller's preallocated buffer
    ''' and then terminates it. Callers therefore pass a Space-filled string and strip the
    ''' terminator afterwards. A zero return means no text or failure.
    ''' </summary>
    Public Declare Function GetWindowText Lib "user32" Alias "GetWindowTextA" (ByVal hWnd As IntPtr, ByVal lpString As String, ByVal cch As Integer) As Integer
    Public Declare Function SetWindowText Lib "user32" Alias "SetWindowTextA" (ByVal hWnd As IntPtr, ByVal lpString As String) As Integer
    Public Declare Function EnumChildWindows Lib "user32" (ByVal hWndParent As IntPtr, ByVal lpEnumFunc As EnumerateWindowsCallback, ByVal lParam As Integer) As Integer
    Public Declare Function IsWindowEnabled Lib "user32" (ByVal hwnd As Integer) As Integer
    Public Declare Function IsWindowVisible Lib "user32" (ByVal hWnd As IntPtr) As Integer
    Public Declare Function GetTopWindow Lib "user32" (ByVal hwnd As Integer) As Integer
    Public Declare Function GetWindowPlacement Lib "user32" (ByVal hwnd As Integer, ByRef lpwndpl As WINDOWPLACEMENT) As Integer
    Public Declare Function SetWindowPlacement Lib "user32" (ByVal hwnd As Integer, ByRef lpwndpl As WINDOWPLACEMENT) As Integer
    Public Declare Function GetWindowRect Lib "user32" (ByVal hwnd As Integer, ByRef lpRect As RECT) As Integer
    ''' <summary>
    ''' Per Win32, a return value greater than 32 means the file or operation was launched.
    ''' </summary>
    Public Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer

    Public Const WM_HSCROLL As Integer = &H114
    Public Const SB_LINELEFT As Integer = 0
    Public Const SB_LINERIGHT As Integer = 1

    Public Const SB_LEFT As Integer = 6
    Public Const SB_RIGHT As Integer = 7

    ''' <summary>
    ''' Page codes coincide between the two axes: SB_PAGEUP and SB_PAGELEFT are both 2, and
    ''' SB_PAGEDOWN and SB_PAGERIGHT are both 3.
    ''' </summary>
    Public Const SB_PAGEDOWN As Integer = 3
    Public Const SB_PAGELEFT As Integer = 2
    Public Const SB_PAGERIGHT As Integer = 3
    Public Const SB_PAGEUP As Integer = 2

    Public Const WM_ACTIVATE As Integer = &H6
    Public Const WM_CHILDACTIVATE As Integer = &H22
    Public Const WM_COMMAND As Integer = &H111

    Public Const WM_NCACTIVATE As Integer = &H86
    Public Const WM_SETFOCUS As Integer = 7
    Public Const WM_SHOWWINDOW As Integer = 24

    ''' <summary>
    ''' These are declared As Long, unlike the neighbouring constants, so passing them to an Integer
    ''' parameter relies on narrowing conversion.
    ''' </summary>
    Public Const SC_NEXTWINDOW As Long = &HF040    ' Move to the next window
    Public Const SC_PREVWINDOW As Long = &HF050    ' Move to the previous window
    Public Const SC_MOUSEMENU As Long = &HF090    ' Display the menu
    Public Const SC_KEYMENU As Long = &HF100    ' Display the menu
    Public Const SC_HOTKEY As Long = &HF150    '  Activate the window associated with the specified shortcut key.
    Public Const SC_SIZE As Long = &HF000    ' Size the window
    Public Const SC_ARRANGE As Long = &HF110    '  Arrange the minimized windows in the upper left-corner of the desktop.

    Public Const WM_PAINT As Integer = 15

    Public Const WM_SETREDRAW As Integer = 11 'Allows changes in an applications redraw

    ' /* ShowWindow() Commands */
    Public Const SW_NORMAL As Integer = 1
    ''' <summary>
    ''' SW_NORMAL and SW_SHOWNORMAL are two names for the same value 1.
    ''' </summary>
    Public Const SW_SHOWMAXIMIZED As Integer = 3
    Public Const SW_SHOWMINIMIZED As Integer = 2
    Public Const SW_SHOWNORMAL As Integer = 1

End Module
