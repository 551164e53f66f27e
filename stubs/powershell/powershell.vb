' Stand-in for Windows PowerShell, which is not to be had on this machine: it runs no script,
' prints the command line that it was given and ends with 0.
Module powershell
    Function Main() As Integer
        Console.WriteLine(Command())
        Return 0
    End Function
End Module
