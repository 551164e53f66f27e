Public Class SetDataGridView
    Public Shared Function GetVisableRowCount(dgv As DataGridView) As Integer
        Return dgv.Rows.GetRowCount(DataGridViewElementStates.Visible)
    End Function

    Public Shared Function GetVisableRowSelectedCount(dgv As DataGridView) As Integer
        Return dgv.Rows.GetRowCount(DataGridViewElementStates.Visible Or DataGridViewElementStates.Selected)
    End Function
End Class
