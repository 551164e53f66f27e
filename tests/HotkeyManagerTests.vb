Imports System.Threading
Imports Microsoft.Win32
Imports HotkeyManager
Imports W10MPCL
Imports Xunit

Partial Public Class HotkeyManagerTests
    Implements IDisposable
    ''' <summary>
    ''' Holds every form NewMain builds, so Dispose can close each one and free its hotkeys.
    ''' </summary>
    Private ReadOnly Forms As New List(Of frmMain)

    Public Sub New()
        ' Deleting the program's registry key before each test keeps rows and options stored by
        ' another test from leaking in. MinToTray is reset for the same reason.
        Registry.CurrentUser.DeleteSubKeyTree(REG_KEY, False)
        MinToTray = False
    End Sub

    ''' <summary>Frees the hotkeys of the test's forms, as closing them does.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each frm As frmMain In Forms
            ' frmMain_FormClosing is what unregisters the hotkeys and deletes their atoms.
            Raise(frm, "frmMain_FormClosing", frm, New FormClosingEventArgs(CloseReason.UserClosing, False))
        Next
    End Sub

    ''' <summary>frmMain as its Load leaves it behind the licence check, built without that Load.</summary>
    Function NewMain() As frmMain
        Dim frm As New frmMain
        ' A delegate built by name for the same target and method compares equal to the handler
        ' attached in the constructor, so RemoveHandler detaches frmMain_Load.
        RemoveHandler frm.Load, CType([Delegate].CreateDelegate(GetType(EventHandler), frm, "frmMain_Load"), EventHandler)
        ' frmHotkey writes its result into this field's form, which is how NewHotKeys and
        ' NewKeyCode reach the form under test.
        frmHotkey.objFrmMain = frm
        Forms.Add(frm)
        Return frm
    End Function

    Shared Function Grid(frm As frmMain) As DataGridView
        Return Part(frm, "dgvxHotkey")
    End Function

    <Fact>
    Sub StoreKeepsTheGridRowsInOrderWithoutUntitledOnes()
        Dim frm As frmMain = NewMain()
        Grid(frm).Rows.Add(Nothing, "A", "Ctrl+F1", "Enabled", "/a", "-x", "", "0", "49153", "112")
        ' This row has an empty title.
        Grid(frm).Rows.Add(Nothing, "", "Ctrl+F2", "Enabled", "/b", "", "", "0", "49154", "113")
        Grid(frm).Rows.Add(Nothing, "C", "Alt+F3", "Disabled", "/c", "", "/c.ico", "2", "49155", "114")
        ' Storing drops grid column 0 and the untitled row, and keeps the other rows in grid
        ' order, as the two ItemArrays show.
        Raise(frm, "WriteHotkeyItemsToRegistry")
        Dim dtb As DataTable = GetHotkeyItems()
        Assert.Equal(2, dtb.Rows.Count)
        Assert.Equal({"A", "Ctrl+F1", "Enabled", "/a", "-x", "", "0", "49153", "112"}, dtb.Rows(0).ItemArray)
        Assert.Equal({"C", "Alt+F3", "Disabled", "/c", "", "/c.ico", "2", "49155", "114"}, dtb.Rows(1).ItemArray)
        DeleteAllHotkeyItems()
        Assert.Equal(0, GetHotkeyItems.Rows.Count)
    End Sub

    <Fact>
    Sub ControlStatusFollowsTheSelectedRow()
        Dim frm As frmMain = NewMain()
        Raise(frm, "SetDPIScale")
        Assert.NotNull(Part(frm, "biAddWindowsApp").Image)
        ' With no rows, RemoveAll and the edit group are off.
        Raise(frm, "SetControlStatus")
        Assert.False(Part(frm, "biRemoveAll").Enabled)
        Assert.False(Part(frm, "gbEdit").Enabled)

        Grid(frm).Rows.Add(Nothing, "A", "Ctrl+F1", "Enabled", "/a", "", "", "0", "1", "112")
        Grid(frm).Rows.Add(Nothing, "B", "Ctrl+F2", "Disabled", "/b", "", "", "0", "2", "113")
        Grid(frm).Rows(0).Selected = True
        Raise(frm, "SetControlStatus")
        Assert.True(Part(frm, "biRemove").Enabled)
        Assert.True(Part(frm, "biDisable").Enabled)
        Assert.False(Part(frm, "biEnable").Enabled)
        ' Selecting an enabled row turns on Remove and Disable, and copies its hotkey text into
        ' tbHotkey.
        Assert.Equal("Ctrl+F1", Part(frm, "tbHotkey").Text)

        Grid(frm).Rows(1).Selected = True
        Raise(frm, "SetControlStatus")
        Assert.True(Part(frm, "biEnable").Enabled)
        Assert.False(Part(frm, "biDisable").Enabled)
        Assert.Equal("B", Part(frm, "tbTitle").Text)
    End Sub

    <Fact>
    Sub HotkeyDialogGivesTheCombinationOnOkOnly()
        Dim frm As frmMain = NewMain()
        Answering(Sub() Call New frmHotkey().ShowDialog(), Sub(f)
                                                                ' A press of Ctrl alone carries no usable key. Only
                                                                ' the following Ctrl+Shift+F12 press ends up as the
                                                                ' result, with key code 123.
                                                                Send(Part(f, "tbKeys"), Keys.ControlKey Or Keys.Control)
                                                                Send(Part(f, "tbKeys"), Keys.F12 Or Keys.Control Or Keys.Shift)
                                                                Press(f, "OK")
                                                            End Sub)
        Assert.Equal("Ctrl+Shift+F12", frm.NewHotKeys)
        Assert.Equal(123, frm.NewKeyCode)

        frm.NewHotKeys = ""
        Answering(Sub() Call New frmHotkey().ShowDialog(), Sub(f)
                                                                Send(Part(f, "tbKeys"), Keys.A Or Keys.Alt)
                                                                ' On Cancel, NewHotKeys keeps the empty value set
                                                                ' just before.
                                                                Press(f, "Cancel")
                                                            End Sub)
        Assert.Equal("", frm.NewHotKeys)
    End Sub

    <Fact>
    Sub OptionsSaveMinimizeToTray()
        Dim frm As frmMain = NewMain()
        Answering(Sub() Raise(frm, "biOptions_Click"), Sub(f)
                                                            ' The options dialog has exactly one CheckBox, since
                                                            ' Single would throw on none or several.
                                                            f.Controls.OfType(Of CheckBox).Single.Checked = True
                                                            Press(f, "OK")
                                                        End Sub)
        Assert.True(MinToTray)
        ' The option is kept in the shared MinToTray and also written under REG_KEY.
        Assert.True(CBool(Registry.GetValue("HKEY_CURRENT_USER\" & REG_KEY, "MinToTray", False)))
    End Sub

    <Fact>
    Sub MinimizingHidesToTrayAndShowRestoresTheState()
        MinToTray = True
        ' Only a window manager minimizes a window.
        Dim wm As Process = Process.Start("openbox")
        Try
            ' Gives the window manager time to start before the form is shown.
            Thread.Sleep(1000)
            Dim frm As frmMain = NewMain()
            frm.Show()
            frm.WindowState = FormWindowState.Minimized
            ' With MinToTray on, minimizing hides the form and shows the tray icon.
            WaitFor(Function() Not frm.Visible)
            Assert.False(frm.Visible)
            Assert.True(CType(Part(frm, "NotifyIcon1"), NotifyIcon).Visible)
            CType(Part(frm, "mniShow"), ToolStripMenuItem).PerformClick()
            ' A condition that is never true makes WaitFor pump events for its full three seconds.
            WaitFor(Function() False)
            ' Mono, unlike Windows, raises Resize while it shows a minimized window, so the form hides again there.
            Assert.Equal(FormWindowState.Normal, frm.WindowState)
            Assert.False(CType(Part(frm, "NotifyIcon1"), NotifyIcon).Visible)
            frm.Dispose()
        Finally
            ' The window manager is stopped even when an assertion fails, so it does not outlive
            ' the test.
            wm.Kill()
            wm.WaitForExit()
        End Try
    End Sub

    <Fact>
    Sub MultiLanguageShowsTheUsersLanguage()
        ' The language is read from the W10MPCL key, and Finally removes that key and restores
        ' AppTitle, which is shared between tests.
        Registry.SetValue("HKEY_CURRENT_USER\Software\W10MPCL", "Language", "zh_CN")
        Try
            Dim frm As frmMain = NewMain()
            Raise(frm, "MultiLanguage")
            Assert.Equal("热键管理器", AppTitle)
            Assert.Equal("添加文件热键", Part(frm, "biAddFile").Text)
            Assert.Equal("状态", Part(frm, "colStatusTB").HeaderText)
            Assert.Equal("已禁用", Part(frm, "strDisabled"))
        Finally
            Registry.CurrentUser.DeleteSubKeyTree("Software\W10MPCL", False)
            AppTitle = "Hotkey Manager"
        End Try
    End Sub

    <Fact>
    Sub VersionCheckWantsWindows10()
        Const KEY As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion"
        Dim saved As Object = Registry.GetValue(KEY, "CurrentMajorVersionNumber", Nothing)
        Try
            ' SetValue with an Integer writes a DWORD. Major version 6 fails the check and 11
            ' passes it.
            Registry.SetValue(KEY, "CurrentMajorVersionNumber", 6)
            Assert.False(DetectWindowsVersion.WindowsVersionOK)
            Registry.SetValue(KEY, "CurrentMajorVersionNumber", 11)
            Assert.True(DetectWindowsVersion.WindowsVersionOK)
        Finally
            ' Puts back the machine's value, falling back to 10 when none was read.
            Registry.SetValue(KEY, "CurrentMajorVersionNumber", If(saved, 10))
        End Try
    End Sub
End Class
