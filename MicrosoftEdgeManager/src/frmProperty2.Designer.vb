<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProperty2
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnXImportFavoriteFile = New DevComponents.DotNetBar.ButtonX()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txbFavoriteDir = New System.Windows.Forms.TextBox()
        Me.btnXFavoriteDir = New DevComponents.DotNetBar.ButtonX()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnXResetAll = New DevComponents.DotNetBar.ButtonX()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btnXImportFavoriteFile)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.txbFavoriteDir)
        Me.GroupBox3.Controls.Add(Me.btnXFavoriteDir)
        Me.GroupBox3.Location = New System.Drawing.Point(11, 7)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(640, 117)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "收藏夹 - Favorites"
        '
        'btnXImportFavoriteFile
        '
        Me.btnXImportFavoriteFile.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXImportFavoriteFile.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnXImportFavoriteFile.Location = New System.Drawing.Point(527, 77)
        Me.btnXImportFavoriteFile.Name = "btnXImportFavoriteFile"
        Me.btnXImportFavoriteFile.Size = New System.Drawing.Size(94, 29)
        Me.btnXImportFavoriteFile.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnXImportFavoriteFile.TabIndex = 3
        Me.btnXImportFavoriteFile.Text = "导入HTML"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(48, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "文件夹 - Folder"
        '
        'txbFavoriteDir
        '
        Me.txbFavoriteDir.BackColor = System.Drawing.SystemColors.Window
        Me.txbFavoriteDir.Location = New System.Drawing.Point(165, 32)
        Me.txbFavoriteDir.Name = "txbFavoriteDir"
        Me.txbFavoriteDir.ReadOnly = True
        Me.txbFavoriteDir.Size = New System.Drawing.Size(385, 24)
        Me.txbFavoriteDir.TabIndex = 1
        '
        'btnXFavoriteDir
        '
        Me.btnXFavoriteDir.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXFavoriteDir.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnXFavoriteDir.Location = New System.Drawing.Point(561, 30)
        Me.btnXFavoriteDir.Name = "btnXFavoriteDir"
        Me.btnXFavoriteDir.Size = New System.Drawing.Size(57, 29)
        Me.btnXFavoriteDir.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnXFavoriteDir.TabIndex = 2
        Me.btnXFavoriteDir.Text = "浏览"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.btnXResetAll)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 137)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(640, 127)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "重置所有数据"
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Location = New System.Drawing.Point(20, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(601, 51)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "一键恢复Edge的收藏夹和Cookies至初始状态。此操作不可逆转，请慎重！"
        '
        'btnXResetAll
        '
        Me.btnXResetAll.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnXResetAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnXResetAll.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnXResetAll.Location = New System.Drawing.Point(461, 88)
        Me.btnXResetAll.Name = "btnXResetAll"
        Me.btnXResetAll.Size = New System.Drawing.Size(168, 29)
        Me.btnXResetAll.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btnXResetAll.TabIndex = 4
        Me.btnXResetAll.Text = "一键恢复Edge到初始状态"
        '
        'frmProperty2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(663, 516)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.5!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmProperty2"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents btnXImportFavoriteFile As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Label1 As Label
    Friend WithEvents txbFavoriteDir As TextBox
    Friend WithEvents btnXFavoriteDir As DevComponents.DotNetBar.ButtonX
    Friend WithEvents FolderBrowserDialog1 As FolderBrowserDialog
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label2 As Label
    Friend WithEvents btnXResetAll As DevComponents.DotNetBar.ButtonX
End Class
