''' <summary>
''' 启动画面
''' </summary>
Public Class frmInitializing
    Inherits Form

    Public Sub New()
        FormBorderStyle = FormBorderStyle.None
        StartPosition = FormStartPosition.CenterScreen
        ShowInTaskbar = False
        BackColor = SystemColors.Window
        ClientSize = New Size(320, 90)
        ' AppTitle comes from Program, so the splash shows the assembly title above
        ' Initializing... in a label that fills the borderless window.
        Controls.Add(New Label With {.Text = AppTitle & vbCrLf & "Initializing...", .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter})
    End Sub
End Class
