''' <summary>
''' Recursively gives every descendant control its parent's font size, while each control keeps its
''' own font family and style.
''' </summary>
Public Class FormSetting
    ''' <summary>
    ''' 使所有子控件的字体大小与窗体（父控件）一致
    ''' </summary>
    Public Shared Sub SetFormAllControlsFontSize(frm As Control)
        For Each ctl As Control In frm.Controls
            ctl.Font = New Font(ctl.Font.FontFamily, frm.Font.Size, ctl.Font.Style)
            SetFormAllControlsFontSize(ctl)
        Next
    End Sub
End Class
