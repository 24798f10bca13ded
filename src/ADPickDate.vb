''' <summary>
''' A small date dialog: OK sets sPickDate to the picked date and SelectPickDate to True.
''' </summary>
Public Class ADPickDate
    Inherits System.Windows.Forms.Form

    Friend WithEvents PickDate As New DateTimePicker
    Friend WithEvents cmdOK As New Button
    Friend WithEvents cmdCancel As New Button

    Public Sub New()
        Me.Text = "Pick Date"
        Me.ClientSize = New Size(260, 80)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        ' Enter presses OK, so cmdOK_Click runs the same way as a click.
        Me.AcceptButton = cmdOK
        Me.CancelButton = cmdCancel
        PickDate.SetBounds(10, 10, 240, 24)
        cmdOK.SetBounds(90, 45, 75, 26)
        cmdOK.Text = "OK"
        cmdCancel.SetBounds(175, 45, 75, 26)
        cmdCancel.Text = "Cancel"
        cmdCancel.DialogResult = DialogResult.Cancel
        Me.Controls.AddRange({PickDate, cmdOK, cmdCancel})
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' .Date drops the time part. Cancel skips this handler, so both globals keep their earlier
        ' values.
        sPickDate = PickDate.Value.Date
        SelectPickDate = True
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
