''' <summary>
''' A text box column whose cells take digits, a leading minus and, when AllowDecimal, one
''' decimal point.
''' </summary>
Public Class DataGridViewNumericTextBoxColumn
    Inherits DataGridViewTextBoxColumn

    Public Property AllowDecimal As Boolean

    Public Sub New()
        MyBase.New()
        Me.CellTemplate = New DataGridViewNumericTextBoxCell
    End Sub

End Class

Public Class DataGridViewNumericTextBoxCell
    Inherits DataGridViewTextBoxCell

    Public Overrides ReadOnly Property EditType As Type
        Get
            Return GetType(DataGridViewNumericTextBoxEditingControl)
        End Get
    End Property

End Class

Public Class DataGridViewNumericTextBoxEditingControl
    Inherits DataGridViewTextBoxEditingControl

    Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
        Dim mColumn As DataGridViewNumericTextBoxColumn = EditingControlDataGridView.Columns(EditingControlDataGridView.CurrentCell.ColumnIndex)
        ' The text left and right of the selection, which the typed character replaces.
        Dim mRest As String = Me.Text.Remove(Me.SelectionStart, Me.SelectionLength)
        If Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
        ElseIf e.KeyChar = "-" And Me.SelectionStart = 0 And Not mRest.Contains("-") Then
        ElseIf e.KeyChar = "." And mColumn.AllowDecimal And Not mRest.Contains(".") Then
        Else
            e.Handled = True
        End If
        MyBase.OnKeyPress(e)
    End Sub

End Class
