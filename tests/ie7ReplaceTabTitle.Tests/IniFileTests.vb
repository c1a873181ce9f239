''' <summary>modReadWriteDataFile through the kernel32 stand-in, on a file with a Windows path.</summary>
Public Class IniFileTests
    ''' <summary>
    ''' Each test instance gets its own directory under the temp folder, written with backslashes as
    ''' a Windows path; the constructor turns them back into slashes to create it.
    ''' </summary>
    Private ReadOnly strFile As String = Path.Combine(Path.GetTempPath(), "rtt-" & Guid.NewGuid().ToString("N")).Replace("/", "\") & "\a.ini"

    Public Sub New()
        Directory.CreateDirectory(Path.GetDirectoryName(strFile.Replace("\", "/")))
    End Sub

    <Fact>
    Sub RoundTrip_KeepsSpacesInsideMarkers_MissingKeyIsEmpty()
        Assert.NotEqual(0, WriteIniFile(strFile, "Replace", "OLD1", "S  two  words E"))
        ' The S and E markers keep the inner spaces, and the section and key are found whatever
        ' their case.
        Assert.Equal("  two  words ", gfPullOutBothEnds(ReadIniFile(strFile, "replace", "old1")))
        Assert.Equal("", ReadIniFile(strFile, "Replace", "NEW1"))
        Assert.Equal("", ReadIniFile(strFile, "Other", "OLD1"))
    End Sub

    <Fact>
    Sub ReadIniFileDS_TellsAbsentKeyFromEmptyOne()
        WriteIniFile(strFile, "S", "Empty", "")
        Dim strRead As String = Nothing
        ' A key written with an empty value counts as present, unlike a key never written.
        Assert.True(ReadIniFileDS(strRead, strFile, "S", "Empty"))
        Assert.Equal("", strRead)
        Assert.False(ReadIniFileDS(strRead, strFile, "S", "Absent"))
    End Sub

    <Fact>
    Sub NothingKey_RemovesSection_ChangedValueReplacesLine()
        WriteIniFile(strFile, "Management", "Count", "1")
        WriteIniFile(strFile, "Replace", "URL1", "a")
        WriteIniFile(strFile, "Settings", "chkMostTop", "1")
        WriteIniFile(strFile, "Management", "Count", "2")
        ' A Nothing key drops the whole Replace section, and the second write of Count replaces
        ' its line instead of adding one.
        WriteIniFile(strFile, "Replace", Nothing, Nothing)
        Assert.Equal({"[Management]", "Count=2", "[Settings]", "chkMostTop=1"}, File.ReadAllLines(strFile.Replace("\", "/")))
    End Sub
End Class
