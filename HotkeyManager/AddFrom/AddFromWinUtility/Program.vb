Imports System.IO

''' <summary>
''' 添加 Windows 实用工具：列出 Utilities.txt 中的工具，每项“标题$路径$图标索引$图标路径$参数”，%windir% 等展开
''' </summary>
Module Program
    Sub Main()
        Dim strList As String = Path.Combine(Application.StartupPath, "Utilities.txt")
        ' Blank lines are dropped and variables are expanded across the whole row, so
        ' %windir%\System32 becomes C:\Windows\System32 when windir is C:\Windows; rows keep the
        ' order of the file and are not sorted.
        Dim lines As List(Of String) = File.ReadAllLines(strList).Where(Function(l) l <> "").Select(AddressOf Environment.ExpandEnvironmentVariables).ToList
        Application.Run(New frmAddFrom("Add Utility Hotkey", lines))
    End Sub
End Module
