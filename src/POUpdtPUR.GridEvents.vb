' Routes DataGridView1 clicks, cell edits and key presses into the form's Datagridupdate1,
' ShowStock and RefrTotal routines. Clicks, cell edits and F2 act only when AddMode is 1 or more.
' Row deletion and data errors are handled in every mode.
Option Strict On
Option Explicit On
Partial Public Class POUpdtPUR
    Inherits System.Windows.Forms.Form

    Private Sub DataGridView1_Click(sender As System.Object, e As System.EventArgs) Handles DataGridView1.Click
        ' An error from a missing current row or an unconvertible cell value is skipped, so the
        ' remaining text boxes and ShowStock still run.
        On Error Resume Next
        If Not AddMode < 1 Then
            locacode.Text = CStr(DataGridView1.CurrentRow.Cells("locacode").Value)
            itemcode.Text = CStr(DataGridView1.CurrentRow.Cells("itemcode").Value)
            itemdesc.Text = CStr(DataGridView1.CurrentRow.Cells("itemdesc").Value)
            ShowStock()
        End If
        On Error GoTo 0
    End Sub

    Private Sub DataGridView1_DataError(sender As System.Object,
                                        e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError
        ' Cancelling suppresses the grid's default reaction to a bad cell value.
        e.Cancel = True
    End Sub

    Private Sub DataGridView1_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If Not AddMode < 1 Then
            Datagridupdate1(e.RowIndex, False, False)
        End If
    End Sub

    Private Sub DataGridView1_CellEndEdit(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        If Not AddMode < 1 Then
            Datagridupdate1(e.RowIndex, False, True)
        End If
    End Sub

    Private Sub DataGridView1_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        If Not AddMode < 1 Then
            Select Case e.KeyCode
                Case Keys.F2
                    ' F2 always passes row 0, whichever cell is current.
                    Datagridupdate1(0, True, True)

            End Select
        End If


    End Sub

    Private Sub DataGridView1_UserDeletedRow(sender As System.Object,
                                             e As System.Windows.Forms.DataGridViewRowEventArgs) Handles DataGridView1.UserDeletedRow
        ' Totals are recomputed after any user row deletion, regardless of AddMode.
        RefrTotal()
    End Sub

End Class
