Imports System.IO

''' <summary>
''' 添加 Windows 应用：列出当前用户 Packages 文件夹中已安装的应用，每项“标题$应用 ID”，ID 供 shell:AppsFolder\ 打开
''' </summary>
Module Program
    Sub Main()
        Dim lines As New List(Of String)
        Dim strDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Packages")
        If Directory.Exists(strDir) Then
            For Each strPackage As String In Directory.GetDirectories(strDir)
                ' 文件夹名为应用包的家族名，如 Microsoft.WindowsCalculator_8wekyb3d8bbwe；包中的应用 ID 为 App
                Dim strFamily As String = Path.GetFileName(strPackage)
                lines.Add(strFamily.Split("_"c)(0) & "$" & strFamily & "!App")
            Next
        End If
        lines.Sort()
        Application.Run(New frmAddFrom("Add Windows App Hotkey", lines))
    End Sub
End Module
