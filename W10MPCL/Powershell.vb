''' <summary>
''' Runs the script hidden through powershell.exe -NoProfile -Command, wrapped in double quotes, and
''' waits for it to exit; a nonzero exit code throws an exception naming the code and the script.
''' </summary>
Public Class Powershell
    ''' <summary>
    ''' 用 powershell.exe 运行脚本（不显示窗口），并等待其结束；脚本失败时抛出异常
    ''' </summary>
    Public Shared Sub RunPowershellScript(Script As String)
        Dim proc As New Process
        proc.StartInfo.FileName = "powershell.exe"
        proc.StartInfo.Arguments = "-NoProfile -Command """ & Script & """"
        proc.StartInfo.UseShellExecute = False
        proc.StartInfo.CreateNoWindow = True
        proc.Start()
        proc.WaitForExit()
        If proc.ExitCode <> 0 Then Throw New Exception("powershell.exe " & proc.ExitCode & ": " & Script)
    End Sub
End Class
