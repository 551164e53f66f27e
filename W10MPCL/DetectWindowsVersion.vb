Imports Microsoft.Win32

Public Class DetectWindowsVersion
    Private Const KEY As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion"

    ''' <summary>
    ''' 是否为 Windows 10 或更高版本
    ''' </summary>
    Public Shared Function WindowsVersionOK() As Boolean
        ' A missing value or key reads as 0, which gives False.
        Return CInt(Registry.GetValue(KEY, "CurrentMajorVersionNumber", 0)) >= 10
    End Function

    Public Shared Function GetBuildVersion() As Integer
        ' The build number is stored as a string; CInt parses it, and an absent value gives 0.
        Return CInt(Registry.GetValue(KEY, "CurrentBuildNumber", 0))
    End Function
End Class
