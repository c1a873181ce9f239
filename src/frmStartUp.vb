''' <summary>
''' スプラッシュ画面
''' </summary>
Friend Class frmStartUp

	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub

    Private Sub frmStartUp_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' Any key press closes the splash screen.
        Me.Close()
    End Sub

    Private Sub frmStartUp_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' The form closes first; the character is then written back unchanged and is marked
        ' handled only when its code is 0.
        Me.Close()
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub frmStartUp_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The wait cursor stays while the splash is open, and the FormClosed handler restores the
        ' default cursor.
        Cursor.Current = Cursors.WaitCursor

        'バージョン表示
        lblTittle.Text = "ie7ReplaceTabTitle"
        lblVersion.Text = "Version 1.1.0"
        lblMsg.Text = ""
        ' Goes through gsSetMsg so the status text shows at once, not at the next normal repaint.
        gsSetMsg("Initializing...")

    End Sub

    Private Sub frmStartUp_FormClosed(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' メッセージ表示
    ''' </summary>
    ''' <param name="strMsg">[IN]メッセージ</param>
    Public Sub gsSetMsg(ByRef strMsg As String)
        lblMsg.Text = strMsg
        ' Refresh repaints the label at once, so each status message shows even while the caller
        ' keeps the UI thread busy.
        lblMsg.Refresh()
    End Sub

    Private Sub timStartup_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' A timer tick closes the splash, just as a key press does.
        Me.Close()
    End Sub

End Class
