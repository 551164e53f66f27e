Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32

''' <summary>
''' The member names double as language file names, such as zh_CN.txt.
''' </summary>
Public Enum LanguageType
    en_US
    zh_CN
End Enum

''' <summary>
''' 界面文字按编号从 Lang\语言.txt（每行“编号=文字”）中读取，找不到时保留原有文字
''' </summary>
Public Module Language
    ''' <summary>
    ''' 用户选择的语言，保存在 W10MPCL 的注册表设置中；未设置时为 en_US
    ''' </summary>
    Public ReadOnly Property CurrentLanguage As String
        Get
            ' The registry value is Nothing when absent, which falls back to en_US.
            Return If(CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\W10MPCL", "Language", Nothing)), LanguageType.en_US.ToString)
        End Get
    End Property

    Private strLoadedFile As String '已读入 Texts 的语言文件
    Private ReadOnly Texts As New Dictionary(Of String, String)

    Private Function LangText(Number As Integer, Existing As String) As String
        ' The path is rebuilt on every call, so a language changed in the registry takes effect at
        ' the next lookup.
        Dim strFile As String = Path.Combine(Path.GetDirectoryName(GetType(Language).Assembly.Location), "Lang", CurrentLanguage & ".txt")
        ' The file is read only when its path differs from the cached one; a missing file leaves
        ' the dictionary empty, so every lookup keeps Existing.
        If strFile <> strLoadedFile Then
            Texts.Clear()
            If File.Exists(strFile) Then
                For Each strLine As String In File.ReadAllLines(strFile)
                    Dim i As Integer = strLine.IndexOf("=")
                    ' i > 0 skips lines that have no = or start with it. Text after the first = is
                    ' kept whole, so 12=a=b maps 12 to a=b, and a later duplicate number wins.
                    If i > 0 Then Texts(strLine.Substring(0, i)) = strLine.Substring(i + 1)
                Next
            End If
            strLoadedFile = strFile
        End If
        Dim strText As String = Nothing
        Return If(Texts.TryGetValue(Number.ToString, strText), strText, Existing)
    End Function

    ''' <summary>
    ''' 程序标题的译文，没有译文时为程序集标题
    ''' </summary>
    Public Function AssemblyTitleUpdateLangText(Number As Integer) As String
        ' Uses the entry assembly, or, when there is none, the assembly calling this method; if
        ' there is no title attribute, the default is an empty string.
        Dim attr As AssemblyTitleAttribute = Attribute.GetCustomAttribute(If(Assembly.GetEntryAssembly, Assembly.GetCallingAssembly), GetType(AssemblyTitleAttribute))
        Return LangText(Number, If(attr Is Nothing, "", attr.Title))
    End Function

    Public Sub DataGridViewHeaderUpdateLangText(col As DataGridViewColumn, Number As Integer)
        col.HeaderText = LangText(Number, col.HeaderText)
    End Sub

    ''' <summary>
    ''' 更新任何有 Text 属性的控件或组件的文字
    ''' </summary>
    Public Sub ComponentUpdateLangText(obj As Object, Number As Integer)
        ' The call is late-bound, so an object without a Text property throws
        ' MissingMemberException at run time.
        obj.Text = LangText(Number, obj.Text)
    End Sub

    Public Sub StringUpdateLangText(ByRef str As String, Number As Integer)
        str = LangText(Number, str)
    End Sub
End Module
