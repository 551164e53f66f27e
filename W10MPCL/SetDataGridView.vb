''' <summary>
''' Counts a grid's rows that are visible, or that are both visible and selected, by checking every
''' row.
''' </summary>
Public Class SetDataGridView
    Public Shared Function GetVisableRowCount(dgv As DataGridView) As Integer
        Return dgv.Rows.Cast(Of DataGridViewRow).Count(Function(r) r.Visible)
    End Function

    Public Shared Function GetVisableRowSelectedCount(dgv As DataGridView) As Integer
        Return dgv.Rows.Cast(Of DataGridViewRow).Count(Function(r) r.Visible AndAlso r.Selected)
    End Function
End Class
