Imports System.IO
Imports HotkeyManager
Imports Xunit

Partial Public Class HotkeyManagerTests
    ''' <summary>
    ''' This is the file frmAddFrom writes when an item is chosen; each test asserts that it is gone
    ''' after an add or a cancel.
    ''' </summary>
    Private ReadOnly TmpFile As String = Environment.ExpandEnvironmentVariables("%temp%\AddFromMenu.tmp")

    ''' <summary>Clicks the button of frmMain while a user picks in the helper's window with these keys.</summary>
    Sub AddFrom(frm As frmMain, button As String, window As String, typed As String)
        ' Started before the click: xdotool waits for a visible window with this title, pauses 1
        ' s, then sends the keys 200 ms apart, and timeout ends it after 20 s.
        Dim user As Process = Process.Start("timeout", "20 xdotool search --sync --onlyvisible --name """ & window & """ sleep 1 key --delay 200 " & typed)
        Answering(Sub() Raise(frm, button), Answer(Keys.F10 Or Keys.Control))
        ' Waiting for xdotool keeps its keys from reaching a later window.
        user.WaitForExit()
    End Sub

    ''' <summary>The helper cancelled: no row, no temp file.</summary>
    Sub CancelAddsNothing(frm As frmMain, button As String, window As String)
        ' Escape triggers the form's Cancel button, which closes the form without writing
        ' anything.
        AddFrom(frm, button, window, "Escape")
        Assert.Equal(0, Grid(frm).Rows.Count)
        Assert.False(File.Exists(TmpFile))
    End Sub

    Function Row(frm As frmMain) As String()
        ' Skip(1) drops the first cell, so the remaining cells start with the title, followed by
        ' hotkey, status and path.
        Return Grid(frm).Rows(0).Cells.Cast(Of DataGridViewCell).Skip(1).Select(Function(c) CStr(c.Value)).ToArray
    End Function

    <Fact>
    Sub AddStartMenuHotkey()
        ' Mono maps ApplicationData to XDG_CONFIG_HOME, so the Start Menu folder below lies inside
        ' Temp.
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Temp)
        ' The Tools subfolder checks that the search recurses; the empty file only needs its name.
        Dim link As String = Path.Combine(Directory.CreateDirectory(Path.Combine(Temp, "Microsoft", "Windows", "Start Menu", "Programs", "Tools")).FullName, "Editor.lnk")
        File.WriteAllText(link, "")
        Dim frm As frmMain = NewMain()
        CancelAddsNothing(frm, "biAddStartMenu_Click", "Add Start Menu Hotkey")

        AddFrom(frm, "biAddStartMenu_Click", "Add Start Menu Hotkey", "Return")
        Assert.Equal({"Editor", "Ctrl+F10", "Enabled", link}, Row(frm).Take(4))
        Assert.Equal({"Editor"}, Saved(0))
        Assert.False(File.Exists(TmpFile))
    End Sub

    <Fact>
    Sub AddUtilityHotkey()
        Environment.SetEnvironmentVariable("windir", "C:\Windows")
        Dim frm As frmMain = NewMain()
        CancelAddsNothing(frm, "biAddUtility_Click", "Add Utility Hotkey")

        ' Down Down moves from the preselected first row to the third utility; the grid row puts
        ' the argument before the icon path and index, unlike the field order in the lines of
        ' Utilities.txt.
        AddFrom(frm, "biAddUtility_Click", "Add Utility Hotkey", "Down Down Return")
        Assert.Equal({"Device Manager", "Ctrl+F10", "Enabled", "C:\Windows\System32\mmc.exe", "devmgmt.msc", "C:\Windows\System32\devmgr.dll", "0"}, Row(frm).Take(7))
    End Sub

    <Fact>
    Sub AddWindowsAppHotkey()
        ' Mono maps LocalApplicationData to XDG_DATA_HOME, so the Packages folder is looked for
        ' under Temp.
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Temp)
        Directory.CreateDirectory(Path.Combine(Temp, "Packages", "Microsoft.WindowsCalculator_8wekyb3d8bbwe"))
        Environment.SetEnvironmentVariable("windir", "C:\Windows")
        Dim frm As frmMain = NewMain()
        CancelAddsNothing(frm, "biAddWindowsApp_Click", "Add Windows App Hotkey")

        AddFrom(frm, "biAddWindowsApp_Click", "Add Windows App Hotkey", "Return")
        Assert.Equal({"Microsoft.WindowsCalculator", "Ctrl+F10", "Enabled", "C:\Windows\explorer.exe", "shell:AppsFolder\Microsoft.WindowsCalculator_8wekyb3d8bbwe!App"}, Row(frm).Take(5))
    End Sub
End Class
