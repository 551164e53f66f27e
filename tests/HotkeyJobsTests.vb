Imports System.IO
Imports System.Threading
Imports HotkeyManager
Imports Xunit

Partial Public Class HotkeyManagerTests
    ''' <summary>
    ''' The tests call these Win32 functions directly with window handle -1, so they can probe a
    ''' combination or hold one apart from any form.
    ''' </summary>
    Private Declare Function RegisterHotKey Lib "User32.dll" (hwnd As IntPtr, id As Integer, modifiers As Integer, vk As Integer) As Integer
    Private Declare Function UnregisterHotKey Lib "User32.dll" (hwnd As IntPtr, id As Integer) As Integer
    Private Declare Function GlobalDeleteAtom Lib "kernel32.dll" (atom As UShort) As Integer
    ''' <summary>
    ''' These are RegisterHotKey modifier bits and virtual-key codes. Ctrl (2) plus Shift (4) gives
    ''' 6, Alt is 1, and F11 and F12 are 122 and 123; the last two are also the key codes the store
    ''' keeps.
    ''' </summary>
    Private Const CtrlShift As Integer = 6, F12 As Integer = 123, Alt As Integer = 1, F11 As Integer = 122
    ''' <summary>
    ''' xUnit builds a new class instance for each test, so every test writes its scripts and files
    ''' into its own fresh directory.
    ''' </summary>
    Private ReadOnly Temp As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString)).FullName

    ''' <summary>Whether a combination is registered: Windows, and its stand-in, refuse a taken one.</summary>
    Shared Function Taken(modifiers As Integer, vk As Integer) As Boolean
        ' RegisterHotKey returns zero when it cannot register, which here means the combination is
        ' already held.
        If RegisterHotKey(New IntPtr(-1), 1, modifiers, vk) = 0 Then Return True
        ' Releasing the probe at once keeps Taken from leaving the combination held for later
        ' checks.
        UnregisterHotKey(New IntPtr(-1), 1)
        Return False
    End Function

    ''' <summary>Whether the atom is gone: deleting it fails.</summary>
    Shared Function Freed(row As DataGridViewRow) As Boolean
        ' Cell 8 holds the atom used as the row's hotkey id. GlobalDeleteAtom returns zero on
        ' success, so a nonzero result means the atom no longer existed.
        Return GlobalDeleteAtom(CUShort(row.Cells(8).Value)) <> 0
    End Function

    ''' <summary>Answers the file dialog with file (or the folder dialog with OK), then frmHotkey with the keys (Cancel for none).</summary>
    Shared Function Answer(key As Keys, Optional file As String = Nothing) As Action(Of Form)
        Return Sub(f)
                   ' The lambda tells the dialogs apart by type: frmHotkey gets the keys, and any
                   ' other form is the file or folder dialog.
                   If TypeOf f Is frmHotkey Then
                       ' Keys.None stands for choosing no hotkey, and it is answered with Cancel
                       ' instead.
                       If key = Keys.None Then Press(f, "Cancel") : Return
                       Send(Part(f, "tbKeys"), key)
                       Press(f, "OK")
                   ElseIf file Is Nothing Then
                       Press(f, "OK")
                   Else
                       ' The file-name box is taken as the first editable ComboBox, meaning its
                       ' DropDown style rather than DropDownList.
                       f.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                       Press(f, "Open")
                   End If
               End Sub
    End Function

    ''' <summary>
    ''' Writes an empty tool.sh into Temp and adds it through biAddFile_Click, answering both
    ''' dialogs. Repeated calls reuse the same path.
    ''' </summary>
    Function AddFile(frm As frmMain, key As Keys) As String
        Dim file As String = Path.Combine(Temp, "tool.sh")
        IO.File.WriteAllText(file, "")
        Answering(Sub() Raise(frm, "biAddFile_Click"), Answer(key, file))
        Return file
    End Function

    Function Saved(slot As Integer) As String()
        ' The store has no grid column 0, so slot n is grid cell n+1. For example, slot 8 is cell
        ' 9 (the key code, "123" for F12), and slot 2 is the status.
        Return GetHotkeyItems.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(slot))).ToArray
    End Function

    Sub SelectRow(frm As frmMain, i As Integer)
        Grid(frm).Rows(i).Selected = True
        ' SetControlStatus makes the form act on the new selection, filling the edit boxes and
        ' enabling the row buttons.
        Raise(frm, "SetControlStatus")
    End Sub

    <Fact>
    Sub AddFileAndFolderHotkeys()
        Dim frm As frmMain = NewMain()
        Dim file As String = AddFile(frm, Keys.F12 Or Keys.Control Or Keys.Shift)
        Dim row As DataGridViewRow = Grid(frm).Rows(0)
        ' Cells 1–4 hold the title, hotkey text, status and path. The title "tool" is the file
        ' name without its extension.
        Assert.Equal({"tool", "Ctrl+Shift+F12", "Enabled", file}, {1, 2, 3, 4}.Select(Function(i) row.Cells(i).Value))
        Assert.NotEqual(0, CInt(row.Cells(8).Value))
        Assert.True(Taken(CtrlShift, F12))
        Assert.Equal({"tool"}, Saved(0))

        ' Neither a second row with a combination already in use nor a cancelled folder add may
        ' create a row.
        AddFile(frm, Keys.F12 Or Keys.Control Or Keys.Shift)
        Answering(Sub() Raise(frm, "biAddFolder_Click"), Answer(Keys.None))
        Assert.Equal(1, Grid(frm).Rows.Count)

        Answering(Sub() Raise(frm, "biAddFolder_Click"), Answer(Keys.F11 Or Keys.Alt))
        Dim home As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        ' The folder dialog, accepted unchanged, yields the user's Personal folder, and its folder
        ' name becomes the title.
        Assert.Equal({New DirectoryInfo(home).Name, home}, {1, 4}.Select(Function(i) Grid(frm).Rows(1).Cells(i).Value))
        Assert.True(Taken(Alt, F11))
        ' Rows are stored in grid order, so reversing gives Alt+F11 (122) from row 1 before
        ' Ctrl+Shift+F12 (123) from row 0.
        Assert.Equal({"122", "123"}, Saved(8).Reverse)
    End Sub

    <Fact>
    Sub PressedHotkeyStartsItsRow()
        Dim frm As frmMain = NewMain()
        Dim script As String = Path.Combine(Temp, "run.sh"), out As String = Path.Combine(Temp, "out")
        ' The script appends its arguments as one line to out, so each launch leaves exactly one
        ' line.
        File.WriteAllText(script, "#!/bin/sh" & vbLf & "echo ""$@"" >> " & out & vbLf)
        Process.Start("chmod", "+x " & script).WaitForExit()
        Grid(frm).Rows.Add(Nothing, "Run", "Ctrl+F1", "Enabled", script, "one two", "", "0", "49999", "112")
        ' This row points at a file that does not exist.
        Grid(frm).Rows.Add(Nothing, "Moved", "Ctrl+F2", "Enabled", Path.Combine(Temp, "gone.sh"), "", "", "0", "49997", "113")
        For Each id As Integer In {49997, 49998, 49999}
            ' &H312 is WM_HOTKEY, and wParam carries the hotkey id. Id 49998 matches no row and
            ' 49997 is the missing file, so only the 49999 row should write.
            Dim m As Message = Message.Create(frm.Handle, &H312, New IntPtr(id), IntPtr.Zero)
            Raise(frm, "WndProc", m)
        Next
        WaitFor(Function() File.Exists(out))
        ' The extra wait gives any other launch time to write before the file is checked for a
        ' single line.
        Thread.Sleep(500)
        Assert.Equal({"one two"}, File.ReadAllLines(out))
    End Sub

    <Fact>
    Sub DisableThenEnable()
        Dim frm As frmMain = NewMain()
        AddFile(frm, Keys.F12 Or Keys.Control Or Keys.Shift)
        SelectRow(frm, 0)
        Raise(frm, "biDisable_Click")
        Dim row As DataGridViewRow = Grid(frm).Rows(0)
        Assert.Equal("Disabled", row.Cells(3).Value)
        ' A disabled row is greyed out and its combination is released, while the row stays in the
        ' grid and in the store.
        Assert.Equal(Color.DarkGray, row.DefaultCellStyle.ForeColor)
        Assert.Equal({"Disabled"}, Saved(2))
        Assert.False(Taken(CtrlShift, F12))
        Assert.True(Part(frm, "biEnable").Enabled)

        Raise(frm, "biEnable_Click")
        Assert.Equal("Enabled", row.Cells(3).Value)
        Assert.Equal({"Enabled"}, Saved(2))
        Assert.True(Taken(CtrlShift, F12))
    End Sub

    <Fact>
    Sub EditSavesTitleAndHotkey()
        Dim frm As frmMain = NewMain()
        AddFile(frm, Keys.F12 Or Keys.Control Or Keys.Shift)
        SelectRow(frm, 0)
        Part(frm, "tbTitle").Text = "Tool"
        Dim click As New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)
        ' Clicking tbHotkey opens frmHotkey, which Answer fills with Alt+F11. btnSave_Click then
        ' writes the title and key into the row, registers the new combination and frees the old
        ' one.
        Answering(Sub() Raise(frm, "tbHotkey_MouseClick", Nothing, click), Answer(Keys.F11 Or Keys.Alt))
        Raise(frm, "btnSave_Click")
        Assert.Equal({"Tool", "Alt+F11", "122"}, {1, 2, 9}.Select(Function(i) CStr(Grid(frm).Rows(0).Cells(i).Value)))
        Assert.Equal({"Tool"}, Saved(0))
        Assert.True(Taken(Alt, F11))
        Assert.False(Taken(CtrlShift, F12))

        ' A disabled row keeps the new key, which Enable then registers.
        Raise(frm, "biDisable_Click")
        ' Saving on a disabled row stores key code 123 but leaves the combination unregistered
        ' until Enable.
        Answering(Sub() Raise(frm, "tbHotkey_MouseClick", Nothing, click), Answer(Keys.F12 Or Keys.Control Or Keys.Shift))
        Raise(frm, "btnSave_Click")
        Assert.Equal({"123"}, Saved(8))
        Assert.False(Taken(CtrlShift, F12))
        Raise(frm, "biEnable_Click")
        Assert.True(Taken(CtrlShift, F12))
        Assert.False(Taken(Alt, F11))

        ' A combination that another program holds leaves the row disabled.
        RegisterHotKey(New IntPtr(-1), 2, Alt, F11)
        ' Handle -1 already holds Alt+F11 under id 2, so the form's registration of it fails.
        Answering(Sub() Raise(frm, "tbHotkey_MouseClick", Nothing, click), Answer(Keys.F11 Or Keys.Alt))
        Raise(frm, "btnSave_Click")
        ' The hold is released straight after saving, so it is gone before any assertion can fail.
        UnregisterHotKey(New IntPtr(-1), 2)
        Assert.Equal({"Disabled"}, Saved(2))
        Assert.True(Part(frm, "biEnable").Enabled)
    End Sub

    <Fact>
    Sub RemoveAndRemoveAllAskFirst()
        Dim frm As frmMain = NewMain()
        AddFile(frm, Keys.F12 Or Keys.Control Or Keys.Shift)
        AddFile(frm, Keys.F11 Or Keys.Alt)
        SelectRow(frm, 0)
        ' Both rows are kept because Freed reads cell 8 even after a row leaves the grid.
        Dim first As DataGridViewRow = Grid(frm).Rows(0), second As DataGridViewRow = Grid(frm).Rows(1)
        ' Setting DialogResult closes the confirmation, and No must leave both rows and their
        ' hotkeys in place.
        Answering(Sub() Raise(frm, "biRemove_Click"), Sub(f) f.DialogResult = DialogResult.No)
        Answering(Sub() Raise(frm, "biRemoveAll_Click"), Sub(f) f.DialogResult = DialogResult.No)
        Assert.Equal(2, Grid(frm).Rows.Count)
        Assert.True(Taken(CtrlShift, F12))

        ' Remove acts on the selected row 0, frees its combination and atom, and leaves only key
        ' code 122 in the store.
        Answering(Sub() Raise(frm, "biRemove_Click"), Sub(f) f.DialogResult = DialogResult.Yes)
        Assert.Equal(1, Grid(frm).Rows.Count)
        Assert.False(Taken(CtrlShift, F12))
        Assert.True(Freed(first))
        Assert.Equal({"122"}, Saved(8))

        Answering(Sub() Raise(frm, "biRemoveAll_Click"), Sub(f) f.DialogResult = DialogResult.Yes)
        Assert.Equal(0, Grid(frm).Rows.Count)
        Assert.False(Taken(Alt, F11))
        Assert.True(Freed(second))
        Assert.Empty(Saved(0))
    End Sub

    <Fact>
    Sub CloseFreesEveryHotkey()
        Dim frm As frmMain = NewMain()
        AddFile(frm, Keys.F12 Or Keys.Control Or Keys.Shift)
        AddFile(frm, Keys.F11 Or Keys.Alt)
        SelectRow(frm, 1)
        Raise(frm, "biDisable_Click")
        ' Closing frees row 0's combination and every row's atom, the disabled row 1 included.
        Raise(frm, "frmMain_FormClosing", frm, New FormClosingEventArgs(CloseReason.UserClosing, False))
        Assert.False(Taken(CtrlShift, F12))
        Assert.True(Grid(frm).Rows.Cast(Of DataGridViewRow).All(AddressOf Freed))
        ' Emptying Forms keeps Dispose from closing this form a second time.
        Forms.Clear()
    End Sub
End Class
