Module modReplaceTabTitle

    ' ***
    ' *** MODULE : modReplaceTabTitle.bas
    ' *** CONTAINS COMMON DECLARATIONS FOR THIS PROGRAM
    ' * * *

    ' the version of this program
    ' Version
    '
    '   1.0.0       First release.


    Public Const THIS_APP_NAME As String = "ie7ReplaceTabTitle"
    Public Const THIS_APP_TITTLE As String = "ie7ReplaceTabTitle"
    Public Const THIS_APP_VERSION As String = "1.1.0"
    Public Const THIS_APP_COPYRIGHT As String = "Copyright 2007-2008 Taro Sample(Sample Software)"

    ' the internet url of QUICKSTART
    Public Const URL_QUICKSTART As String = "http://eng.sample-software.example/software/ie7ReplaceTabTitle/help/"

    ' the internet url of HELP
    Public Const URL_HELP As String = "http://eng.sample-software.example/software/ie7ReplaceTabTitle/help/"

    ' this program & cnf(setting) files's directory
    Public RTT_TEMP_DIR As String

    ' this program's ini file name
    Public RTT_INI_FILE As String

    ' this program's configuration file name
    Public RTT_CNF_FILE As String

    Public gintRtnForm As Integer
    Public gstrRtnForm As String
    ' for getting manual_substitute_title.vb
    Public gintRtnForm2 As Integer
    Public gstrRtnForm2 As String

    ' for getting select_profile_name.vbs & ie_change_title.vb
    Public gintRtnForm3 As Integer

    ''' <summary>
    ''' Drops the first and last character, e.g. "[abc]" gives "abc". Text of two characters or
    ''' fewer gives "".
    ''' </summary>
    Function gfPullOutBothEnds(ByVal strText As String) As String
        Dim strPull As String = ""

        If strText.Length > 2 Then
            ''start:=1,length:strText.Length - 2
            strPull = strText.Substring(1, strText.Length - 2)
        End If
        Return strPull

    End Function

    Sub gsOpenUrlOnNewIE(ByVal strUrl As String)
        ' Failures only go to the console, so the user sees no message and the caller gets no
        ' result.
        On Error GoTo errorSettingsOpenUrlOnNewIE

        ' ShellExecute()
        Dim intSuccess As Integer = modApiAndDll.ShellExecute(0, _
          "open", "iexplore.exe", strUrl, 0, SW_SHOWNORMAL)

        Exit Sub

errorSettingsOpenUrlOnNewIE:

        Console.WriteLine("*** gsOpenUrlOnNewIE()::" & Err.Description)

    End Sub


End Module
