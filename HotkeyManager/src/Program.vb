Imports Microsoft.Win32

''' <summary>
''' Records whether any command-line argument was given, reads MinToTray from HKCU under REG_KEY (an
''' absent value counts as False), then runs frmMain.
''' </summary>
Module Program
    Public blnComArg As Boolean '带任何命令参数启动时为 True：隐藏运行，不显示启动画面
    Public AppTitle As String = My.Application.Info.Title
    Public MinToTray As Boolean '最小化到托盘，由 frmOptions 设置并保存在注册表

    Sub Main(args As String())
        blnComArg = args.Length > 0
        MinToTray = CBool(Registry.GetValue("HKEY_CURRENT_USER\" & REG_KEY, "MinToTray", False))
        Application.Run(New frmMain)
    End Sub
End Module
