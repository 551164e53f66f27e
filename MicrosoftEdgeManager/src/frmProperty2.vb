' Handles three buttons on a form for Edge data: choosing a folder, copying it over the Edge
' favorites location, and removing Edge's installer folder and package for all users through
' PowerShell. The import reads its source path from the text box that the browse button fills,
' though a typed path works too.
Imports System.ComponentModel
Imports Microsoft.Win32

Public Class frmProperty2

    Private Sub btnXFavoriteDir_Click(sender As Object, e As EventArgs) Handles btnXFavoriteDir.Click
        FolderBrowserDialog1.Description = My.Application.Info.Title
        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txbFavoriteDir.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub btnXImportFavoriteFile_Click(sender As Object, e As EventArgs) Handles btnXImportFavoriteFile.Click
        ' The constant is passed through environment-variable expansion to get a concrete
        ' destination path.
        Dim target As String = System.Environment.ExpandEnvironmentVariables(ConstantLists.MICROSOFT_EDGE_FAVORITES_DIR_ORIGIN)
        ' The cache key is deleted and success is reported only when ShellCopy returns zero; any
        ' other result is silently ignored.
        If W10MPCL.FileOperate.ShellCopy(txbFavoriteDir.Text, target, True, True) = 0 Then
            ' False means a missing key raises no exception.
            Registry.ClassesRoot.DeleteSubKeyTree(ConstantLists.MICROSOFT_EDGE_FAVICOCACHE_KEY, False)
            MessageBox.Show(Me, "恭喜您，导入成功！可能需要等待一段时间才能完全应用此改变，部分网站信息可能会丢失。",
                            My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub btnXResetAll_Click(sender As Object, e As EventArgs) Handles btnXResetAll.Click
        If MessageBox.Show(Me, "请先关闭所有正在运行的Edge浏览器，否则可能会删除失败或导致数据损坏。是否继续删除？",
                           My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Dim arrScripts As ArrayList
            Me.UseWaitCursor = True
            ' Lets the wait cursor appear before the blocking scripts start.
            Application.DoEvents()
            arrScripts = New ArrayList
            arrScripts.Add("Remove-Item $env:LOCALAPPDATA\Packages\Microsoft-MicrosoftEdge-Installer_cw5n1h2txyewy -Recurse -Force")
            arrScripts.Add("Remove-AppxPackage (Get-AppxPackage *Microsoft.MicrosoftEdge* -AllUsers).PackageFullName")
            Try
                ' The scripts run in list order, and an exception from one skips the rest.
                For Each psScript As String In arrScripts
                    W10MPCL.Powershell.RunPowershellScript(psScript)
                    ' Waits half a second before the next script starts.
                    Threading.Thread.Sleep(500)
                Next
                MessageBox.Show(Me, "恭喜您，操作已完成。请妥善保存重要数据，然后注销本操作系统或重启。",
                                My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As Exception
                MessageBox.Show(Me, ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            ' Reached even when a script fails, after its error is shown.
            Me.UseWaitCursor = False
        End If
    End Sub
End Class
