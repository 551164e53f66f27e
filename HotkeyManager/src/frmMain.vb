' Main window of a hotkey launcher. It keeps a grid of items, and each item binds a key
' combination to a file, folder, start-menu entry, utility or Windows app, whose target it starts
' when the system reports that hotkey. On load, the stored items are read into the grid, each row
' gets a fresh global atom as its hotkey ID, and enabled rows are registered against this window's
' handle. WndProc then matches each incoming WM_HOTKEY ID against the hidden ID column. Every add,
' enable, disable, edit or remove changes the grid first and then calls
' WriteHotkeyItemsToRegistry, which rebuilds the whole store from the grid. The nine-item row
' array, the hidden columns and the stored field order must stay aligned across loading,
' WriteRowToDataGridView and the store writer.
Imports System.IO
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports W10MPCL.FileDirectoryInfo
Imports W10MPCL
Imports System.ComponentModel


Public Class frmMain
    ''' <summary>
    ''' Status and confirmation texts start in English and are replaced in MultiLanguage for other
    ''' languages, so grid status checks must use these fields rather than literals.
    ''' </summary>
    Private strEnabled As String = "Enabled"
    Private strDisabled As String = "Disabled"
    Private strRemoveConfirm As String = "This action will remove this hotkey item. Do you <b>really want</b> to remove?"
    Private strRemoveAllConfirm As String = "This action will remove all hotkey items. Do you <b>really want</b> to remove?"


    ''' <summary>
    ''' Public so the hotkey dialog can hand back its result. Callers clear NewHotKeys before
    ''' showing the dialog and treat an empty value as a cancel; NewKeyCode is the virtual-key code
    ''' passed to RegisterHotKey.
    ''' </summary>
    Public NewHotKeys As String
    Public NewKeyCode As Integer
    Private DisabledColor As Color = Color.DarkGray

    Private blnInitFinished As Boolean '标记程序完成初始化
    ''' <summary>
    ''' True only while SelectionChanged runs SetControlStatus, so the text boxes it fills do not
    ''' enable the Save button.
    ''' </summary>
    Private selectChanging As Boolean 'dgvxHotkey 选择行(rows)变化时更新控件状态，当原来就是手动初始化标志


    ''' <summary>
    ''' Win32 hotkey and atom calls. The MOD_ values are the standard modifier flags that
    ''' GetModifiers adds together, and WM_HOTKEY is the message WndProc watches for.
    ''' </summary>
    Private Declare Function RegisterHotKey Lib "User32.dll" (ByVal hwnd As IntPtr, ByVal id As Int32, ByVal fsModifiers As Int32, ByVal vk As Int32) As Integer
    Private Declare Function UnregisterHotKey Lib "User32.dll" (ByVal hwnd As IntPtr, ByVal id As Int32) As Integer
    Private Const MOD_ALT As Int32 = &H1
    Private Const MOD_CONTROL As Int32 = &H2
    Private Const MOD_SHIFT As Int32 = &H4
    Private Declare Auto Function GlobalAddAtom Lib "kernel32.dll" Alias "GlobalAddAtom" (ByVal lpString As String) As Integer
    ''' <summary>
    ''' An atom is a 16-bit value, so IDs are narrowed with CUShort before deletion.
    ''' </summary>
    Private Declare Auto Function GlobalDeleteAtom Lib "kernel32.dll" Alias "GlobalDeleteAtom" (ByVal nAtom As UShort) As Integer
    Private Const PM_REMOVE As Int32 = &H1
    Private Const WM_HOTKEY As Int32 = &H312


    '窗体载入
    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Started with blnComArg set, the form opens minimized and off the taskbar; if MinToTray
        ' is set, the Resize handler then moves it to the tray.
        If blnComArg Then '隐藏运行
            Me.WindowState = FormWindowState.Minimized
            Me.ShowInTaskbar = False
        End If

        Dim frm As Form = Nothing
        ' The splash form is shown only in interactive runs, and DoEvents lets it paint before the
        ' slow setup below.
        If blnComArg = False Then
            frm = New frmInitializing
            frm.Show(Me)
            Application.DoEvents()
        End If


        ' MultiLanguage must run first because it may replace AppTitle, which the window title is
        ' built from.
        MultiLanguage()
        Me.Text = AppTitle & " V" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor

        ' Any failed start-up check ends the process at once, before any hotkey or atom has been
        ' created.
        If DetectWindowsVersion.WindowsVersionOK = False Then End
        If InstanceRunning.InstanceRunning = True Then End
        If RegisterPWDOK.RegisteredAndPasswordOK(Me) = False Then End

        Call SetDPIScale()
        Call FormSetting.SetFormAllControlsFontSize(Me)


        ' Gives the hotkey dialog a reference to this form so it can set NewHotKeys and
        ' NewKeyCode.
        frmHotkey.objFrmMain = Me '设置frmHotkey的frmMain对象和变量

        ' These columns hold per-row data (target path, arguments, icon source, hotkey ID, key
        ' code); the user sees only the icon, title, hotkey and status.
        colPathTB.Visible = False
        colArgTB.Visible = False
        colIconPathTB.Visible = False
        colIconIndexTB.Visible = False
        colHotkeyIDTB.Visible = False
        colKeyCodeTB.Visible = False


        dgvxHotkey.ReadOnly = True

        Dim dtb As DataTable = GetHotkeyItems()
        For Each row As DataRow In dtb.Rows
            ' Nine slots: 0 title, 1 hotkey text, 2 status, 3 path, 4 arguments, 5 icon path, 6
            ' icon index, 7 hotkey ID, 8 key code. The copy loop needs the stored table to have at
            ' most nine columns in this order.
            Dim strItem(8) As String

            For i As Integer = 0 To row.ItemArray.Length - 1
                strItem(i) = row.ItemArray(i)
            Next

            ' The store keeps the literal English words "Enabled" and "Disabled", but the grid
            ' shows strEnabled and strDisabled, which MultiLanguage may have translated.
            ' WriteHotkeyItemsToRegistry maps them back, so checks inside the grid must compare
            ' against strEnabled and strDisabled.
            If strItem(2) = "Enabled" Then
                strItem(2) = strEnabled
            Else
                strItem(2) = strDisabled
            End If
            ' Every row gets a fresh atom, which replaces the ID stored from the last session, whose
            ' atom was deleted at close. Enabled rows are registered again; one whose combination
            ' can't be registered is shown disabled. biEnable later registers a disabled row's ID.
            If strItem(2) = strEnabled Then
                strItem(7) = AddAtomRegisterHotkey(strItem(1), strItem(8))
                If strItem(7) = "0" Then strItem(2) = strDisabled
            End If
            If strItem(2) = strDisabled Then strItem(7) = GlobalAddAtom(Guid.NewGuid.ToString)
            WriteRowToDataGridView(strItem)
        Next

        NotifyIcon1.Text = Me.Text '设置notifyicon显示标题

        SetControlStatus() '设置相关控件状态

        ' frm is only created in interactive runs, so it is closed only then.
        If blnComArg = False Then
            frm.Close()
        End If
        Me.Opacity = 100

        '初始化完成
        blnInitFinished = True
    End Sub


    '窗口处理函数
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = WM_HOTKEY Then
            ' WParam carries the ID that was passed to RegisterHotKey, which is the atom stored in
            ' the row.
            Dim MyId As IntPtr = m.WParam
            '执行相应的热键处理子程序
            For Each row As DataGridViewRow In dgvxHotkey.Rows
                ' IDs are compared as text because the cell may hold a string or a number. Every
                ' row has its own atom, so at most one row matches; disabled rows are unregistered
                ' and never send this message.
                If Convert.ToString(row.Cells(colHotkeyIDTB.Index).Value) = MyId.ToString Then
                    Dim proc As New Process
                    proc.StartInfo.FileName = Convert.ToString(row.Cells(colPathTB.Index).Value)
                    proc.StartInfo.Arguments = Convert.ToString(row.Cells(colArgTB.Index).Value)
                    ' A missing or failing target is ignored, so a bad item never stops the window
                    ' from handling messages.
                    Try
                        proc.Start()
                    Catch ex As Exception
                    End Try
                End If
            Next
        End If
        ' Every message, including WM_HOTKEY, still goes to the base handler so normal form
        ' behaviour is kept.
        MyBase.WndProc(m)
    End Sub


    '窗体关闭
    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Runs for every row, enabled or not, because disabled rows also own an atom (see the load
        ' loop) that must be deleted.
        For Each row As DataGridViewRow In dgvxHotkey.Rows
            Dim HotkeyID As Integer = Convert.ToInt32(row.Cells(colHotkeyIDTB.Index).Value)
            FullRemoveHotkey(HotkeyID)
        Next
    End Sub
    '窗体关闭
    Private Sub frmMain_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Ends the whole process after the main window closes.
        Application.Exit()
        Application.DoEvents()
        End
    End Sub


    '主窗体重新设置大小
    Private Sub frmMain_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        ' Minimizing with MinToTray set swaps the window for the tray icon; mniShow_Click reverses
        ' this.
        If MinToTray = True Then
            If Me.WindowState = FormWindowState.Minimized Then
                NotifyIcon1.Visible = True
                Me.Hide()
            End If
        End If

        ' When maximized, each column is widened to fit its content.
        If Me.WindowState = FormWindowState.Maximized Then
            For i As Byte = 0 To dgvxHotkey.Columns.Count - 1
                dgvxHotkey.AutoResizeColumn(i, DataGridViewAutoSizeColumnMode.AllCells)
            Next
        End If
    End Sub


    Private Sub MultiLanguage()
        ' For en_US the designer texts and field initialisers stay as they are; every other
        ' language replaces them with translated texts looked up by the given numbers.
        If CurrentLanguage <> LanguageType.en_US.ToString Then

            AppTitle = AssemblyTitleUpdateLangText(2631)

            '更新列标题
            DataGridViewHeaderUpdateLangText(colTitleTB, 33)
            DataGridViewHeaderUpdateLangText(colHotkeyTB, 2630)
            DataGridViewHeaderUpdateLangText(colStatusTB, 413)

            '更新ButtonItem
            ComponentUpdateLangText(biAddFile, 35)
            ComponentUpdateLangText(biAddFolder, 118)
            ComponentUpdateLangText(biAddStartMenu, 36)
            ComponentUpdateLangText(biAddUtility, 37)
            ComponentUpdateLangText(biAddWindowsApp, 2660)
            ComponentUpdateLangText(biEnable, 1410)
            ComponentUpdateLangText(biDisable, 1411)
            ComponentUpdateLangText(biRemove, 45)
            ComponentUpdateLangText(biRemoveAll, 46)
            ComponentUpdateLangText(biOptions, 136)

            'update gb
            ComponentUpdateLangText(gbEdit, 122)
            ComponentUpdateLangText(lblTitle, 33)
            ComponentUpdateLangText(lblHotkey, 2630)
            ComponentUpdateLangText(btnSave, 47)

            '更新Notifyicon右键菜单
            ComponentUpdateLangText(mniShow, 1613)
            ComponentUpdateLangText(mniClose, 5)

            ' strEnabled and strDisabled change only for languages other than en_US, so the status
            ' text in the grid may differ from the stored words.
            StringUpdateLangText(strEnabled, 943)
            StringUpdateLangText(strDisabled, 484)
            StringUpdateLangText(strRemoveConfirm, 944)
            StringUpdateLangText(strRemoveAllConfirm, 1510)
        End If
    End Sub

    Private Sub SetDPIScale()
        ' Every toolbar icon is requested at a 16-pixel base size, which the icon helpers scale
        ' for the current DPI.
        Dim sz As Integer = 16

        biAddFile.Image = MyClsIcon.GetImageFromMyDLLByDPI(14, sz)
        biAddFolder.Image = MyClsIcon.GetImageFromMyDLLByDPI(71, sz)
        biAddStartMenu.Image = MyClsIcon.GetImageFromMyDLLByDPI(73, sz)
        biAddUtility.Image = MyClsIcon.GetImageFromMyDLLByDPI(76, sz)

        ' The shell icon index depends on the Windows build. The same build test chooses the icon
        ' index stored for Windows apps in biAddWindowsApp_Click, so the toolbar icon and those
        ' items' icons match.
        If DetectWindowsVersion.GetBuildVersion >= 15063 Then
            biAddWindowsApp.Image = MyClsIcon.GetSystemShell32DLLIconByDPI(316, sz).ToBitmap
        Else
            biAddWindowsApp.Image = MyClsIcon.GetSystemShell32DLLIconByDPI(315, sz).ToBitmap
        End If

        biEnable.Image = MyClsIcon.GetImageFromMyDLLByDPI(42, sz)
        biDisable.Image = MyClsIcon.GetImageFromMyDLLByDPI(43, sz)
        biRemove.Image = MyClsIcon.GetImageFromMyDLLByDPI(1, sz)
        biRemoveAll.Image = MyClsIcon.GetImageFromMyDLLByDPI(29, sz)
        biOptions.Image = MyClsIcon.GetImageFromMyDLLByDPI(24, sz)

        ' Spacing, column widths, header and row heights are adjusted for DPI after the images are
        ' set.
        DPI.SetItemPanelItemSpacing16Ico(ipHotkey)
        DPI.SetDataGridViewColumnWidth(dgvxHotkey, Nothing)
        DPI.SetDataGridViewHeaderHeight(dgvxHotkey)
        DPI.GetSetDataGridViewRowHeight(dgvxHotkey)

    End Sub


#Region "Context Buttons"
    '菜单按钮相关函数
    Private Sub biAddFile_Click(sender As Object, e As EventArgs) Handles biAddFile.Click
        Try

            ' The file picker starts in Program Files. A file's description becomes the item
            ' title, and any error from the dialog or lookup drops the add.
            OpenFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.DereferenceLinks = False '返回链接本身而不是链接所指对象

            If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim strFileName As String = OpenFileDialog1.FileName
                Dim strFileInfoDesc As String = GetFileDescriptoin(strFileName, "")

                AddDataToGridView(strFileInfoDesc, strFileName)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub biAddFolder_Click(sender As Object, e As EventArgs) Handles biAddFolder.Click
        Try
            ' The folder picker starts in the user's documents folder, and the folder's display
            ' name becomes the title.
            FolderBrowserDialog1.SelectedPath = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            If FolderBrowserDialog1.ShowDialog = DialogResult.OK Then
                Dim strFileName As String = FolderBrowserDialog1.SelectedPath
                Dim strFolderName As String = GetFileFolderDisplayName(strFileName)

                AddDataToGridView(strFolderName, strFileName)
            End If
        Catch ex As Exception
        End Try
    End Sub

    '添加开始菜单应用
    Private Sub biAddStartMenu_Click(sender As Object, e As EventArgs) Handles biAddStartMenu.Click
        Try
            ' A helper program shows its own picker. This handler blocks until it exits and then
            ' reads the choice from a temp file.
            Dim pc As New Process
            pc.StartInfo.FileName = Application.StartupPath & "\HotkeyManager_AddFromMenu.exe"
            pc.StartInfo.Arguments = "frmMain"
            pc.Start()
            pc.WaitForExit()

            Dim strTmpFile As String = Environment.ExpandEnvironmentVariables("%temp%\AddFromMenu.tmp")
            ' Only the last line of the file is used. It holds "title$path"; a line without "$"
            ' throws at the split and the catch drops the add.
            If File.Exists(strTmpFile) Then
                Dim sr As New StreamReader(strTmpFile)
                Dim strTmp As String = ""
                While Not sr.EndOfStream
                    strTmp = sr.ReadLine
                End While
                sr.Close()
                Dim strFileName As String = strTmp.Split("$")(0)
                Dim strPath As String = strTmp.Split("$")(1)

                ' The icon path is empty, so WriteRowToDataGridView takes the target's default
                ' icon and never parses the empty icon index.
                AddDataToGridView(strFileName, strPath, "", "", "")
            End If

            ' The temp file is deleted after each run, so a later add cannot pick up this choice
            ' again.
            File.Delete(strTmpFile)
        Catch ex As Exception
        End Try
    End Sub

    '添加小工具
    Private Sub biAddUtility_Click(sender As Object, e As EventArgs) Handles biAddUtility.Click
        Try
            '启动其它程序以添加工具
            Dim pc As New Process
            ' Same temp-file hand-off as the start-menu add, but through a different helper
            ' program.
            pc.StartInfo.FileName = Application.StartupPath & "\HotkeyManager_AddFromWinUtility.exe"
            pc.StartInfo.Arguments = "frmMain"
            pc.Start()
            pc.WaitForExit()

            Dim strTmpFile As String = Environment.ExpandEnvironmentVariables("%temp%\AddFromMenu.tmp")
            If File.Exists(strTmpFile) Then
                Dim sr As New StreamReader(strTmpFile)
                Dim strTmp As String = ""
                While Not sr.EndOfStream
                    strTmp = sr.ReadLine
                End While
                sr.Close()
                ' The line has five "$" fields in this order: title, path, icon index, icon path,
                ' arguments. Note that index comes before path here, while AddDataToGridView takes
                ' them the other way round.
                Dim strTitle As String = strTmp.Split("$")(0)
                Dim strPath As String = strTmp.Split("$")(1)
                Dim strIconIndex As String = strTmp.Split("$")(2)
                Dim strIconPath As String = strTmp.Split("$")(3)
                Dim strArg As String = strTmp.Split("$")(4)

                AddDataToGridView(strTitle, strPath, strIconPath, strIconIndex, strArg)
            End If

            IO.File.Delete(strTmpFile)
        Catch ex As Exception
        End Try
    End Sub

    '添加Win 应用
    Private Sub biAddWindowsApp_Click(sender As Object, e As EventArgs) Handles biAddWindowsApp.Click
        Try
            '启动其它程序以添加工具
            Dim pc As New Process
            ' The same hand-off again; this time the second field is an app identifier, not a
            ' path.
            pc.StartInfo.FileName = Application.StartupPath & "\HotkeyManager_AddFromWinApp.exe"
            pc.StartInfo.Arguments = "frmMain"
            pc.Start()
            pc.WaitForExit()

            Dim strTmpFile As String = Environment.ExpandEnvironmentVariables("%temp%\AddFromMenu.tmp")
            If File.Exists(strTmpFile) Then
                Dim sr As New StreamReader(strTmpFile)
                Dim strTmp As String = ""
                While Not sr.EndOfStream
                    strTmp = sr.ReadLine
                End While
                sr.Close()
                Dim strTitle As String = strTmp.Split("$")(0)
                ' A Windows app is started by running explorer.exe with "shell:AppsFolder\" plus
                ' the identifier as its argument, and its icon is taken from the system
                ' SHELL32.dll.
                Dim strPath As String = Environment.ExpandEnvironmentVariables("%windir%\explorer.exe")
                Dim strArg As String = "shell:AppsFolder\" & strTmp.Split("$")(1)
                Dim strDefaultDir As String = System.Environment.SystemDirectory & "\SHELL32.dll"
                Dim strIconIndex As String
                If DetectWindowsVersion.GetBuildVersion >= 15063 Then
                    strIconIndex = "-316"
                Else
                    strIconIndex = "-315"
                End If
                AddDataToGridView(strTitle, strPath, strDefaultDir, strIconIndex, strArg)
            End If
            IO.File.Delete(strTmpFile)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' 获取Hotkey内容，保存新建Hotkey
    ''' </summary>
    ''' <param name="DisplayName">Hotkey注册显示名称</param>
    ''' <param name="FileFolderPath">文件或文件夹路径或应用名称或应用路径</param>
    ''' <param name="IconPath">启动文件查找的图标文件路径</param>
    ''' <param name="IconIndex">启动文件查找的图标索引</param>
    ''' <param name="Arg">打开文件或文件夹时的arg参数</param>
    Private Sub AddDataToGridView(DisplayName As String, FileFolderPath As String, Optional IconPath As String = "", Optional IconIndex As String = "0", Optional Arg As String = "")
        Try
            ' Both results are cleared so that a cancelled dialog, which leaves NewHotKeys empty,
            ' ends the add with nothing changed.
            NewHotKeys = ""
            NewKeyCode = 0

            Dim objHotkey As New frmHotkey
            objHotkey.ShowDialog()

            If NewHotKeys = "" Then Exit Sub

            Dim strItem(8) As String
            strItem(0) = DisplayName
            strItem(1) = NewHotKeys
            strItem(2) = strEnabled
            strItem(3) = FileFolderPath
            strItem(4) = Arg
            strItem(5) = IconPath
            strItem(6) = IconIndex
            ' If the new combination can't be registered (it returns 0), Exit Sub leaves before
            ' the row is written. SetControlStatus and the store rewrite below are then skipped
            ' too, as Exit Sub inside Try leaves the method.
            strItem(7) = AddAtomRegisterHotkey(NewHotKeys, NewKeyCode)
            If strItem(7) = 0 Then Exit Sub
            ' The key code is kept so biEnable_Click can register the row again without the
            ' dialog.
            strItem(8) = NewKeyCode

            WriteRowToDataGridView(strItem)

        Catch ex As Exception
        End Try

        ' Runs after a successful add and also after a caught exception, so the buttons and the
        ' store follow whatever the grid now holds.
        SetControlStatus()
        WriteHotkeyItemsToRegistry()

    End Sub


    '向DataGridView写行数据
    Private Sub WriteRowToDataGridView(arrItem As String())
        '新建一行
        Dim i As Integer = dgvxHotkey.Rows.Add

        '添加数据
        With Me.dgvxHotkey
            Dim ico As Icon
            ' An explicit icon path is read at the stored index; otherwise the target file or
            ' folder supplies its default small icon. CInt needs a numeric index only in the first
            ' case.
            If Not arrItem(5) = "" Then
                ico = MyClsIcon.ExtractSpecifiedSizeIconByDPI(arrItem(5), CInt(arrItem(6)), 16)
            Else
                ico = MyClsIcon.GetFileFolderDefaultIcon(arrItem(3), MyClsIcon.IconSize.Small)
            End If

            ' If no icon could be had, the image cell is left empty.
            If ico IsNot Nothing Then
                .Rows(i).Cells(colImage.Index).Value = ico
            End If
            ' Cell j holds item j-1 because cell 0 is the icon column. The designer column order
            ' must keep this mapping, since WriteHotkeyItemsToRegistry reads the items back by
            ' their columns.
            For j As Byte = 1 To 9
                .Rows(i).Cells(j).Value = arrItem(j - 1)
            Next
            ' Disabled rows are greyed out; biEnable_Click and btnSave_Click change this colour
            ' when the status changes.
            If arrItem(2) = strDisabled Then .Rows(i).DefaultCellStyle.ForeColor = DisabledColor
        End With

    End Sub


    ''' <summary>
    ''' 将gridview的hotkey item信息写入注册表
    ''' </summary>
    Private Sub WriteHotkeyItemsToRegistry()
        ' The store is emptied and then rebuilt row by row, so it always mirrors the grid,
        ' including its order and removed rows.
        DeleteAllHotkeyItems() '删除所有现有项目
        Application.DoEvents()

        For Each row As DataGridViewRow In dgvxHotkey.Rows
            Dim strTitle As String = Convert.ToString(row.Cells(colTitleTB.Index).Value)
            ' Rows with an empty title are not stored.
            If Not strTitle = "" Then
                Dim strHotkey As String = Convert.ToString(row.Cells(colHotkeyTB.Index).Value)  '写入注册表时只写入Hotkey不写入热键ID
                Dim strStatus As String = Convert.ToString(row.Cells(colStatusTB.Index).Value)
                ' Converts the grid's possibly translated status back to the English word that the
                ' load loop expects.
                If strStatus = strEnabled Then
                    strStatus = "Enabled"
                Else
                    strStatus = "Disabled"
                End If
                Dim strPath As String = Convert.ToString(row.Cells(colPathTB.Index).Value)
                Dim strArg As String = Convert.ToString(row.Cells(colArgTB.Index).Value)
                Dim strIconPath As String = Convert.ToString(row.Cells(colIconPathTB.Index).Value)
                Dim strIconIndex As String = Convert.ToString(row.Cells(colIconIndexTB.Index).Value)
                Dim strHotkeyID As String = Convert.ToString(row.Cells(colHotkeyIDTB.Index).Value)
                Dim strKeyCode As String = Convert.ToString(row.Cells(colKeyCodeTB.Index).Value)

                WriteHotkeyItemToRegistry(strTitle, strHotkey, strStatus, strPath, strArg, strIconPath, strIconIndex, strHotkeyID, strKeyCode)
            End If
        Next

    End Sub


    Private Sub biDisable_Click(sender As Object, e As EventArgs) Handles biDisable.Click
        Try
            ' Works on the first selected row; with no selection, the exception is swallowed and
            ' nothing changes.
            Dim row As DataGridViewRow = dgvxHotkey.SelectedRows(0)
            Dim HotkeyID As Integer = Convert.ToInt32(row.Cells(colHotkeyIDTB.Index).Value)
            ' The status changes only if the unregister succeeds. The atom is kept so that
            ' biEnable_Click can register the same ID again.
            If UnregisterHotKey(Me.Handle, HotkeyID) Then
                row.Cells(colStatusTB.Index).Value = strDisabled
                row.DefaultCellStyle.ForeColor = DisabledColor

                SetControlStatus()
                WriteHotkeyItemsToRegistry()
            End If
            row = Nothing
        Catch ex As Exception
        End Try
    End Sub

    Private Sub biEnable_Click(sender As Object, e As EventArgs) Handles biEnable.Click
        Try
            Dim row As DataGridViewRow = dgvxHotkey.SelectedRows(0)
            ' Re-enabling reuses the row's existing atom ID and its stored key code; the modifiers
            ' are parsed again from the hotkey text.
            Dim HotkeyID As Integer = Convert.ToInt32(row.Cells(colHotkeyIDTB.Index).Value)
            Dim strHotkeyName As String = Convert.ToString(row.Cells(colHotkeyTB.Index).Value)
            Dim keycode As String = Convert.ToString(row.Cells(colKeyCodeTB.Index).Value)
            Dim modifier As Integer = GetModifiers(strHotkeyName)
            ' If the combination is now taken or invalid, the row stays disabled and nothing is
            ' shown to the user.
            If RegisterHotKey(Me.Handle, HotkeyID, modifier, CInt(keycode)) Then
                row.Cells(colStatusTB.Index).Value = strEnabled
                row.DefaultCellStyle.ForeColor = SystemColors.ControlText

                SetControlStatus()
                WriteHotkeyItemsToRegistry()
            End If
            row = Nothing
        Catch ex As Exception
        End Try
    End Sub

    Private Sub biRemove_Click(sender As Object, e As EventArgs) Handles biRemove.Click
        If MessageBox.Show(strRemoveConfirm, AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Try
                ' The ID is read and released before the row is removed, since afterwards it can
                ' no longer be read from the grid.
                Dim HotkeyID As Integer = Convert.ToInt32(dgvxHotkey.SelectedRows(0).Cells(colHotkeyIDTB.Index).Value)
                FullRemoveHotkey(HotkeyID)
                dgvxHotkey.Rows.Remove(dgvxHotkey.SelectedRows(0))
                SetControlStatus()
                WriteHotkeyItemsToRegistry()
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub biRemoveAll_Click(sender As Object, e As EventArgs) Handles biRemoveAll.Click
        If MessageBox.Show(strRemoveAllConfirm, AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Try
                ' Every hotkey and atom is released first; only then is the grid cleared and the
                ' empty store written.
                For Each row As DataGridViewRow In dgvxHotkey.Rows
                    Dim HotkeyID As Integer = Convert.ToInt32(row.Cells(colHotkeyIDTB.Index).Value)
                    FullRemoveHotkey(HotkeyID)
                Next
                dgvxHotkey.Rows.Clear()
                SetControlStatus()
                WriteHotkeyItemsToRegistry()
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub biOptions_Click(sender As Object, e As EventArgs) Handles biOptions.Click
        ' Options are edited in a modal dialog; nothing here reads its result.
        Dim frmOpt As New frmOptions
        frmOpt.ShowDialog()
    End Sub

#End Region

    '编辑状态栏的鼠标单击事件(自动弹出创建编辑对话框)
    Private Sub tbHotkey_MouseClick(sender As Object, e As MouseEventArgs) Handles tbHotkey.MouseClick
        ' The old text is kept so that a cancelled dialog puts it back. Setting Text raises
        ' TextChanged, which may enable Save.
        Dim strOldHotkey As String = tbHotkey.Text
        tbHotkey.Text = ""
        NewHotKeys = ""
        Dim objHotkey As New frmHotkey
        objHotkey.ShowDialog()
        If NewHotKeys = "" Then
            tbHotkey.Text = strOldHotkey
        Else
            tbHotkey.Text = NewHotKeys
            dgvxHotkey.Focus()
        End If
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            Dim row As DataGridViewRow = dgvxHotkey.SelectedRows(0)
            Dim blnChangeTitle, blnChangeHotkey As Boolean
            ' Title and hotkey are compared with the edit boxes separately, because only a hotkey
            ' change touches the registration.
            If Convert.ToString(row.Cells(colTitleTB.Index).Value) = tbTitle.Text Then
                blnChangeTitle = False
            Else
                blnChangeTitle = True
            End If
            If Convert.ToString(row.Cells(colHotkeyTB.Index).Value) = tbHotkey.Text Then
                blnChangeHotkey = False
            Else
                blnChangeHotkey = True
            End If
            '改变Title或Hotkey
            If blnChangeTitle Or blnChangeHotkey Then
                ' Both cells are written even when only one changed; writing the unchanged value
                ' has no effect.
                row.Cells(colTitleTB.Index).Value = tbTitle.Text
                row.Cells(colHotkeyTB.Index).Value = tbHotkey.Text
                '改变原来已注册的热键
                If blnChangeHotkey Then
                    ' NewKeyCode holds whatever the last hotkey dialog set. Disabled rows have nothing
                    ' registered, so for them only the text and the key code change.
                    row.Cells(colKeyCodeTB.Index).Value = NewKeyCode
                    ' Re-registers with the new text's modifiers and NewKeyCode. Example:
                    ' "Ctrl+Alt+K" gives 2+1 = 3 as the modifier value, with K's key code.
                    If row.Cells(colStatusTB.Index).Value = strEnabled Then
                        Dim HotkeyID As Integer = Convert.ToInt32(row.Cells(colHotkeyIDTB.Index).Value)
                        ' The same ID is reused, so the old binding is released before the new one
                        ' is registered. A combination that can't be registered leaves the row disabled.
                        UnregisterHotKey(Me.Handle, HotkeyID)
                        Application.DoEvents()
                        Dim modifier As Integer = GetModifiers(Convert.ToString(row.Cells(colHotkeyTB.Index).Value))
                        ' RegisterHotKey returns 0 on failure. The row then shows as disabled,
                        ' while its atom stays so a later enable can use it.
                        If RegisterHotKey(Me.Handle, HotkeyID, modifier, NewKeyCode) = 0 Then
                            row.Cells(colStatusTB.Index).Value = strDisabled
                            row.DefaultCellStyle.ForeColor = DisabledColor
                            SetControlStatus()
                        End If
                    End If
                End If
                WriteHotkeyItemsToRegistry() '更新注册表hotkey数据
            End If

            row = Nothing
            ' Save stays off until one of the edit boxes changes again.
            btnSave.Enabled = False
        Catch ex As Exception
        End Try

    End Sub

    Private Sub tbHotkey_TextChanged(sender As Object, e As EventArgs) Handles tbHotkey.TextChanged
        ' Text changes before start-up ends, or while a new selection fills the boxes, must not
        ' enable Save.
        If blnInitFinished Then
            btnSave.Enabled = Not selectChanging
        End If
    End Sub
    Private Sub tbTitle_TextChanged(sender As Object, e As EventArgs) Handles tbTitle.TextChanged
        If blnInitFinished Then
            btnSave.Enabled = Not selectChanging
        End If
    End Sub

    ''' <summary>
    ''' 添加Atom与对键盘热键的注册
    ''' </summary>
    ''' <param name="Hotkeys">hotkey组合，如ctrl+shift+d，在注册时加入了ctrl+shift</param>
    ''' <param name="KeyCode">键值，如按键F12对应值7b</param>
    ''' <returns>返回一个热键ID或0，0表示失败</returns>
    Private Function AddAtomRegisterHotkey(Hotkeys As String, KeyCode As Integer) As Integer
        Try
            ' A fresh GUID string on each call adds a new global atom, so every hotkey gets its
            ' own ID and no two rows share one. The atom value is the ID given to RegisterHotKey.
            ' A 0 from either step makes the function return 0; the atom of a failed registration
            ' is deleted again.
            Dim HotkeyID As Integer = GlobalAddAtom(Guid.NewGuid.ToString)
            ' Example: a new atom gives ID N; if RegisterHotKey then fails, atom N is deleted and
            ' the caller gets 0.
            If Not HotkeyID = 0 Then
                Dim modifier As Integer = GetModifiers(Hotkeys)
                If RegisterHotKey(Me.Handle, HotkeyID, modifier, KeyCode) Then
                    Return HotkeyID
                End If
                GlobalDeleteAtom(CUShort(HotkeyID))
            End If
        Catch ex As Exception
        End Try
        Return 0
    End Function
    ''' <summary>
    ''' 根据含有修饰的字符串获取modifiers
    ''' </summary>
    ''' <param name="Hotkey"></param>
    ''' <returns></returns>
    Private Function GetModifiers(Hotkey As String) As Integer
        ' Plain substring checks on the hotkey text, case-sensitive. Example: "Ctrl+Shift+D" gives
        ' MOD_CONTROL + MOD_SHIFT = 2 + 4 = 6. Any other part of the text, such as the key, is
        ' ignored here.
        Dim modifier As Integer = 0
        '检查热键修饰
        If Hotkey.Contains("Ctrl") Then
            modifier += MOD_CONTROL
        End If
        If Hotkey.Contains("Alt") Then
            modifier += MOD_ALT
        End If
        If Hotkey.Contains("Shift") Then
            modifier += MOD_SHIFT
        End If
        Return modifier
    End Function
    ''' <summary>
    ''' 去除HotkeyID和Atom
    ''' </summary>
    ''' <param name="HotkeyID"></param>
    Private Sub FullRemoveHotkey(HotkeyID As Integer)
        ' Both return values are ignored, so this also works for disabled rows whose ID is not
        ' registered; only the atom then needs deleting.
        UnregisterHotKey(Me.Handle, HotkeyID)
        GlobalDeleteAtom(CUShort(HotkeyID))
    End Sub

    Private Sub dgvxHotkey_SelectionChanged(sender As Object, e As EventArgs) Handles dgvxHotkey.SelectionChanged
        ' The flag is set around the refresh so that filling the edit boxes from the new selection
        ' does not count as a user edit.
        selectChanging = True
        If blnInitFinished Then
            SetControlStatus()
        End If
        selectChanging = False
    End Sub


    Private Sub mniShow_Click(sender As Object, e As EventArgs) Handles mniShow.Click
        ' Restores the window from the tray and removes the tray icon.
        Me.Show()
        Me.WindowState = FormWindowState.Normal
        Me.ShowInTaskbar = True
        NotifyIcon1.Visible = False
    End Sub

    Private Sub mniClose_Click(sender As Object, e As EventArgs) Handles mniClose.Click
        ' The tray icon is hidden first; Close then runs FormClosing, which releases all hotkeys,
        ' and FormClosed ends the process.
        NotifyIcon1.Visible = False
        Me.Close()
    End Sub

    Private Sub NotifyIcon1_DoubleClick(sender As Object, e As EventArgs) Handles NotifyIcon1.DoubleClick
        mniShow_Click(Nothing, Nothing)
    End Sub

    Private Sub SetControlStatus()
        ' The row and selection counts decide three cases: no rows (all buttons off), rows but
        ' none selected (only Remove All on), or a selection.
        Dim TotalRowCount As Integer = SetDataGridView.GetVisableRowCount(dgvxHotkey)
        Dim RowsSelected As Integer = SetDataGridView.GetVisableRowSelectedCount(dgvxHotkey)

        If TotalRowCount = 0 Then
            biEnable.Enabled = False
            biDisable.Enabled = False
            biRemove.Enabled = False
            biRemoveAll.Enabled = False
            Me.gbEdit.Enabled = False
        Else
            biRemoveAll.Enabled = True
            If RowsSelected = 0 Then
                biEnable.Enabled = False
                biDisable.Enabled = False
                biRemove.Enabled = False
                Me.gbEdit.Enabled = False
            Else
                biRemove.Enabled = True
                Me.gbEdit.Enabled = True
                Me.btnSave.Enabled = False
                ' Only the first selected row drives the Enable and Disable buttons and the edit
                ' boxes, and exactly one of those two buttons is on.
                Dim row As DataGridViewRow = dgvxHotkey.SelectedRows(0)
                Dim blnRegistered As Boolean
                If Convert.ToString(row.Cells(colStatusTB.Index).Value) = strEnabled Then
                    blnRegistered = True
                Else
                    blnRegistered = False
                End If
                biEnable.Enabled = Not blnRegistered
                biDisable.Enabled = blnRegistered

                Me.tbTitle.Text = Convert.ToString(row.Cells(colTitleTB.Index).Value)
                Me.tbHotkey.Text = Convert.ToString(row.Cells(colHotkeyTB.Index).Value)
                row = Nothing
            End If
        End If

        ' Whenever editing is off, the boxes are emptied so they never show a row that is no
        ' longer selected.
        If Me.gbEdit.Enabled = False Then
            Me.tbTitle.Text = ""
            Me.tbHotkey.Text = ""
        End If
    End Sub

End Class
