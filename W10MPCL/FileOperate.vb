Imports System.IO

Public Class FileOperate
    ''' <summary>
    ''' 复制文件夹中的全部文件和子文件夹到目标文件夹，目标文件夹不存在时创建
    ''' </summary>
    ''' <returns>0 表示成功，其它值表示失败</returns>
    Public Shared Function ShellCopy(Source As String, Target As String, NoConfirmation As Boolean, Silent As Boolean) As Integer
        Try
            ' Returns 2 when there is no source folder; the catch below returns 1 for any
            ' exception, and a subfolder's nonzero code is passed up unchanged.
            If Source = "" OrElse Not Directory.Exists(Source) Then Return 2
            Directory.CreateDirectory(Target)
            For Each strFile As String In Directory.GetFiles(Source)
                ' NoConfirmation is the overwrite flag: when it is False, an existing target file
                ' throws, and the catch returns 1.
                File.Copy(strFile, Path.Combine(Target, Path.GetFileName(strFile)), NoConfirmation)
            Next
            For Each strDir As String In Directory.GetDirectories(Source)
                Dim ret As Integer = ShellCopy(strDir, Path.Combine(Target, Path.GetFileName(strDir)), NoConfirmation, Silent)
                ' Copying stops at the first failing subfolder; whatever was already copied stays
                ' in place.
                If ret <> 0 Then Return ret
            Next
            Return 0
        Catch ex As Exception
            Return 1
        End Try
    End Function
End Class
