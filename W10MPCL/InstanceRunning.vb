Imports System.IO

''' <summary>
''' Reports whether another process runs this program, skipping the current process. A process
''' matches when it has the same process name. A process whose name starts with mono also matches
''' when one of its arguments, read from /proc/&lt;id&gt;/cmdline where arguments are NUL-separated,
''' has a file name without extension equal to this process name. An entry that cannot be read
''' counts as no match.
''' </summary>
Public Class InstanceRunning
    ''' <summary>
    ''' 是否已有本程序的另一个进程在运行
    ''' </summary>
    Public Shared Function InstanceRunning() As Boolean
        Dim current As Process = Process.GetCurrentProcess
        For Each p As Process In Process.GetProcesses
            If p.Id <> current.Id AndAlso (p.ProcessName = current.ProcessName OrElse
                (p.ProcessName.StartsWith("mono") AndAlso RunsProgram(p.Id, current.ProcessName))) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Mono 下其它程序的进程都名为 mono，程序名在进程的命令行里
    ''' </summary>
    Private Shared Function RunsProgram(Id As Integer, Name As String) As Boolean
        Try
            Return File.ReadAllText("/proc/" & Id & "/cmdline").Split(ChrW(0)).Any(Function(a) Path.GetFileNameWithoutExtension(a) = Name)
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
