''' <summary>
''' A text box column whose editing box takes only digits and '-', and '.' when AllowDecimal.
''' </summary>
Public Class DataGridViewNumericTextBoxColumn
    Inherits DataGridViewTextBoxColumn

    Public Property AllowDecimal As Boolean

    Public Sub New()
        CellTemplate = New NumericTextBoxCell
    End Sub

    Private Class NumericTextBoxCell
        Inherits DataGridViewTextBoxCell

        Public Overrides ReadOnly Property EditType As Type
            Get
                Return GetType(NumericEditingControl)
            End Get
        End Property
    End Class

    Private Class NumericEditingControl
        Inherits DataGridViewTextBoxEditingControl

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            Dim column As DataGridViewNumericTextBoxColumn = EditingControlDataGridView.Columns(EditingControlDataGridView.CurrentCell.ColumnIndex)
            If Not (Char.IsControl(e.KeyChar) OrElse Char.IsDigit(e.KeyChar) OrElse e.KeyChar = "-"c OrElse (e.KeyChar = "."c AndAlso column.AllowDecimal)) Then
                e.Handled = True
            End If
            MyBase.OnKeyPress(e)
        End Sub
    End Class
End Class
