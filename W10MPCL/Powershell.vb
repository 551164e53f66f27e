Public Class Powershell
    ''' <summary>
    ''' 用 powershell.exe 运行脚本（不显示窗口），并等待其结束
    ''' </summary>
    Public Shared Sub RunPowershellScript(Script As String)
        Dim proc As New Process
        proc.StartInfo.FileName = "powershell.exe"
        proc.StartInfo.Arguments = "-NoProfile -Command """ & Script & """"
        proc.StartInfo.UseShellExecute = False
        proc.StartInfo.CreateNoWindow = True
        proc.Start()
        proc.WaitForExit()
    End Sub
End Class
