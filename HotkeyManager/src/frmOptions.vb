Imports Microsoft.Win32

''' <summary>
''' 选项：最小化到托盘
''' </summary>
Public Class frmOptions
    Inherits Form

    ''' <summary>
    ''' The box starts from the MinToTray value current when the form is created.
    ''' </summary>
    Private chkMinToTray As New CheckBox With {.Text = "Minimize to tray", .AutoSize = True, .Checked = MinToTray, .Location = New Point(12, 12)}
    Private WithEvents btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(112, 50)}
    Private btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(193, 50)}

    Public Sub New()
        Text = "Options"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(280, 85)
        AcceptButton = btnOK
        CancelButton = btnCancel
        Controls.AddRange({chkMinToTray, btnOK, btnCancel})
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Only OK saves; Cancel leaves both the setting and the registry unchanged.
        MinToTray = chkMinToTray.Checked
        ' Registry.SetValue stores a Boolean as the string True or False, which the CBool in
        ' Program.Main turns back into a Boolean at the next start.
        Registry.SetValue("HKEY_CURRENT_USER\" & REG_KEY, "MinToTray", MinToTray)
    End Sub
End Class
