Imports DevComponents.DotNetBar

''' <summary>
''' 按屏幕 DPI 与 96 之比缩放
''' </summary>
Public Class DPI
    ''' <summary>
    ''' A new Graphics for the desktop window gives the horizontal DPI on each call; at 144 DPI the
    ''' factor is 1.5.
    ''' </summary>
    Public Shared Function Scale() As Single
        Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
            Return g.DpiX / 96
        End Using
    End Function

    ''' <summary>
    ''' 16 像素图标的 ItemPanel 项目间距
    ''' </summary>
    Public Shared Sub SetItemPanelItemSpacing16Ico(ip As ItemPanel)
        ' The padding is 4 pixels scaled, for example 6 at a factor of 1.5.
        ip.Padding = New Padding(CInt(4 * Scale()))
    End Sub

    ''' <summary>
    ''' 缩放列宽；Columns 为 Nothing 时缩放所有列
    ''' </summary>
    Public Shared Sub SetDataGridViewColumnWidth(dgv As DataGridView, Columns As DataGridViewColumn())
        For Each col As DataGridViewColumn In If(Columns, dgv.Columns.Cast(Of DataGridViewColumn).ToArray)
            ' Scales the current width, so a second call compounds: at 1.5, a width of 100 becomes
            ' 150 and then 225.
            col.Width = CInt(col.Width * Scale())
        Next
    End Sub

    Public Shared Sub SetDataGridViewHeaderHeight(dgv As DataGridView)
        dgv.ColumnHeadersHeight = CInt(dgv.ColumnHeadersHeight * Scale())
    End Sub

    Public Shared Function GetSetDataGridViewRowHeight(dgv As DataGridView) As Integer
        ' Rows added later take the scaled template height, which is also the value returned.
        dgv.RowTemplate.Height = CInt(dgv.RowTemplate.Height * Scale())
        Return dgv.RowTemplate.Height
    End Function
End Class
