Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports SHDocVw

''' <summary>
''' Wraps one InternetExplorer object. Every handler logs to the console, and only OnQuit,
''' TitleChange and WindowStateChanged forward the event, always passing gintIndexOf_IEz along.
''' </summary>
Public Class clsIeEvent
    ''' <summary>
    ''' WithEvents binds the Handles clauses below to whatever object is assigned here. Assigning
    ''' Nothing stops the events, and assigning another browser moves them to it.
    ''' </summary>
    Public WithEvents IE As InternetExplorer
    ''' <summary>
    ''' Stays -1 until the owner assigns the tab's index, so events raised before then forward -1.
    ''' </summary>
    Public gintIndexOf_IEz As Integer = -1

    ''' <summary>
    ''' Cancel is never set here, so every navigation goes ahead.
    ''' </summary>
    Private Sub IE_BeforeNavigate2(ByVal pDisp As Object, ByRef URL As Object, ByRef Flags As Object, ByRef TargetFrameName As Object, ByRef PostData As Object, ByRef Headers As Object, ByRef Cancel As Boolean) Handles IE.BeforeNavigate2
        ' Before the first page, or for a page that is not HTML, there is no title to log.
        On Error Resume Next
        Console.WriteLine("IE_BeforeNavigate2::title=" & IE.Document.title)
        'pDisp:=The Dispatch object of the frameset site or the frame site that receives this event. (Each embedded WebBrowser control has its own IDispatch object.) For example, if the current document contains three frames, BeforeNavigate2 can be fired four times — once for the FRAMESET site and once for each of the three FRAME sites. Avoid using InternetExplorer.Application for the IDispatch object. Instead, always use the IDispatch object provided by the pDisp parameter. This ensures that you get events only from the desired WebBrowser control. Comparing pDisp to the InternetExplorer's Application is an easy way to test whether the NavigateComplete event concerns the top-level WebBrowser control.
        'URL=The URL to which the WebBrowser control is navigating
        'TargetFrameName=A null string (indicating the main window) or the name of a frame or window in which to load the resource. If the target name has not been loaded into a window, Internet Explorer will load the resource into a new window.
        'Headers = Name-value pairs describing the headers to be sent to the server. If the method is "GET," these headers are appended to the standard HTTP headers. Servers should use the data that the client provides in the standard headers whenever possible. Additional headers indicate information that is unavailable to the client, such as authorization information.
    End Sub

    Private Sub IE_CommandStateChange(ByVal Command As Integer, ByVal Enable As Boolean) Handles IE.CommandStateChange
        Console.WriteLine("IE_CommandStateChange::Enable=" & CStr(Enable))
    End Sub

    ''' <summary>
    ''' pDisp is not compared to IE, so this runs for each frame as well as for the top-level
    ''' document.
    ''' </summary>
    Private Sub IE_DocumentComplete(ByVal pDisp As Object, ByRef URL As Object) Handles IE.DocumentComplete
        Console.WriteLine("IE_DocumentComplete(), gintIndexOf_IEz=" & CStr(gintIndexOf_IEz))
    End Sub

    Private Sub IE_DownloadComplete() Handles IE.DownloadComplete
        On Error Resume Next
        Console.WriteLine("IE_DownloadComplete(), title=" & IE.Document.title)
    End Sub

    Private Sub IE_FileDownload(ByVal ActiveDocument As Boolean, ByRef Cancel As Boolean) Handles IE.FileDownload
        Console.WriteLine("IE_FileDownload")
    End Sub

    Private Sub IE_NavigateComplete2(ByVal pDisp As Object, ByRef URL As Object) Handles IE.NavigateComplete2
        Console.WriteLine("IE_NavigateComplete2(), gintIndexOf_IEz=" & CStr(gintIndexOf_IEz))
    End Sub

    Private Sub IE_NavigateError(ByVal pDisp As Object, ByRef URL As Object, ByRef Frame As Object, ByRef StatusCode As Object, ByRef Cancel As Boolean) Handles IE.NavigateError
        Console.WriteLine("IE_NavigateError::StatusError" + String.Format(StatusCode, "0"))
    End Sub

    ''' <summary>
    ''' Cancel and ppDisp are left unchanged, so the new window opens normally.
    ''' </summary>
    Private Sub IE_NewWindow2(ByRef ppDisp As Object, ByRef Cancel As Boolean) Handles IE.NewWindow2
        Console.WriteLine("IE_NewWindow2::gintIndexOf_IEz=" & CStr(gintIndexOf_IEz))
        'Windows: After the event has been handled, the most recently opened window will be brought to the top. If the event is canceled, the current WebBrowser control will be brought to the top.
        '
        'By setting pDisp to the IDispatch of another WebBrowser control (either in another window or maximized in your application, your program can display the WebBrowser control in any given frame
    End Sub

    ''' <summary>
    ''' Cancel is never set, so the window is created. The strings are only concatenated for the
    ''' log.
    ''' </summary>
    Private Sub IE_NewWindow3(ByRef ppDisp As Object, ByRef Cancel As Boolean, ByVal dwFlags As UInteger, ByVal bstrUrlContext As String, ByVal bstrUrl As String) Handles IE.NewWindow3
        Console.WriteLine("IE_NewWindow3::dwFlags=" & CStr(dwFlags) & ", bstrUrlContext=" & bstrUrlContext & ", bstrUrl=" & bstrUrl)
        'Cancel is important to a parent application, because if Cancel is returned as true, the new window is not created.
    End Sub

    Private Sub IE_OnQuit() Handles IE.OnQuit
        Console.WriteLine("IE_OnQuit::gintIndexOf_IEz=" & CStr(gintIndexOf_IEz))
        ' Passes the browser object as well as the index, so the receiver gets both for the
        ' closing tab.
        gsIeTabQuit(Me.IE, gintIndexOf_IEz)
    End Sub

    Private Sub IE_OnVisible(ByVal Visible As Boolean) Handles IE.OnVisible
        'Visible=	True if the WebBrowser control is visible. False if the control is hidden.
        Console.WriteLine("IE_OnVisible::Visible=" & CStr(Visible))
    End Sub

    Private Sub IE_ProgressChange(ByVal Progress As Integer, ByVal ProgressMax As Integer) Handles IE.ProgressChange
        Console.WriteLine("IE_ProgressChange")
    End Sub

    Private Sub IE_PropertyChange(ByVal szProperty As String) Handles IE.PropertyChange
        Console.WriteLine("IE_PropertyChange::szProperty=" & szProperty)
        'szProperty = The name of the property that changed. This name maps to a standard property in the OLE Property Set Type Library (PROPSET.TLB).
    End Sub

    Private Sub IE_StatusTextChange(ByVal Text As String) Handles IE.StatusTextChange
        Console.WriteLine("IE_StatusTextChange")
    End Sub

    Private Sub IE_TitleChange(ByVal Text As String) Handles IE.TitleChange
        Console.WriteLine("**IE_TitleChange::Text=" & Text & ", gintIndexOf_IEz=" & CStr(gintIndexOf_IEz))
        ' Only the index is forwarded. The new title in Text is logged but not passed on.
        gsIeTabTitleChange(gintIndexOf_IEz)
    End Sub

    Private Sub IE_UpdatePageStatus(ByVal pDisp As Object, ByRef nPage As Object, ByRef fDone As Object) Handles IE.UpdatePageStatus
        'pDisp	= A reserved value. 
        'nPage	= An undefined value. 
        '        In Internet Explorer 4.0 and higher, Internet Explorer 3.0x or a host application animates the logo and reports progress to the status area of the window. Applications and host programs can override the status area, and restore it by handling this event. Note that DWebBrowserEvents2::ProgressChange provides superior information to this event.
        'fDone	= This value is always VARIANT_FALSE.
        Console.WriteLine("IE_UpdatePageStatus::pDisp=" & Convert.ToString(pDisp) & ", nPage=" & Convert.ToString(nPage))
    End Sub

    ''' <summary>
    ''' Cancel is left False, so the close is never blocked here.
    ''' </summary>
    Private Sub IE_WindowClosing(ByVal IsChildWindow As Boolean, ByRef Cancel As Boolean) Handles IE.WindowClosing
        Console.WriteLine("IE_WindowClosing::IsChildWindow=" & CStr(IsChildWindow))
    End Sub

    Private Sub IE_WindowStateChanged(ByVal dwWindowStateFlags As UInteger, ByVal dwValidFlagsMask As UInteger) Handles IE.WindowStateChanged
        'dwWindowStateFlags = The new value for the WebBrowser control's window state.
        'dwValidFlagsMask = A bitmask indicating which bits changed.
        Console.WriteLine("IE_WindowStateChanged::dwWindowStateFlags=" & _
                          CStr(dwWindowStateFlags) & _
                          ", gintIndexOf_IEz=" & _
                          CStr(gintIndexOf_IEz))
        ' Only the new state flags and the index are forwarded. dwValidFlagsMask is not passed on.
        gsIeTabWindowStateChanged(IE, dwWindowStateFlags, gintIndexOf_IEz)
    End Sub
End Class
