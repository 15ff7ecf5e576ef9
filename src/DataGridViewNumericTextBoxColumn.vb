''' <summary>
''' A text box column whose editing box takes only digits and '-', and '.' when AllowDecimal.
''' </summary>
Public Class DataGridViewNumericTextBoxColumn
    Inherits DataGridViewTextBoxColumn

    Public Property AllowDecimal As Boolean

    Public Sub New()
        CellTemplate = New NumericTextBoxCell
    End Sub

    ''' <summary>
    ''' The grid shares one editing box between its text columns, so the key filter lets every
    ''' key through in the other columns.
    ''' </summary>
    Private Shared Sub NumericKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim grid As DataGridView = CType(sender, IDataGridViewEditingControl).EditingControlDataGridView
        Dim column As DataGridViewNumericTextBoxColumn = TryCast(grid.Columns(grid.CurrentCell.ColumnIndex), DataGridViewNumericTextBoxColumn)
        If column IsNot Nothing AndAlso Not (Char.IsControl(e.KeyChar) OrElse Char.IsDigit(e.KeyChar) OrElse e.KeyChar = "-"c OrElse (e.KeyChar = "."c AndAlso column.AllowDecimal)) Then
            e.Handled = True
        End If
    End Sub

    Private Class NumericTextBoxCell
        Inherits DataGridViewTextBoxCell

        Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
            MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
            RemoveHandler DataGridView.EditingControl.KeyPress, AddressOf NumericKeyPress
            AddHandler DataGridView.EditingControl.KeyPress, AddressOf NumericKeyPress
        End Sub
    End Class
End Class
