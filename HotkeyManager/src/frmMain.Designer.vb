<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.lblHotkey = New System.Windows.Forms.Label()
        Me.tbHotkey = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ipHotkey = New DevComponents.DotNetBar.ItemPanel()
        Me.biAddFile = New DevComponents.DotNetBar.ButtonItem()
        Me.biAddFolder = New DevComponents.DotNetBar.ButtonItem()
        Me.biAddStartMenu = New DevComponents.DotNetBar.ButtonItem()
        Me.biAddUtility = New DevComponents.DotNetBar.ButtonItem()
        Me.biAddWindowsApp = New DevComponents.DotNetBar.ButtonItem()
        Me.biEnable = New DevComponents.DotNetBar.ButtonItem()
        Me.biDisable = New DevComponents.DotNetBar.ButtonItem()
        Me.biRemove = New DevComponents.DotNetBar.ButtonItem()
        Me.biRemoveAll = New DevComponents.DotNetBar.ButtonItem()
        Me.biOptions = New DevComponents.DotNetBar.ButtonItem()
        Me.dgvxHotkey = New DevComponents.DotNetBar.Controls.DataGridViewX()
        Me.colImage = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colTitleTB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHotkeyTB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colStatusTB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPathTB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colArgTB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colIconPathTB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colIconIndexTB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHotkeyIDTB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKeyCodeTB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gbEdit = New System.Windows.Forms.GroupBox()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.tbTitle = New System.Windows.Forms.TextBox()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.CMSTray = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mniShow = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mniClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1.SuspendLayout()
        CType(Me.dgvxHotkey, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbEdit.SuspendLayout()
        Me.CMSTray.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblHotkey
        '
        Me.lblHotkey.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblHotkey.Location = New System.Drawing.Point(10, 57)
        Me.lblHotkey.Name = "lblHotkey"
        Me.lblHotkey.Size = New System.Drawing.Size(98, 15)
        Me.lblHotkey.TabIndex = 2
        Me.lblHotkey.Text = "Hotkeys"
        Me.lblHotkey.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbHotkey
        '
        Me.tbHotkey.Location = New System.Drawing.Point(113, 54)
        Me.tbHotkey.Name = "tbHotkey"
        Me.tbHotkey.Size = New System.Drawing.Size(359, 23)
        Me.tbHotkey.TabIndex = 3
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ipHotkey)
        Me.Panel1.Controls.Add(Me.dgvxHotkey)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(639, 324)
        Me.Panel1.TabIndex = 86
        '
        'ipHotkey
        '
        Me.ipHotkey.BackgroundStyle.Class = "ItemPanel"
        Me.ipHotkey.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ipHotkey.ContainerControlProcessDialogKey = True
        Me.ipHotkey.Cursor = System.Windows.Forms.Cursors.Default
        Me.ipHotkey.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ipHotkey.DragDropSupport = True
        Me.ipHotkey.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.biAddFile, Me.biAddFolder, Me.biAddStartMenu, Me.biAddUtility, Me.biAddWindowsApp, Me.biEnable, Me.biDisable, Me.biRemove, Me.biRemoveAll, Me.biOptions})
        Me.ipHotkey.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ipHotkey.Location = New System.Drawing.Point(438, 0)
        Me.ipHotkey.Name = "ipHotkey"
        Me.ipHotkey.Size = New System.Drawing.Size(201, 324)
        Me.ipHotkey.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        Me.ipHotkey.TabIndex = 16
        '
        'biAddFile
        '
        Me.biAddFile.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biAddFile.Cursor = System.Windows.Forms.Cursors.Hand
        Me.biAddFile.ForeColor = System.Drawing.SystemColors.Highlight
        Me.biAddFile.HotFontUnderline = True
        Me.biAddFile.HotForeColor = System.Drawing.SystemColors.HotTrack
        Me.biAddFile.HotTrackingStyle = DevComponents.DotNetBar.eHotTrackingStyle.Color
        Me.biAddFile.Name = "biAddFile"
        Me.biAddFile.Text = "Add File Hotkey"
        '
        'biAddFolder
        '
        Me.biAddFolder.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biAddFolder.Cursor = System.Windows.Forms.Cursors.Hand
        Me.biAddFolder.ForeColor = System.Drawing.SystemColors.Highlight
        Me.biAddFolder.HotFontUnderline = True
        Me.biAddFolder.HotForeColor = System.Drawing.SystemColors.HotTrack
        Me.biAddFolder.HotTrackingStyle = DevComponents.DotNetBar.eHotTrackingStyle.Color
        Me.biAddFolder.Name = "biAddFolder"
        Me.biAddFolder.Text = "Add Folder Hotkey"
        '
        'biAddStartMenu
        '
        Me.biAddStartMenu.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biAddStartMenu.Cursor = System.Windows.Forms.Cursors.Hand
        Me.biAddStartMenu.ForeColor = System.Drawing.SystemColors.Highlight
        Me.biAddStartMenu.HotFontUnderline = True
        Me.biAddStartMenu.HotForeColor = System.Drawing.SystemColors.HotTrack
        Me.biAddStartMenu.HotTrackingStyle = DevComponents.DotNetBar.eHotTrackingStyle.Color
        Me.biAddStartMenu.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.biAddStartMenu.Name = "biAddStartMenu"
        Me.biAddStartMenu.Text = "Add Start Menu Hotkey"
        '
        'biAddUtility
        '
        Me.biAddUtility.AutoExpandOnClick = True
        Me.biAddUtility.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biAddUtility.Cursor = System.Windows.Forms.Cursors.Hand
        Me.biAddUtility.ForeColor = System.Drawing.SystemColors.Highlight
        Me.biAddUtility.HotFontUnderline = True
        Me.biAddUtility.HotForeColor = System.Drawing.SystemColors.HotTrack
        Me.biAddUtility.HotTrackingStyle = DevComponents.DotNetBar.eHotTrackingStyle.Color
        Me.biAddUtility.Name = "biAddUtility"
        Me.biAddUtility.Text = "Add Utility Hotkey"
        '
        'biAddWindowsApp
        '
        Me.biAddWindowsApp.AutoExpandOnClick = True
        Me.biAddWindowsApp.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biAddWindowsApp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.biAddWindowsApp.ForeColor = System.Drawing.SystemColors.Highlight
        Me.biAddWindowsApp.HotFontUnderline = True
        Me.biAddWindowsApp.HotForeColor = System.Drawing.SystemColors.HotTrack
        Me.biAddWindowsApp.HotTrackingStyle = DevComponents.DotNetBar.eHotTrackingStyle.Color
        Me.biAddWindowsApp.Name = "biAddWindowsApp"
        Me.biAddWindowsApp.Text = "Add Windows App Hotkey"
        '
        'biEnable
        '
        Me.biEnable.BeginGroup = True
        Me.biEnable.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biEnable.Cursor = System.Windows.Forms.Cursors.Hand
        Me.biEnable.ForeColor = System.Drawing.SystemColors.Highlight
        Me.biEnable.HotFontUnderline = True
        Me.biEnable.HotForeColor = System.Drawing.SystemColors.HotTrack
        Me.biEnable.HotTrackingStyle = DevComponents.DotNetBar.eHotTrackingStyle.Color
        Me.biEnable.Name = "biEnable"
        Me.biEnable.Text = "Enable"
        '
        'biDisable
        '
        Me.biDisable.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biDisable.Cursor = System.Windows.Forms.Cursors.Hand
        Me.biDisable.ForeColor = System.Drawing.SystemColors.Highlight
        Me.biDisable.HotFontUnderline = True
        Me.biDisable.HotForeColor = System.Drawing.SystemColors.HotTrack
        Me.biDisable.HotTrackingStyle = DevComponents.DotNetBar.eHotTrackingStyle.Color
        Me.biDisable.Name = "biDisable"
        Me.biDisable.Text = "Disable"
        '
        'biRemove
        '
        Me.biRemove.BeginGroup = True
        Me.biRemove.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biRemove.Cursor = System.Windows.Forms.Cursors.Hand
        Me.biRemove.ForeColor = System.Drawing.SystemColors.Highlight
        Me.biRemove.HotFontUnderline = True
        Me.biRemove.HotForeColor = System.Drawing.SystemColors.HotTrack
        Me.biRemove.HotTrackingStyle = DevComponents.DotNetBar.eHotTrackingStyle.Color
        Me.biRemove.Name = "biRemove"
        Me.biRemove.Text = "Remove"
        '
        'biRemoveAll
        '
        Me.biRemoveAll.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biRemoveAll.Cursor = System.Windows.Forms.Cursors.Hand
        Me.biRemoveAll.ForeColor = System.Drawing.SystemColors.Highlight
        Me.biRemoveAll.HotFontUnderline = True
        Me.biRemoveAll.HotForeColor = System.Drawing.SystemColors.HotTrack
        Me.biRemoveAll.HotTrackingStyle = DevComponents.DotNetBar.eHotTrackingStyle.Color
        Me.biRemoveAll.Name = "biRemoveAll"
        Me.biRemoveAll.Text = "Remove All"
        '
        'biOptions
        '
        Me.biOptions.BeginGroup = True
        Me.biOptions.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.biOptions.Cursor = System.Windows.Forms.Cursors.Hand
        Me.biOptions.ForeColor = System.Drawing.SystemColors.Highlight
        Me.biOptions.HotFontUnderline = True
        Me.biOptions.HotForeColor = System.Drawing.SystemColors.HotTrack
        Me.biOptions.HotTrackingStyle = DevComponents.DotNetBar.eHotTrackingStyle.Color
        Me.biOptions.Name = "biOptions"
        Me.biOptions.Text = "Options"
        '
        'dgvxHotkey
        '
        Me.dgvxHotkey.AllowUserToAddRows = False
        Me.dgvxHotkey.AllowUserToResizeRows = False
        Me.dgvxHotkey.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvxHotkey.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvxHotkey.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgvxHotkey.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colImage, Me.colTitleTB, Me.colHotkeyTB, Me.colStatusTB, Me.colPathTB, Me.colArgTB, Me.colIconPathTB, Me.colIconIndexTB, Me.colHotkeyIDTB, Me.colKeyCodeTB})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvxHotkey.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvxHotkey.Dock = System.Windows.Forms.DockStyle.Left
        Me.dgvxHotkey.GridColor = System.Drawing.Color.FromArgb(CType(CType(208, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(229, Byte), Integer))
        Me.dgvxHotkey.HighlightSelectedColumnHeaders = False
        Me.dgvxHotkey.Location = New System.Drawing.Point(0, 0)
        Me.dgvxHotkey.MultiSelect = False
        Me.dgvxHotkey.Name = "dgvxHotkey"
        Me.dgvxHotkey.RowHeadersVisible = False
        Me.dgvxHotkey.RowTemplate.Height = 23
        Me.dgvxHotkey.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvxHotkey.Size = New System.Drawing.Size(438, 324)
        Me.dgvxHotkey.TabIndex = 15
        '
        'colImage
        '
        Me.colImage.HeaderText = ""
        Me.colImage.Name = "colImage"
        Me.colImage.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colImage.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colImage.Width = 20
        '
        'colTitleTB
        '
        Me.colTitleTB.HeaderText = "Title"
        Me.colTitleTB.Name = "colTitleTB"
        Me.colTitleTB.Width = 150
        '
        'colHotkeyTB
        '
        Me.colHotkeyTB.HeaderText = "Hotkeys"
        Me.colHotkeyTB.Name = "colHotkeyTB"
        Me.colHotkeyTB.Width = 150
        '
        'colStatusTB
        '
        Me.colStatusTB.HeaderText = "Status"
        Me.colStatusTB.Name = "colStatusTB"
        Me.colStatusTB.Width = 80
        '
        'colPathTB
        '
        Me.colPathTB.HeaderText = "Path"
        Me.colPathTB.Name = "colPathTB"
        '
        'colArgTB
        '
        Me.colArgTB.HeaderText = "Argument"
        Me.colArgTB.Name = "colArgTB"
        '
        'colIconPathTB
        '
        Me.colIconPathTB.HeaderText = "Icon Path"
        Me.colIconPathTB.Name = "colIconPathTB"
        '
        'colIconIndexTB
        '
        Me.colIconIndexTB.HeaderText = "Icon Index"
        Me.colIconIndexTB.Name = "colIconIndexTB"
        '
        'colHotkeyIDTB
        '
        Me.colHotkeyIDTB.HeaderText = "Hotkey ID"
        Me.colHotkeyIDTB.Name = "colHotkeyIDTB"
        '
        'colKeyCodeTB
        '
        Me.colKeyCodeTB.HeaderText = "Keycode"
        Me.colKeyCodeTB.Name = "colKeyCodeTB"
        '
        'gbEdit
        '
        Me.gbEdit.BackColor = System.Drawing.SystemColors.Window
        Me.gbEdit.Controls.Add(Me.btnSave)
        Me.gbEdit.Controls.Add(Me.tbHotkey)
        Me.gbEdit.Controls.Add(Me.lblHotkey)
        Me.gbEdit.Controls.Add(Me.tbTitle)
        Me.gbEdit.Controls.Add(Me.lblTitle)
        Me.gbEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbEdit.Location = New System.Drawing.Point(0, 324)
        Me.gbEdit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gbEdit.Name = "gbEdit"
        Me.gbEdit.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gbEdit.Size = New System.Drawing.Size(639, 94)
        Me.gbEdit.TabIndex = 0
        Me.gbEdit.TabStop = False
        Me.gbEdit.Text = "Hotkey settings"
        '
        'btnSave
        '
        Me.btnSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSave.Enabled = False
        Me.btnSave.Location = New System.Drawing.Point(504, 47)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(114, 30)
        Me.btnSave.TabIndex = 4
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'tbTitle
        '
        Me.tbTitle.Location = New System.Drawing.Point(113, 22)
        Me.tbTitle.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tbTitle.Name = "tbTitle"
        Me.tbTitle.Size = New System.Drawing.Size(359, 23)
        Me.tbTitle.TabIndex = 1
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblTitle.Font = New System.Drawing.Font("微软雅黑", 9.0!)
        Me.lblTitle.Location = New System.Drawing.Point(10, 26)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(98, 15)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Title"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "C:\WINDOWS\notepad.exe"
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenuStrip = Me.CMSTray
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        '
        'CMSTray
        '
        Me.CMSTray.Font = New System.Drawing.Font("微软雅黑", 9.0!)
        Me.CMSTray.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mniShow, Me.ToolStripSeparator1, Me.mniClose})
        Me.CMSTray.Name = "CMSTray"
        Me.CMSTray.Size = New System.Drawing.Size(104, 54)
        '
        'mniShow
        '
        Me.mniShow.Name = "mniShow"
        Me.mniShow.Size = New System.Drawing.Size(103, 22)
        Me.mniShow.Text = "Show"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(100, 6)
        '
        'mniClose
        '
        Me.mniClose.Name = "mniClose"
        Me.mniClose.Size = New System.Drawing.Size(103, 22)
        Me.mniClose.Text = "Close"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(639, 418)
        Me.Controls.Add(Me.gbEdit)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Panel1.ResumeLayout(False)
        CType(Me.dgvxHotkey, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbEdit.ResumeLayout(False)
        Me.gbEdit.PerformLayout()
        Me.CMSTray.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblHotkey As System.Windows.Forms.Label
    Friend WithEvents tbHotkey As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents gbEdit As System.Windows.Forms.GroupBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents tbTitle As System.Windows.Forms.TextBox
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents CMSTray As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mniShow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mniClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dgvxHotkey As DevComponents.DotNetBar.Controls.DataGridViewX
    Friend WithEvents colImage As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colTitleTB As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colHotkeyTB As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colStatusTB As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPathTB As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colArgTB As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colIconPathTB As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colIconIndexTB As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colHotkeyIDTB As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colKeyCodeTB As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents ipHotkey As DevComponents.DotNetBar.ItemPanel
    Private WithEvents biAddFile As DevComponents.DotNetBar.ButtonItem
    Private WithEvents biAddFolder As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents biAddStartMenu As DevComponents.DotNetBar.ButtonItem
    Private WithEvents biAddUtility As DevComponents.DotNetBar.ButtonItem
    Private WithEvents biAddWindowsApp As DevComponents.DotNetBar.ButtonItem
    Private WithEvents biEnable As DevComponents.DotNetBar.ButtonItem
    Private WithEvents biDisable As DevComponents.DotNetBar.ButtonItem
    Private WithEvents biRemove As DevComponents.DotNetBar.ButtonItem
    Private WithEvents biRemoveAll As DevComponents.DotNetBar.ButtonItem
    Private WithEvents biOptions As DevComponents.DotNetBar.ButtonItem

End Class
