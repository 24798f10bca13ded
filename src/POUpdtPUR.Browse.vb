' Browses vouchers stored in the year-tagged glmast table and edits their lines. Find, Previous
' and Next each choose a voucher number for the current type and branch, put it in vochno, clear
' AddMode and call InitReco to load it. AddMode is the shared gate: the account lookup, the
' party-detail fill and the total refresh act only while it is 1 or more. The shared mQuery string
' is rebuilt on each query, with text quoted by SqlQuote and the branch passed through Val.
Imports System.Drawing.Printing
Imports MySql.Data.MySqlClient
Partial Public Class POUpdtPUR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Default location code and description, copied into each grid row that BAdd1_Click adds.
    ''' </summary>
    Dim mlocacode_defa As String
    Dim mlocadesc_defa As String

    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel

    ''' <summary>
    ''' Doubles each single quote so text can sit inside a '...' SQL literal; for example a'b
    ''' becomes a''b.
    ''' </summary>
    Private Function SqlQuote(ByVal mtext As String) As String
        Return Replace(mtext, "'", "''")
    End Function

    Private Sub cmdrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRev.Click
        ' Both flags and the error count of a refused Save reset to Empty, which is 0, so every
        ' AddMode >= 1 check fails until editing starts again and Cancel works again.
        CurRec = VariantType.Empty : AddMode = VariantType.Empty : misErrors = VariantType.Empty
        Call InitReco()
    End Sub

    Private Sub cmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFind.Click
        TabControl1.SelectedTab = TabPage1
        Dim mrefno As String = ""
        ' The lookup is filtered by the current voucher type and branch; a blank result leaves the
        ' loaded voucher untouched.
        mrefno = HelpShow("vochno", Me.Name, vochtype.Text, "vochno", CInt(Val(brancode.Text)), "")
        If Len(Trim(mrefno)) <> 0 Then
            vochno.Text = mrefno
            AddMode = VariantType.Empty
            Call InitReco()
        End If
    End Sub

    Private Sub cmdPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrev.Click
        TabControl1.SelectedTab = TabPage1
        Dim mtable As DataTable
        Dim mrefno As String = ""
        ' Finds the largest voucher number below the current one. The comparison is between
        ' strings, so "10" sorts before "9".
        mQuery = "select max(vochno) as vochno From glmast" & sYearTag & " Where vochtype='" & SqlQuote(vochtype.Text) & "' and "
        mQuery = mQuery & "vochno<'" & SqlQuote(vochno.Text) & "' and brancode=" & Val(brancode.Text) & " "
        ' With sReportLimitDays at 30, only vouchers dated within the last 30 days from now are
        ' reachable.
        If sReportLimitDays <> 0 Then
            mQuery = mQuery & "and vochdate>='" & Format(Now.AddDays(-sReportLimitDays), sDtQuery) & "' "
        End If
        mtable = getdata(dsnCompType, dsnCompStr, mQuery)
        ' MAX over no rows still returns one row holding NULL, so the IsDBNull test is what
        ' catches "no earlier voucher" and keeps mrefno empty.
        If mtable.Rows.Count <= 0 Then
        Else
            mrefno = IIf(IsDBNull(mtable.Rows(0).Item("vochno")), "", mtable.Rows(0).Item("vochno"))
        End If
        If Len(Trim(mrefno)) <> 0 Then
            vochno.Text = mrefno
            AddMode = VariantType.Empty
            Call InitReco()
        End If
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        TabControl1.SelectedTab = TabPage1
        Dim mtable As DataTable
        Dim mrefno As String = ""
        ' Mirrors cmdPrev_Click, using MIN and > to step forward.
        mQuery = "select min(vochno) as vochno From glmast" & sYearTag & " Where vochtype='" & SqlQuote(vochtype.Text) & "' and "
        mQuery = mQuery & "vochno>'" & SqlQuote(vochno.Text) & "' and brancode=" & Val(brancode.Text) & " "
        If sReportLimitDays <> 0 Then
            mQuery = mQuery & "and vochdate>='" & Format(Now.AddDays(-sReportLimitDays), sDtQuery) & "' "
        End If
        mtable = getdata(dsnCompType, dsnCompStr, mQuery)
        If mtable.Rows.Count <= 0 Then
        Else
            mrefno = IIf(IsDBNull(mtable.Rows(0).Item("vochno")), "", mtable.Rows(0).Item("vochno"))
        End If
        If Len(Trim(mrefno)) <> 0 Then
            vochno.Text = mrefno
            AddMode = VariantType.Empty
            Call InitReco()
        End If
    End Sub

    Private Sub cartamnt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Totals are recalculated only while a voucher is being edited.
        If AddMode >= 1 Then Call RefrTotal()
    End Sub

    Private Sub h_corrcode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles h_corrcode.Click
        If AddMode >= 1 Then
            ' Focus goes back to corrcode, so leaving the field afterwards runs corrcode_LostFocus
            ' and fills the party details.
            corrcode.Text = HelpShow("acctcode", Me.Name, corrcode.Text, "acctcode", CInt(Val(brancode.Text)), "")
            corrcode.Focus()
        End If
    End Sub

    Private Sub corrcode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles corrcode.KeyDown
        If AddMode >= 1 Then
            ' F2 opens the same account lookup as the h_corrcode button.
            If e.KeyCode = Keys.F2 Then
                corrcode.Text = HelpShow("acctcode", Me.Name, corrcode.Text, "acctcode", CInt(Val(brancode.Text)), "")
                corrcode.Focus()
            End If
        End If
    End Sub

    Private Sub corrcode_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles corrcode.LostFocus
        Dim mtable As DataTable
        If AddMode < 1 Then Exit Sub
        ' Name, address, phone and VAT no. are cleared first, so a code with no matching account
        ' leaves them blank.
        prtyname.Text = "" : address.Text = "" : telno.Text = "" : vatno.Text = ""
        ' A blank code just leaves the party fields cleared, with no message.
        If Len(Trim(corrcode.Text)) <> 0 Then
            mQuery = "Select * from glaccts" & sYearTag & " where brancode=" & Val(brancode.Text) & " and acctcode='" & SqlQuote(corrcode.Text) & "' "
            mtable = getdata(dsnCompType, dsnCompStr, mQuery)
            If mtable.Rows.Count >= 1 Then
                prtyname.Text = IIf(IsDBNull(mtable.Rows(0).Item("acctdesc")), "", mtable.Rows(0).Item("acctdesc"))
                address.Text = IIf(IsDBNull(mtable.Rows(0).Item("address")), "", mtable.Rows(0).Item("address"))
                telno.Text = IIf(IsDBNull(mtable.Rows(0).Item("telno")), "", mtable.Rows(0).Item("telno"))
                If IsDBNull(mtable.Rows(0).Item("vatno")) Then
                    vatno.Text = ""
                Else
                    vatno.Text = mtable.Rows(0).Item("vatno")
                End If
            Else
                ' An unknown code shows a message and returns focus, so the user must re-enter it.
                If Len(Trim(corrcode.Text)) <> 0 And AddMode >= 1 Then
                    MsgBox("Invalid Code, Please re-enter correct one!")
                    corrcode.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub POUpdtPUR_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Errors are ignored so one failing assignment doesn't stop the rest. The tab control is
        ' kept 5 pixels smaller than Panel2, and the grid 10 pixels smaller than Panel4.
        On Error Resume Next
        TabControl1.Width = Panel2.Width - 5
        TabControl1.Height = Panel2.Height - 5
        TabControl1.Left = 0
        TabControl1.Top = 0
        DataGridView1.Width = Panel4.Width - 10
        DataGridView1.Height = Panel4.Height - 10
        DataGridView1.Top = 0
        DataGridView1.Left = 0
        On Error GoTo 0
    End Sub

    Private Sub BAdd1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BAdd1.Click
        On Error Resume Next
        With DataGridView1
            ' The first cell gets the row count plus one, read before the row is added; with 3
            ' rows counted, the new row shows 4.
            .Rows.Add(New Object() {.Rows.Count + 1})
            ' Rows.Count - 1 addresses the last row, which then takes the default location.
            .Rows(DataGridView1.Rows.Count - 1).Cells("locacode").Value = mlocacode_defa
            .Rows(DataGridView1.Rows.Count - 1).Cells("locadesc").Value = mlocadesc_defa
        End With
        On Error GoTo 0
        DataGridView1.Focus()
    End Sub

    Private Sub BDel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BDel1.Click
        On Error Resume Next
        ' The grid's uncommitted new-row placeholder can't be removed, so it is skipped. With no
        ' current row, the error is ignored.
        If DataGridView1.CurrentRow.IsNewRow = False Then
            DataGridView1.Rows.Remove(DataGridView1.CurrentRow)
        End If
        On Error GoTo 0
        ' Totals are refreshed after every delete attempt, whether or not a row was removed.
        Call RefrTotal()
    End Sub
End Class
