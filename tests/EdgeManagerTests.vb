Imports System.IO
Imports Microsoft.Win32
Imports MicrosoftEdgeManager
Imports Xunit

Public Class EdgeManagerTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own fresh folder under the
    ''' temp path.
    ''' </summary>
    Private ReadOnly Temp As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString)).FullName

    <Fact>
    Sub StartOpensThePage()
        Dim opened As Boolean
        ' The timer ticks inside the message loop that Program.Main starts; closing the form ends
        ' Application.Run, so Main returns.
        Dim tmr As New Timer With {.Interval = 200}
        AddHandler tmr.Tick, Sub()
                                 Dim f As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) TypeOf x Is frmProperty2)
                                 ' Checks every 200 ms until the form is found and visible, then
                                 ' closes it.
                                 opened = f IsNot Nothing AndAlso f.Visible
                                 If opened Then f.Close()
                             End Sub
        tmr.Start()
        Program.Main()
        tmr.Dispose()
        Assert.True(opened)
    End Sub

    <Fact>
    Sub BrowseShowsTheChosenFolderAndCancelKeepsIt()
        Dim frm As New frmProperty2
        ' Presetting SelectedPath lets OK choose Temp without browsing; the second round, with
        ' Cancel, must leave the text box as it was.
        CType(Part(frm, "FolderBrowserDialog1"), FolderBrowserDialog).SelectedPath = Temp
        Answering(Sub() Raise(frm, "btnXFavoriteDir_Click"), Sub(f) Press(f, "OK"))
        Assert.Equal(Temp, Part(frm, "txbFavoriteDir").Text)
        CType(Part(frm, "FolderBrowserDialog1"), FolderBrowserDialog).SelectedPath = Path.GetTempPath
        Answering(Sub() Raise(frm, "btnXFavoriteDir_Click"), Sub(f) Press(f, "Cancel"))
        Assert.Equal(Temp, Part(frm, "txbFavoriteDir").Text)
    End Sub

    <Fact>
    Sub ImportCopiesTheFolderAndDeletesTheIconCache()
        ' Expanding the favorites constant then points under Temp, so the copy lands there.
        Environment.SetEnvironmentVariable("LOCALAPPDATA", Temp)
        ' Creates the cache key so that the import has one to delete.
        Registry.ClassesRoot.CreateSubKey(ConstantLists.MICROSOFT_EDGE_FAVICOCACHE_KEY).Close()
        Dim source As String = Directory.CreateDirectory(Path.Combine(Temp, "src", "Bar")).Parent.FullName
        File.WriteAllText(Path.Combine(source, "a.url"), "a")
        File.WriteAllText(Path.Combine(source, "Bar", "b.url"), "b")
        Dim frm As New frmProperty2
        ' With the folder text box not yet set by this test, the import shows no window at all.
        Dim shown As List(Of Form) = Answering(Sub() Raise(frm, "btnXImportFavoriteFile_Click"), Sub(f) f.DialogResult = DialogResult.OK)
        Assert.Empty(shown)

        Part(frm, "txbFavoriteDir").Text = source
        ' Every window the import shows is answered with OK.
        shown = Answering(Sub() Raise(frm, "btnXImportFavoriteFile_Click"), Sub(f) f.DialogResult = DialogResult.OK)
        Dim target As String = Environment.ExpandEnvironmentVariables(ConstantLists.MICROSOFT_EDGE_FAVORITES_DIR_ORIGIN)
        ' b.url inside Bar shows that subfolders are copied along with their content.
        Assert.Equal("b", File.ReadAllText(Path.Combine(target, "Bar", "b.url")))
        Assert.True(File.Exists(Path.Combine(target, "a.url")))
        Assert.Null(Registry.ClassesRoot.OpenSubKey(ConstantLists.MICROSOFT_EDGE_FAVICOCACHE_KEY))
        Assert.Single(shown)
        ' A missing cache key is no error.
        shown = Answering(Sub() Raise(frm, "btnXImportFavoriteFile_Click"), Sub(f) f.DialogResult = DialogResult.OK)
        Assert.Single(shown)
    End Sub

    <Fact>
    Sub ResetRunsBothScriptsOnlyWhenConfirmed()
        Dim log As String = Path.Combine(Temp, "log")
        ' A shell script named powershell.exe appends its arguments as one line to the log, so
        ' each run leaves one line.
        File.WriteAllText(Path.Combine(Temp, "powershell.exe"), "#!/bin/sh" & vbLf & "echo ""$@"" >> " & log & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(Temp, "powershell.exe")).WaitForExit()
        ' Putting Temp first on PATH, with the Unix separator, makes powershell.exe resolve to
        ' this script.
        Environment.SetEnvironmentVariable("PATH", Temp & ":" & Environment.GetEnvironmentVariable("PATH"))
        Dim frm As New frmProperty2
        ' Answering No must run neither script, so the log file is never created.
        Answering(Sub() Raise(frm, "btnXResetAll_Click"), Sub(f) f.DialogResult = DialogResult.No)
        Assert.False(File.Exists(log))

        Dim shown As List(Of Form) = Answering(Sub() Raise(frm, "btnXResetAll_Click"), Sub(f) f.DialogResult = DialogResult.Yes)
        Dim lines As String() = File.ReadAllLines(log)
        ' Answering Yes runs two scripts in order, the Remove-Item of the installer package folder
        ' and then Remove-AppxPackage, and two windows are shown in all.
        Assert.Equal(2, lines.Length)
        Assert.Contains("Remove-Item $env:LOCALAPPDATA\Packages\Microsoft-MicrosoftEdge-Installer_cw5n1h2txyewy ", lines(0))
        Assert.Contains("Remove-AppxPackage", lines(1))
        Assert.Equal(2, shown.Count)
    End Sub
End Class
