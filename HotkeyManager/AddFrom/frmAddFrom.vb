Imports System.IO

''' <summary>
''' 列出可选的项目（每项一行，以“$”分隔，第一段为显示名称）。选定（确定或双击）时把该行写入
''' %temp%\AddFromMenu.tmp 并退出；取消或关闭时什么也不写
''' </summary>
Public Class frmAddFrom
    Inherits Form

    Private WithEvents lstItems As New ListBox With {.Dock = DockStyle.Fill, .IntegralHeight = False}
    Private WithEvents btnOK As New Button With {.Text = "OK", .Enabled = False}
    Private WithEvents btnCancel As New Button With {.Text = "Cancel"}
    ''' <summary>
    ''' Holds the full rows in the same order as the list items, so SelectedIndex picks the matching
    ''' row in btnOK_Click.
    ''' </summary>
    Private ReadOnly Lines As List(Of String)

    Public Sub New(Title As String, Lines As List(Of String))
        Me.Lines = Lines
        Text = Title
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(380, 360)
        AcceptButton = btnOK
        CancelButton = btnCancel
        ' With RightToLeft flow, Cancel (added first) sits at the right edge and OK sits to its
        ' left.
        Dim pnlButtons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 36, .FlowDirection = FlowDirection.RightToLeft}
        pnlButtons.Controls.AddRange({btnCancel, btnOK})
        Controls.AddRange({lstItems, pnlButtons})
        ' Only the text before the first $ is shown; a row with no $ is shown whole.
        lstItems.Items.AddRange(Lines.Select(Function(l) l.Split("$"c)(0)).ToArray)
        ' Selecting the first item raises SelectedIndexChanged, which enables OK; with an empty
        ' list, OK stays disabled.
        If Lines.Count > 0 Then lstItems.SelectedIndex = 0
    End Sub

    Private Sub lstItems_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstItems.SelectedIndexChanged
        btnOK.Enabled = lstItems.SelectedIndex >= 0
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click, lstItems.DoubleClick
        ' A double-click with nothing selected, as in an empty list, returns here without writing
        ' anything.
        If lstItems.SelectedIndex < 0 Then Exit Sub
        ' The whole row plus CRLF replaces any earlier content of the temp file.
        File.WriteAllText(Environment.ExpandEnvironmentVariables("%temp%\AddFromMenu.tmp"), Lines(lstItems.SelectedIndex) & vbCrLf)
        Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Close()
    End Sub
End Class
