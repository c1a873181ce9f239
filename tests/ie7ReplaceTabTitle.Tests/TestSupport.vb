<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test starts with its own LocalApplicationData folder and IE_TABS file, and the program's
''' forms are made and driven on the test's own thread.
''' </summary>
Module TestSupport
    Friend Home As String
    Friend TabsFile As String

    Friend Sub Fresh()
        ' The tabs of an earlier test close first, so that no old event reaches the new table.
        Home = Path.Combine(Path.GetTempPath(), "rtt-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Home)
        TabsFile = Path.Combine(Home, "ie-tabs.txt")
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Home)
        Environment.SetEnvironmentVariable("IE_TABS", TabsFile)
        Dim closed As Object = CreateObject("Shell.Application").Windows
        gsInitIe7Object()
        RTT_CNF_FILE = CnfFile()
    End Sub

    Friend Function CnfDir() As String
        Return Path.Combine(Home, "Galmetec Software", "ie7ReplaceTabTitle")
    End Function

    Friend Function CnfFile() As String
        Return Path.Combine(CnfDir(), "ie7ReplaceTabTitle.ini")
    End Function

    ''' <summary>Lines "window|URL|title" of the IE_TABS file.</summary>
    Friend Sub WriteTabs(ParamArray lines As String())
        File.WriteAllText(TabsFile, String.Join(vbLf, lines).Replace("|", vbTab) & vbLf)
    End Sub

    ''' <summary>Rules "URL|MATCH|OLD|NEW|SUFFIX" in the config file, as psSaveData writes them.</summary>
    Friend Sub WriteRules(ParamArray rules As String())
        Directory.CreateDirectory(CnfDir())
        Dim s As String = "[Management]" & vbLf & "Count=" & rules.Length & vbLf & "[Replace]" & vbLf
        For i As Integer = 1 To rules.Length
            Dim f As String() = rules(i - 1).Split("|"c)
            s &= String.Format("URL{0}={1}\nMATCH{0}={2}\nOLD{0}=S{3}E\nNEW{0}=S{4}E\nSUFFIX{0}=S{5}E\n", i, f(0), f(1), f(2), f(3), f(4)).Replace("\n", vbLf)
        Next
        File.WriteAllText(CnfFile(), s)
    End Sub

    ''' <summary>The main window, made and shown as the program does.</summary>
    Friend Function Open() As frmReplaceTabTitle
        Dim f As New frmReplaceTabTitle
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Friend Function Title(ByVal intIndex As Integer) As String
        Return gtypIEz(intIndex).ie.LocationName
    End Function

    ''' <summary>Answers the next modal dialog (or message box) once it shows.</summary>
    Friend Sub Answer(ByVal act As Action(Of Form))
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               Dim f As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(x) x.Modal And x.Visible)
                               If f IsNot Nothing Then
                                   t.Dispose()
                                   act(f)
                               End If
                           End Sub
        t.Start()
    End Sub

    Friend Function Rows(ByVal f As frmReplaceTabTitle) As String()
        Return f.ListView1.Items.Cast(Of ListViewItem)().Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))).ToArray()
    End Function
End Module
