''' <summary>
''' 获取热键组合：显示按下的组合键（如 Ctrl+Shift+F12），确定时写回 objFrmMain 的 NewHotKeys 与 NewKeyCode
''' </summary>
Public Class frmHotkey
    Inherits Form
    ''' <summary>
    ''' Must be set before OK is clicked, because btnOK_Click writes the chosen combination into it.
    ''' </summary>
    Public Shared objFrmMain As frmMain

    ''' <summary>
    ''' The box is read-only and has shortcuts off, so it only shows the text that KeyDown builds.
    ''' </summary>
    Private WithEvents tbKeys As New TextBox With {.ReadOnly = True, .ShortcutsEnabled = False, .Location = New Point(12, 36), .Width = 296}
    Private WithEvents btnOK As New Button With {.Text = "OK", .Enabled = False, .DialogResult = DialogResult.OK, .Location = New Point(152, 70)}
    Private btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(233, 70)}
    Private intKeyCode As Integer

    Public Sub New()
        Text = "Hotkeys"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(320, 105)
        CancelButton = btnCancel
        Controls.AddRange({New Label With {.Text = "Press the new key combination:", .AutoSize = True, .Location = New Point(12, 12)}, tbKeys, btnOK, btnCancel})
    End Sub

    Private Sub tbKeys_KeyDown(sender As Object, e As KeyEventArgs) Handles tbKeys.KeyDown
        ' Suppressing the key press keeps keys from typing into the box or beeping.
        e.SuppressKeyPress = True
        '单独的修饰键不构成热键
        Select Case e.KeyCode
            ' Menu is the Alt key; pressing a modifier alone leaves the previous text and the OK
            ' state unchanged.
            Case Keys.ControlKey, Keys.ShiftKey, Keys.Menu, Keys.LWin, Keys.RWin
                Exit Sub
        End Select
        Dim str As String = ""
        ' Prefixes always come in Ctrl, Alt, Shift order and Windows keys are never recorded, so
        ' pressing Shift before Ctrl still shows Ctrl+Shift+F12.
        If e.Control Then str &= "Ctrl+"
        If e.Alt Then str &= "Alt+"
        If e.Shift Then str &= "Shift+"
        tbKeys.Text = str & e.KeyCode.ToString
        ' Only the main key is kept as a number; the modifiers survive only in the text.
        intKeyCode = e.KeyCode
        btnOK.Enabled = True
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        objFrmMain.NewHotKeys = tbKeys.Text
        objFrmMain.NewKeyCode = intKeyCode
    End Sub
End Class
