''' <summary>
''' INI helpers built on the ANSI kernel32 profile calls. Values must fit the fixed buffers below or
''' they come back cut short.
''' </summary>
Module modReadWriteDataFile

    '  Windows API Calls to process INI files.

    Declare Function GetPrivateProfileString Lib "kernel32" Alias _
        "GetPrivateProfileStringA" _
        (ByVal lpApplicationName As String, ByVal lpKeyName As String, _
        ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal _
        lSize As Integer, ByVal lpFileName As String) As Integer


    ' Key and value go in as plain strings, so that Nothing reaches the call as NULL (Mono's copy
    ' back of a Declare's strings can't take Nothing).
    Declare Function WritePrivateProfileString Lib "kernel32" Alias _
        "WritePrivateProfileStringA" (ByVal lpApplicationName As String, _
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpKeyName As String, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpString As String, ByVal lpFileName As String) _
        As Integer


    ' Public Constants.
    '
    ' If you frequently use Tab characters in INI files,
    ' consider making a TAB constant here, too. Same
    ' for escape and other non-displayable characters.

    Public Const gintMAX_SIZE = 256 '' File Buffer size
    Public Const gstrNULL = ""      ''Null String
    ''' <summary>
    ''' Larger buffer for ReadIniFileDS. It stays below Short.MaxValue, which StripTerminator's
    ''' position variable relies on.
    ''' </summary>
    Public Const gintMAX_SIZEDS = 8192 ''Buffer size for Data Segment

    '************************************
    ' General Declarations for Read/Write Data Fie(*.ini,*.cnf)
    '      Functions:
    '        WriteIniFile()
    '        ReadIniFile()
    '        ReadIniFileDS()
    '        StripTerminator()
    '
    ' These functions help with INI file access. Bear in mind the
    ' maximum file size for INI files is 64k, so don't use INI files for
    ' databases or other large-volume storage. A good guideline is
    ' that if you need to store more than maybe 10k of text, the INI
    ' file is not the place to store it.
    '
    '************************************

    Function ReadIniFile(ByVal strIniFile As String, _
                         ByVal strSection As String, ByVal strKey As String) As String

        Dim strRead As String   'The value we're reading from the file
        Dim strDefault As String 'The default (empty string)
        Dim intRet As Integer   'Return value from Windows API call


        strRead = Space$(gintMAX_SIZE) 'Make room for result
        strDefault = ""                 'Set default result

        intRet = GetPrivateProfileString(strSection, strKey, strDefault, strRead, gintMAX_SIZE, strIniFile)

        ' A zero count covers both a missing key and a key with an empty value, so both return "".
        If (intRet > 0) Then            'If we got a non-zero result...
            ReadIniFile = StripTerminator(strRead)
        Else
            ReadIniFile = ""            'Otherwise, return empty string
        End If

    End Function

    Function ReadIniFileDS(ByRef strRead As String, ByVal strIniFile As String, _
                           ByVal strSection As String, ByVal strKey As String) As Boolean

        Dim intRet As Integer            'Return value from Windows API call
        Dim strDefault As String         'The default

        On Error GoTo MyErrorHandler

        strRead = Space$(gintMAX_SIZEDS)
        ' Chr(1) marks "key not found", so an absent key can be told apart from an empty one.
        strDefault = Chr(1)

        intRet = GetPrivateProfileString(strSection, strKey, strDefault, strRead, gintMAX_SIZEDS, strIniFile)

        If (intRet > 0) Then                               'If we get a successful result...
            strRead = StripTerminator(strRead)
            ' Only the Chr(1) default gives back exactly Chr(1). So False means the section or key
            ' is absent.
            If strDefault = strRead Then                   'False if nothing was returned
                ReadIniFileDS = False
            Else
                ReadIniFileDS = True
            End If
        Else
            ' A present key with an empty value returns zero characters and counts as found.
            strRead = ""
            ReadIniFileDS = True
        End If


        Exit Function

' On error the function stays False and strRead may hold the padded buffer.
MyErrorHandler:
        MsgBox("ReadIniFileDS(): " & Err.Description, MsgBoxStyle.OkOnly, "system error")
        Exit Function

    End Function

    Function StripTerminator(ByVal strString As String) As String

        Dim intZeroPos As Short

        intZeroPos = InStr(strString, Chr(0))

        ' Without a null the padded buffer, trailing spaces included, is returned unchanged.
        If intZeroPos > 0 Then
            StripTerminator = Left$(strString, intZeroPos - 1)
        Else
            StripTerminator = strString
        End If

    End Function

    Function WriteIniFile(ByVal strIniFile As String, _
                          ByVal strSection As String, ByVal strKey As String, ByVal strVal As String) As Integer

        Dim intRet As Integer            'Return value from Windows API call

        intRet = WritePrivateProfileString(strSection, strKey, strVal, strIniFile)

        ' Zero means the write failed; any other value means success.
        WriteIniFile = intRet

    End Function

End Module
