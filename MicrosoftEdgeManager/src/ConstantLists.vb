''' <summary>
''' Holds the Edge favorites folder path, whose %LOCALAPPDATA% is still to be expanded, and the
''' favicon cache key under HKEY_CLASSES_ROOT.
''' </summary>
Public Class ConstantLists
    Public Const MICROSOFT_EDGE_FAVORITES_DIR_ORIGIN As String = "%LOCALAPPDATA%\Packages\Microsoft.MicrosoftEdge_8wekyb3d8bbwe\AC\MicrosoftEdge\User\Default\Favorites"
    ' HKEY_CLASSES_ROOT 下的收藏夹图标缓存
    Public Const MICROSOFT_EDGE_FAVICOCACHE_KEY As String = "Local Settings\Software\Microsoft\Windows\CurrentVersion\AppContainer\Storage\microsoft.microsoftedge_8wekyb3d8bbwe\MicrosoftEdge\FaviconCache"
End Class
