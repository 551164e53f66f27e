Imports Microsoft.Win32

''' <summary>
''' 热键列表保存在当前用户注册表 Software\HotkeyManager\Hotkeys 下，按表格顺序每项一个子键 0、1、2……
''' </summary>
Module HotkeyStore
    Public Const REG_KEY As String = "Software\HotkeyManager"
    Private Const ITEMS_KEY As String = REG_KEY & "\Hotkeys"
    '各项的九个值，按 slot 顺序
    Private ReadOnly ValueNames As String() = {"Title", "Hotkey", "Status", "Path", "Argument", "IconPath", "IconIndex", "HotkeyID", "KeyCode"}

    ''' <summary>
    ''' Builds one string column per ValueNames entry, then adds a row for each subkey from 0 to
    ''' SubKeyCount-1, opened by number; this relies on the contiguous names that
    ''' WriteHotkeyItemToRegistry gives. An absent value reads as an empty string.
    ''' </summary>
    Public Function GetHotkeyItems() As DataTable
        Dim dtb As New DataTable
        For Each strName As String In ValueNames
            dtb.Columns.Add(strName)
        Next
        ' The key is Nothing when no list was ever saved, which gives a table with columns but no
        ' rows.
        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(ITEMS_KEY)
            If key IsNot Nothing Then
                For i As Integer = 0 To key.SubKeyCount - 1
                    Using item As RegistryKey = key.OpenSubKey(i.ToString)
                        dtb.Rows.Add(ValueNames.Select(Function(n) item.GetValue(n, "")).ToArray)
                    End Using
                Next
            End If
        End Using
        Return dtb
    End Function

    Public Sub DeleteAllHotkeyItems()
        ' False suppresses the error when the key is absent; because writing appends after the
        ' existing subkeys, clearing first lets a list be rewritten from 0.
        Registry.CurrentUser.DeleteSubKeyTree(ITEMS_KEY, False)
    End Sub

    ''' <summary>
    ''' 在列表末尾写入一项：title, hotkey, status, path, argument, icon path, icon index, hotkey ID, key code
    ''' </summary>
    Public Sub WriteHotkeyItemToRegistry(ParamArray Values As String())
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(ITEMS_KEY)
            ' The new subkey is named by the current count: with 0, 1 and 2 present, it becomes 3.
            Using item As RegistryKey = key.CreateSubKey(key.SubKeyCount.ToString)
                For i As Integer = 0 To ValueNames.Length - 1
                    ' Values must hold at least nine strings in ValueNames order; fewer throws
                    ' IndexOutOfRangeException.
                    item.SetValue(ValueNames(i), Values(i))
                Next
            End Using
        End Using
    End Sub
End Module
