''' <summary>
''' Runs frmProperty2 as the main window of the Edge manager.
''' </summary>
Module Program
    Sub Main()
        Application.Run(New frmProperty2)
    End Sub
End Module
