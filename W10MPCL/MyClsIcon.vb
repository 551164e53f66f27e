''' <summary>
''' 图标。程序自带的图标库是缺失的美术资源：它的图像是空白占位图
''' </summary>
Public Class MyClsIcon
    Public Enum IconSize
        Small
        Large
    End Enum

    ''' <summary>
    ''' 程序图标库中第 Index 个图像，按 DPI 缩放
    ''' </summary>
    Public Shared Function GetImageFromMyDLLByDPI(Index As Integer, Size As Integer) As Image
        ' Index is not used: the result is always a blank, fully transparent bitmap, for example
        ' 24×24 for Size 16 at a factor of 1.5.
        Dim n As Integer = CInt(Size * DPI.Scale())
        Return New Bitmap(n, n)
    End Function

    ''' <summary>
    ''' shell32.dll 中的图标；这里没有 Windows 的 DLL，给出空白占位图标
    ''' </summary>
    Public Shared Function GetSystemShell32DLLIconByDPI(Index As Integer, Size As Integer) As Icon
        ' Converts that same blank scaled bitmap to an icon, so Index makes no difference here
        ' either.
        Return Icon.FromHandle(CType(GetImageFromMyDLLByDPI(Index, Size), Bitmap).GetHicon)
    End Function

    ''' <summary>
    ''' 从图标文件中取指定大小的图标，读不出时返回 Nothing
    ''' </summary>
    Public Shared Function ExtractSpecifiedSizeIconByDPI(IconPath As String, Index As Integer, Size As Integer) As Icon
        Try
            Dim n As Integer = CInt(Size * DPI.Scale())
            ' Index is not used; the constructor takes the image in the icon file that best
            ' matches n×n, and any failure gives Nothing.
            Return New Icon(IconPath, n, n)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' 文件的默认图标，读不出时（如文件夹）返回 Nothing
    ''' </summary>
    Public Shared Function GetFileFolderDefaultIcon(FilePath As String, Size As IconSize) As Icon
        Try
            Dim ico As Icon = Icon.ExtractAssociatedIcon(FilePath)
            ' Small makes a 16×16 copy that is not DPI-scaled; Large returns the extracted icon as
            ' it is.
            Return If(Size = IconSize.Small, New Icon(ico, 16, 16), ico)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
End Class
