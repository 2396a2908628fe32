''' <summary>
''' The grid of the destination list (PingParamList) and of the result log (PingResultLog): a
''' DataGridView that acts as .NET's does where Mono's differs and the program relies on it.
''' </summary>
Public Class DataGridViewBeldelor
    Inherits System.Windows.Forms.DataGridView

    ' Mono raises CellValueChanged whenever a cell is written, even with the same text, and
    ' PingParamList_CellValueChanged writes its cell back within the event, which then never ends.
    ' .NET raises it only on a change.
    Protected Overrides Sub OnColumnAdded(ByVal e As DataGridViewColumnEventArgs)
        If TypeOf e.Column Is DataGridViewTextBoxColumn Then
            e.Column.CellTemplate = New TextBoxCell
        End If
        MyBase.OnColumnAdded(e)
    End Sub

    ' Mono does not repaint a cell whose style changes, so a row's colour would show only later.
    Protected Overrides Sub OnCellStyleChanged(ByVal e As DataGridViewCellEventArgs)
        MyBase.OnCellStyleChanged(e)
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
            InvalidateCell(e.ColumnIndex, e.RowIndex)
        End If
    End Sub

    Private Class TextBoxCell
        Inherits DataGridViewTextBoxCell

        Protected Overrides Function SetValue(ByVal rowIndex As Integer, ByVal value As Object) As Boolean
            If Object.Equals(GetValue(rowIndex), value) Then
                Return False
            End If
            Return MyBase.SetValue(rowIndex, value)
        End Function
    End Class

End Class
