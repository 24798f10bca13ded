Imports System.Text.RegularExpressions

''' <summary>
''' The lookup dialog of HelpShow: the search box narrows the rows as one types; Enter,
''' double-click or OK picks the current row, whose first column is returned in mPicked; Esc or
''' Cancel cancels.
''' </summary>
Public Class ADHelp
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtSearch As New TextBox
    Friend WithEvents DataGridView1 As New DataGridView
    Friend WithEvents cmdOK As New Button
    Friend WithEvents cmdCancel As New Button
    Public mPicked As String = ""
    Private mView As DataView

    Public Sub New(ByVal mTable As DataTable)
        Dim mPanel As New FlowLayoutPanel
        mView = mTable.DefaultView
        Me.Text = "Help"
        Me.Size = New Size(640, 480)
        Me.StartPosition = FormStartPosition.CenterParent
        ' KeyPreview lets the form see Enter before the grid or search box does, so ADHelp_KeyDown
        ' can pick the row from either control.
        Me.KeyPreview = True
        Me.CancelButton = cmdCancel
        txtSearch.Dock = DockStyle.Top
        With DataGridView1
            .Dock = DockStyle.Fill
            .ReadOnly = True
            .AllowUserToAddRows = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            .DataSource = mView
        End With
        cmdOK.Text = "OK"
        cmdCancel.Text = "Cancel"
        cmdCancel.DialogResult = DialogResult.Cancel
        mPanel.Dock = DockStyle.Bottom
        mPanel.Height = 36
        mPanel.FlowDirection = FlowDirection.RightToLeft
        mPanel.Controls.AddRange({cmdCancel, cmdOK})
        ' The grid is added first, so it is docked last and fills only the space left by the
        ' search box at the top and the button panel at the bottom.
        Me.Controls.AddRange({DataGridView1, txtSearch, mPanel})
        Me.ActiveControl = txtSearch
    End Sub

    Private Sub txtSearch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.TextChanged
        Dim mFilter As String = ""
        ' Quotes are doubled for the filter literal, and [, ], * and % are wrapped in brackets so
        ' LIKE matches them as plain characters. For example, 50% becomes 50[%].
        Dim mText As String = Regex.Replace(Replace(txtSearch.Text, "'", "''"), "[\[\]*%]", "[$0]")
        For Each mCol As DataColumn In mView.Table.Columns
            If Len(mFilter) > 0 Then mFilter = mFilter & " or "
            ' Each column is converted to text, so numbers and dates are searched as well, and a
            ' row stays visible when any one of its columns contains the text.
            mFilter = mFilter & "convert([" & mCol.ColumnName & "], 'System.String') like '%" & mText & "%'"
        Next
        mView.RowFilter = mFilter
    End Sub

    Private Sub PickRow() Handles cmdOK.Click, DataGridView1.CellDoubleClick
        ' A filter that hides every row leaves no current row, so the dialog stays open.
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        mPicked = Trim(DataGridView1.CurrentRow.Cells(0).Value.ToString)
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub ADHelp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Suppressing the key keeps the grid from also moving to the next row before the pick.
            e.SuppressKeyPress = True
            PickRow()
        End If
    End Sub

End Class
