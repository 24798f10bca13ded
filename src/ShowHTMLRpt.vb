''' <summary>
''' The report dialog: shows the HTML put into WebBrowser1.DocumentText.
''' </summary>
Public Class ShowHTMLRpt
    Inherits System.Windows.Forms.Form

    Friend WithEvents WebBrowser1 As New WebBrowser

    Public Sub New()
        Me.Text = "Report"
        Me.Size = New Size(1000, 700)
        Me.StartPosition = FormStartPosition.CenterParent
        WebBrowser1.Dock = DockStyle.Fill
        Me.Controls.Add(WebBrowser1)
    End Sub

End Class
