''' <summary>
''' 名前置換 画面
''' </summary>
Public Class frmReplaceTabTitle2

    ''' <summary>
    ''' Cancel sets the shared return code to -1, so the caller can tell a cancelled dialog from an
    ''' accepted one, which returns 0.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        gintRtnForm = -1
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' The URL and old-name fields are both required: a blank or all-space field gets focus and
        ' the form stays open, leaving gintRtnForm unchanged.
        If Trim(txtURL.Text) = "" Then
            txtURL.Focus()
            Exit Sub
        End If

        If Trim(txtOld.Text) = "" Then
            txtOld.Focus()
            Exit Sub
        End If

        gintRtnForm = 0
        Me.Close()
    End Sub

    ''' <summary>
    ''' 検索条件設定
    ''' </summary>
    Public Sub gsSetMatch(ByVal strMatch As String)
        ' The input is trimmed, so " W" selects optMatchW; any other value, including an empty
        ' string, falls back to optMatchP.
        Select Case Trim(strMatch)
            Case "W"
                optMatchW.Checked = True
            Case "S"
                optMatchS.Checked = True
            Case Else
                optMatchP.Checked = True
        End Select

    End Sub

    ''' <summary>
    ''' 検索条件取得
    ''' </summary>
    Public Function gfGetMatch() As String
        ' "P" is the default, so the result is "P" even when no option is checked; this reverses
        ' the mapping in gsSetMatch.
        gfGetMatch = "P"
        If optMatchW.Checked Then
            gfGetMatch = "W"
        End If
        If optMatchS.Checked Then
            gfGetMatch = "S"
        End If
        If optMatchP.Checked Then
            gfGetMatch = "P"
        End If

    End Function

End Class
