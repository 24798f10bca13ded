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

''' <summary>
''' The grid's one editing text box serves all its text cells: while it edits this cell, it takes
''' only the keys of a number.
''' </summary>
Public Class DataGridViewNumericTextBoxCell
    Inherits DataGridViewTextBoxCell

    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
        MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
        RemoveHandler DataGridView.EditingControl.KeyPress, AddressOf NumericKeyPress
        AddHandler DataGridView.EditingControl.KeyPress, AddressOf NumericKeyPress
    End Sub

    Public Overrides Sub DetachEditingControl()
        If DataGridView IsNot Nothing AndAlso DataGridView.EditingControl IsNot Nothing Then
            RemoveHandler DataGridView.EditingControl.KeyPress, AddressOf NumericKeyPress
        End If
        MyBase.DetachEditingControl()
    End Sub

    Private Sub NumericKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim mEdit As TextBox = sender
        ' The text left and right of the selection, which the typed character replaces.
        Dim mRest As String = mEdit.Text.Remove(mEdit.SelectionStart, mEdit.SelectionLength)
        If Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
        ElseIf e.KeyChar = "-" And mEdit.SelectionStart = 0 And Not mRest.Contains("-") Then
        ElseIf e.KeyChar = "." And CType(OwningColumn, DataGridViewNumericTextBoxColumn).AllowDecimal And Not mRest.Contains(".") Then
        Else
            e.Handled = True
        End If
    End Sub

End Class
