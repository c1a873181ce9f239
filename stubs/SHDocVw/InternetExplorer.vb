' Stand-in for Internet Explorer 7 (SHDocVw.InternetExplorer): not a browser. Each object is one
' tab of a window listed in the IE_TABS file (see Desktop.vb and README.md); it raises the events
' that a real tab raises when its title or window state changes, or when it closes.
Namespace SHDocVw

    Public Class InternetExplorer
        Public Event BeforeNavigate2(ByVal pDisp As Object, ByRef URL As Object, ByRef Flags As Object, ByRef TargetFrameName As Object, ByRef PostData As Object, ByRef Headers As Object, ByRef Cancel As Boolean)
        Public Event CommandStateChange(ByVal Command As Integer, ByVal Enable As Boolean)
        Public Event DocumentComplete(ByVal pDisp As Object, ByRef URL As Object)
        Public Event DownloadComplete()
        Public Event FileDownload(ByVal ActiveDocument As Boolean, ByRef Cancel As Boolean)
        Public Event NavigateComplete2(ByVal pDisp As Object, ByRef URL As Object)
        Public Event NavigateError(ByVal pDisp As Object, ByRef URL As Object, ByRef Frame As Object, ByRef StatusCode As Object, ByRef Cancel As Boolean)
        Public Event NewWindow2(ByRef ppDisp As Object, ByRef Cancel As Boolean)
        Public Event NewWindow3(ByRef ppDisp As Object, ByRef Cancel As Boolean, ByVal dwFlags As UInteger, ByVal bstrUrlContext As String, ByVal bstrUrl As String)
        Public Event OnQuit()
        Public Event OnVisible(ByVal Visible As Boolean)
        Public Event ProgressChange(ByVal Progress As Integer, ByVal ProgressMax As Integer)
        Public Event PropertyChange(ByVal szProperty As String)
        Public Event StatusTextChange(ByVal Text As String)
        Public Event TitleChange(ByVal Text As String)
        Public Event UpdatePageStatus(ByVal pDisp As Object, ByRef nPage As Object, ByRef fDone As Object)
        Public Event WindowClosing(ByVal IsChildWindow As Boolean, ByRef Cancel As Boolean)
        Public Event WindowStateChanged(ByVal dwWindowStateFlags As UInteger, ByVal dwValidFlagsMask As UInteger)

        ' A tab is known by its window number and its place among that window's lines.
        Friend ReadOnly WindowNumber As Integer
        Friend ReadOnly Place As Integer
        ' The page as the file gives it, and the title the tab shows now.
        Friend PageUrl As String
        Friend PageTitle As String
        Friend Title As String

        Friend Sub New(ByVal intWindow As Integer, ByVal intPlace As Integer, ByVal strUrl As String, ByVal strTitle As String)
            WindowNumber = intWindow
            Place = intPlace
            PageUrl = strUrl
            PageTitle = strTitle
            Title = strTitle
        End Sub

        Public ReadOnly Property FullName As String
            Get
                Return "C:/Program Files/Internet Explorer/iexplore.exe"
            End Get
        End Property

        Public ReadOnly Property Visible As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>The handle of the tab's IE window; all tabs of one window share it.</summary>
        Public ReadOnly Property HWND As Integer
            Get
                Return Desktop.FrameHandle(WindowNumber)
            End Get
        End Property

        Public ReadOnly Property LocationName As String
            Get
                Return If(Title = "", PageUrl, Title)
            End Get
        End Property

        Public ReadOnly Property Document As Object
            Get
                Return New HTMLDocument(Me)
            End Get
        End Property

        ''' <summary>Reloads the page: the title is the page's again.</summary>
        Public Sub Refresh()
            SetTitle(PageTitle)
        End Sub

        Friend Sub Navigate(ByVal strUrl As String, ByVal strTitle As String)
            PageUrl = strUrl
            PageTitle = strTitle
            SetTitle(strTitle)
        End Sub

        Friend Sub SetTitle(ByVal strTitle As String)
            Title = strTitle
            RaiseEvent TitleChange(strTitle)
        End Sub

        ''' <summary>3: shown and enabled; 2: hidden, or its window minimized.</summary>
        Friend Sub SetState(ByVal intFlags As UInteger)
            RaiseEvent WindowStateChanged(intFlags, 3)
        End Sub

        Friend Sub Quit()
            RaiseEvent OnQuit()
        End Sub
    End Class

    ''' <summary>The tab's document: its URL, and its title, which a script may set.</summary>
    Public Class HTMLDocument
        Private ReadOnly ie As InternetExplorer

        Friend Sub New(ByVal objIe As InternetExplorer)
            ie = objIe
        End Sub

        Public ReadOnly Property url As String
            Get
                Return ie.PageUrl
            End Get
        End Property

        Public Property title As String
            Get
                Return ie.Title
            End Get
            Set(ByVal value As String)
                ' The same title again is no change, and raises nothing.
                If value <> ie.Title Then
                    ie.SetTitle(value)
                End If
            End Set
        End Property
    End Class

    ''' <summary>Stand-in for the Windows shell's Shell.Application: its Windows are IE's tabs.</summary>
    <System.Runtime.InteropServices.ProgId("Shell.Application")>
    Public Class ShellApplication
        Public ReadOnly Property Windows As Object
            Get
                Desktop.Sync()
                Return Desktop.Tabs.ToArray()
            End Get
        End Property
    End Class

End Namespace
