Imports System.IO

''' <summary>
''' 从开始菜单添加：列出当前用户与所有用户的 Start Menu\Programs（含子文件夹）中的快捷方式，每项“名称$路径”
''' </summary>
Module Program
    Sub Main()
        Dim lines As New List(Of String)
        ' ApplicationData is the current user's roaming folder and CommonApplicationData the
        ' all-users folder; each gets Microsoft\Windows\Start Menu\Programs appended, and a folder
        ' that does not exist is skipped.
        For Each folder As Environment.SpecialFolder In {Environment.SpecialFolder.ApplicationData, Environment.SpecialFolder.CommonApplicationData}
            Dim strDir As String = Path.Combine(Environment.GetFolderPath(folder), "Microsoft", "Windows", "Start Menu", "Programs")
            If Directory.Exists(strDir) Then
                For Each strFile As String In Directory.GetFiles(strDir, "*.lnk", SearchOption.AllDirectories)
                    ' For example, ...\Programs\Tools\Editor.lnk becomes
                    ' Editor$...\Programs\Tools\Editor.lnk.
                    lines.Add(Path.GetFileNameWithoutExtension(strFile) & "$" & strFile)
                Next
            End If
        Next
        ' Sorting whole rows orders them by display name, since the name comes first; the same
        ' name found in both folders appears twice.
        lines.Sort()
        Application.Run(New frmAddFrom("Add Start Menu Hotkey", lines))
    End Sub
End Module
