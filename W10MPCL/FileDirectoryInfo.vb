Imports System.IO

Public Class FileDirectoryInfo
    ''' <summary>
    ''' 获取文件的版本说明；没有说明时返回 Text，Text 也为空时返回不含扩展名的文件名
    ''' </summary>
    Public Shared Function GetFileDescriptoin(FilePath As String, Text As String) As String
        Dim strDesc As String = ""
        ' Any failure, such as a missing file, leaves the description empty so that the fallbacks
        ' below apply.
        Try
            strDesc = FileVersionInfo.GetVersionInfo(FilePath).FileDescription
        Catch ex As Exception
        End Try
        If strDesc <> "" Then Return strDesc
        If Text <> "" Then Return Text
        ' For example, C:\Tools\app.exe with an empty Text gives app.
        Return Path.GetFileNameWithoutExtension(FilePath)
    End Function

    ''' <summary>
    ''' 获取文件夹的显示名称
    ''' </summary>
    Public Shared Function GetFileFolderDisplayName(FolderPath As String) As String
        ' Returns the last path segment: C:\Tools\Docs gives Docs, while a root such as C:\ gives
        ' C:\.
        Return New DirectoryInfo(FolderPath).Name
    End Function
End Class
