' Recalculates a purchase voucher's totals from its grid rows and spreads any invoice-level
' discount across the rows. It also reports item stock per branch and location by summing signed
' stock transactions, and prints the voucher as an HTML report from a joined query. The discount,
' percentage and cartamnt text boxes call RefrTotal on every change, but only while AddMode is at
' least 1. Queries are built in the shared mQuery string and run through getdata.
Imports MySql.Data.MySqlClient

Partial Public Class POUpdtPUR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Counts grid rows. RefrTotal resets it to 0 and adds one per row.
    ''' </summary>
    Private mtranno As Integer
    ''' <summary>
    ''' Holds the print query's rows. cmdSwBranch_Click declares a local with the same name, which
    ''' hides this field inside that method.
    ''' </summary>
    Private dtTable As DataTable

    Friend WithEvents tnetamnt As System.Windows.Forms.TextBox
    Friend WithEvents tstaxamnt As System.Windows.Forms.TextBox

    Private Sub RefrTotal()
        ' While this is active, a statement that raises an error is skipped and the rest of the
        ' recalculation still runs.
        On Error Resume Next
        Dim irec As Integer
        Dim idgrid As Integer

        tamount.Text = 0
        tdiscamnt.Text = 0
        tstaxamnt.Text = 0
        tnetamnt.Text = 0

        nnetamnt.Text = 0
        mtranno = 0

        For irec = 0 To DataGridView1.Rows.Count - 1
            mtranno = mtranno + 1
            tamount.Text = Val(tamount.Text) + Val(DataGridView1.Rows(irec).Cells("amount").Value)
            tdiscamnt.Text = Val(tdiscamnt.Text) + Val(DataGridView1.Rows(irec).Cells("discamnt").Value)
            tstaxamnt.Text = Val(tstaxamnt.Text) + Val(DataGridView1.Rows(irec).Cells("staxamnt").Value)
        Next irec

        ' This net uses the old invdisca. It is computed again below once a percentage has set the
        ' amount.
        tnetamnt.Text = Val(tamount.Text) - Val(tdiscamnt.Text) + Val(tstaxamnt.Text) - Val(invdisca.Text)

        ' A nonzero percentage overrides any typed amount: the amount is rebuilt from the net of
        ' line discounts and rounded to whole units. Example: amount 1000, line discount 100, 5%
        ' gives 900*0.05 = 45. Writing invdisca.Text can fire invdisca_TextChanged, which runs
        ' RefrTotal again inside this call.
        If Val(invdiscp.Text) <> 0 Then
            Dim mtamount As Double = Val(tamount.Text) - Val(tdiscamnt.Text)
            invdisca.Text = Math.Round(mtamount * calcDiv(Val(invdiscp.Text), 100), 0)
        End If

        tnetamnt.Text = Val(tamount.Text) - Val(tdiscamnt.Text) + Val(tstaxamnt.Text) - Val(invdisca.Text)

        ' With no invoice discount at all, the per-row invoice discount columns are cleared so
        ' they match the header.
        If Val(invdisca.Text) = 0 And Val(invdiscp.Text) = 0 Then
            For idgrid = 0 To DataGridView1.Rows.Count - 1
                DataGridView1.Rows(idgrid).Cells("invdiscp").Value = 0
                DataGridView1.Rows(idgrid).Cells("invdisca").Value = 0
            Next idgrid
        Else
            If Val(invdisca.Text) <> 0 Then
                ' Turns the header amount back into a percentage of the net of line discounts,
                ' then gives each row its share rounded to whole units. Example: 45 on a base of
                ' 900 is 5%, so a row of 400 with 40 discount gets 360*0.05 = 18. Rounding each
                ' row means the shares can miss the header: 10 over three rows of 100 gives 3
                ' each, 9 in total.
                Dim xInvdisc As Double = calcDiv(Val(invdisca.Text), Val(tamount.Text) - Val(tdiscamnt.Text)) * 100

                For idgrid = 0 To DataGridView1.Rows.Count - 1
                    DataGridView1.Rows(idgrid).Cells("invdiscp").Value = xInvdisc
                    Dim mamnt As Double = Val(DataGridView1.Rows(idgrid).Cells("amount").Value) - Val(DataGridView1.Rows(idgrid).Cells("discamnt").Value)
                    DataGridView1.Rows(idgrid).Cells("invdisca").Value = Math.Round(mamnt * calcDiv(xInvdisc, 100), 0)
                Next idgrid
            Else
                ' Reached when a nonzero percentage still rounds the amount to 0, so the rows
                ' carry no invoice discount.
                Dim xInvdisc As Double = 0

                For idgrid = 0 To DataGridView1.Rows.Count - 1
                    DataGridView1.Rows(idgrid).Cells("invdiscp").Value = xInvdisc
                    DataGridView1.Rows(idgrid).Cells("invdisca").Value = 0
                Next idgrid
            End If
        End If

        ' Final net is gross minus line discounts plus tax minus invoice discount. Example:
        ' 1000-100+50-45 = 905, and with cartamnt 20 the value in nnetamnt becomes 925.
        tnetamnt.Text = Val(tamount.Text) - Val(tdiscamnt.Text) + Val(tstaxamnt.Text) - Val(invdisca.Text)
        nnetamnt.Text = Val(tnetamnt.Text) + Val(cartamnt.Text)

        On Error GoTo 0
    End Sub

    Private Sub cartamnt_TextChanged_1(sender As Object, e As System.EventArgs) Handles cartamnt.TextChanged
        ' Outside add or edit mode, loading a record into the box must not rewrite the stored
        ' totals.
        If AddMode < 1 Then Exit Sub
        RefrTotal()
    End Sub

    Private Sub ExitToolStripMenuItem2_Click(sender As System.Object, e As System.EventArgs) Handles ExitToolStripMenuItem2.Click
        Me.Close()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Stock of one item at one location up to the voucher date. Only non-cancelled rows with
    ''' stcktran=1 count, and the lines of the voucher being edited are left out, so the result is
    ''' the stock before this voucher. Branch is not filtered here.
    ''' </summary>
    Private Function GetStock(ByVal mitemcode As String, ByVal mlocacode As Decimal) As Double
        Dim dtstock As DataTable
        GetStock = 0
        ' A missing qty or drcrsign counts as 0. SUM over no rows gives NULL, which the loop below
        ' skips, leaving the result at 0.
        mQuery = "select sum(isnull(a.qty,0)*isnull(a.drcrsign,0)) as costqty "
        mQuery = mQuery + "from ictran" + sYearTag + " a "
        mQuery = mQuery + "where (a.iscancel is null or a.iscancel<=0) and a.stcktran=1 and a.itemcode=" + CStr(Val(mitemcode)) + " "
        mQuery = mQuery + "and a.locacode=" + CStr(mlocacode) + " "
        mQuery = mQuery + "and a.vochdate<='" & Format(vochdate.Value, sDtQuery) & "' "
        mQuery = mQuery + "and not(a.brancode=" & Val(brancode.Text) & " and a.vochtype='" & Replace(vochtype.Text, "'", "''") & "' and a.vochno='" & Replace(vochno.Text, "'", "''") & "') "
        dtstock = getdata(dsnCompType, dsnCompStr, mQuery)

        ' The aggregate yields one row; the last non-null value is the result.
        For idx As Integer = 0 To dtstock.Rows.Count - 1
            If IsDBNull(dtstock.Rows(idx).Item("costqty")) Then Continue For

            GetStock = Val(dtstock.Rows(idx).Item("costqty"))
        Next
    End Function

    ''' <summary>
    ''' Fills GridStock with stock for every branch and location, using the same filters and voucher
    ''' exclusion as GetStock. It puts the current branch and location's figure in stockqty, then
    ''' loads pack details from the item master.
    ''' </summary>
    Private Sub ShowStock()
        Dim irec As Integer

        mQuery = "select a.brancode,a.locacode,b.LocaDesc as StoreName,sum(isnull(a.qty,0)*isnull(a.drcrsign,0)) as Stock "
        ' The left join keeps locations that have no icloca entry; their StoreName is null.
        mQuery += "from (ictran" & sYearTag & " a left join icloca b on b.brancode=a.brancode and b.locacode=a.locacode) "
        mQuery += "where (a.iscancel is null or a.iscancel<=0) and a.stcktran=1 and a.itemcode=" & Val(itemcode.Text) & " "
        mQuery += "and a.vochdate<='" & Format(vochdate.Value, sDtQuery) & "' "
        mQuery = mQuery + "and not(a.brancode=" & Val(brancode.Text) & " and a.vochtype='" & Replace(vochtype.Text, "'", "''") & "' and a.vochno='" & Replace(vochno.Text, "'", "''") & "') "
        mQuery = mQuery & "group by a.brancode,a.locacode,b.locadesc order by a.brancode,a.locacode "

        Dim dtStoreDet As DataTable = getdata(dsnCompType, dsnCompStr, mQuery)
        Dim dtItem As DataTable
        GridStock.DataSource = dtStoreDet
        GridStock.Refresh()
        With GridStock
            ' These column names must match the query aliases, or the lookup fails.
            .Columns("brancode").Visible = False
            .Columns("locacode").Visible = False
            .Columns("StoreName").Width = 150
            .Columns("Stock").Width = 100
        End With

        ' Stays 0 when no row matches the current branch and location.
        stockqty.Text = 0

        For irec = 0 To dtStoreDet.Rows.Count - 1
            If Val(dtStoreDet.Rows(irec).Item("brancode")) = Val(brancode.Text) And Val(dtStoreDet.Rows(irec).Item("locacode")) = Val(locacode.Text) Then
                If IsDBNull(dtStoreDet.Rows(irec).Item("Stock")) Then Continue For
                stockqty.Text = Val(dtStoreDet.Rows(irec).Item("Stock"))
            End If
        Next

        mQuery = "Select a.* "
        mQuery = mQuery + "from icitems" + sYearTag + " a "
        mQuery = mQuery + "where (a.iscancel is null or a.iscancel<=0) "
        mQuery = mQuery + "and (a.inactive is null or a.inactive<=0) "
        mQuery = mQuery + "and a.itemcode=" & Val(itemcode.Text) & " "

        dtItem = getdata(dsnCompType, dsnCompStr, mQuery)

        ' If the item is missing, cancelled or inactive, the pack fields keep their earlier
        ' values.
        If dtItem.Rows.Count <= 0 Then Exit Sub
        If IsDBNull(dtItem.Rows(0).Item("itemcode")) Then Exit Sub

        If IsDBNull(dtItem.Rows(0).Item("packsize")) Then
        Else
            packsize.Text = Val(dtItem.Rows(0).Item("packsize"))
        End If

        If IsDBNull(dtItem.Rows(0).Item("wtpunit")) Then
        Else
            wtpunit.Text = Val(dtItem.Rows(0).Item("wtpunit"))
        End If

        ' Errors while reading pkngunit are passed over, so the method ends normally.
        On Error Resume Next
        If IsDBNull(dtItem.Rows(0).Item("pkngunit")) Then
        Else
            pkngunit.Text = Trim(dtItem.Rows(0).Item("pkngunit"))
        End If
        On Error GoTo 0

    End Sub

    Private Sub cmdSwBranch_Click(sender As System.Object, e As System.EventArgs) Handles cmdSwBranch.Click
        ' Switching branch is allowed only when no add or edit is in progress.
        If AddMode > 0 Then Exit Sub

        Dim xDefault As String = ""
        Dim mbrancode As Integer
        Dim mbranname As String
        Dim dtTable As DataTable

        ' A blank return from HelpShow means nothing was picked, and the current branch stays.
        xDefault = HelpShow("brancode", Me.Name, Me.brancode.Text, "brancode", Val(brancode.Text), "")
        If Len(Trim(xDefault)) > 0 Then
            brancode.Text = xDefault
            mbrancode = Val(brancode.Text)
            mbranname = ""
            dtTable = GetADBranches(brancode.Text)

            If dtTable.Rows.Count > 0 Then
                If IsDBNull(dtTable.Rows(0).Item("brandesc")) Then
                Else
                    mbranname = Trim(dtTable.Rows(0).Item("brandesc"))
                End If
            End If
            cmdSwBranch.Text = mbrancode & " - " & mbranname

            ' VariantType.Empty is 0, so AddMode and CurRec are cleared before InitReco reloads
            ' the form for the new branch.
            AddMode = VariantType.Empty
            CurRec = VariantType.Empty

            InitReco()
        End If
    End Sub

    Private Sub cmdext_Click(sender As System.Object, e As System.EventArgs) Handles cmdExt.Click
        Me.Close()
    End Sub

    Private Sub cmdprnt2_Click(sender As System.Object, e As System.EventArgs)
    End Sub

    Private Sub invdiscp_TextChanged(sender As System.Object, e As System.EventArgs) Handles invdiscp.TextChanged
        ' Same add or edit mode guard as cartamnt, so an edited percentage flows through
        ' RefrTotal.
        If AddMode < 1 Then Exit Sub
        RefrTotal()
    End Sub

    Private Sub invdisca_TextChanged(sender As System.Object, e As System.EventArgs) Handles invdisca.TextChanged
        If AddMode < 1 Then Exit Sub
        RefrTotal()
    End Sub

    ''' <summary>
    ''' Prints the voucher on screen. The query joins the header, its stock lines, party and
    ''' salesperson accounts, items, brands and locations, giving one row per line in tranno order.
    ''' </summary>
    Private Sub cmdPrint_Click(sender As System.Object, e As System.EventArgs) Handles cmdPrint.Click
        TabControl1.SelectedTab = TabPage1

        Me.Cursor = Cursors.AppStarting

        Dim sQuery As String

        sQuery = "select a.vochtype,a.vochno,a.vochdate,a.refno,a.refdate,a.remarks,"
        sQuery = sQuery + "a.sinvtype,a.sinvno,a.sinvno as sorderno,a.sinvno as refno,"
        sQuery = sQuery + "a.prtyname as PrtyName,"
        sQuery = sQuery + "a.address as address1,a.address as prtyaddr,a.telno as PrtyTel,c.strno as PrtyGST,"
        sQuery = sQuery + "a.corrcode as PrtyCode,c.acctdesc as PrtyDesc,"
        sQuery = sQuery + "a.footer1,a.footer2,a.spercode,e.acctdesc as spername,a.cartamnt,"
        sQuery = sQuery + "b.tranno,b.locacode,h.locadesc,b.itemcode,d.refitemcode,d.itemdesc,d.packsize,d.pkngunit,b.baseunit,"
        sQuery = sQuery + "g.branddesc as itembrand,isnull(b.qty,0) as qty,isnull(b.qtyc,0) as qtyc,isnull(b.qtyp,0) as qtyp,"
        sQuery = sQuery + "b.rate,b.amount,b.discpct,b.discamnt,b.staxpct,b.staxamnt,b.othramnt,b.netamnt,b.invdiscp,b.invdisca "
        sQuery = sQuery + "from ((((((glmast" & sYearTag & " a "
        ' With left joins, a voucher that has no ictran lines still returns its header row. The
        ' empty check below therefore fails only when the header itself is absent.
        sQuery = sQuery + "left join ictran" & sYearTag & " b on b.brancode=a.brancode and b.vochtype=a.vochtype and b.vochno=a.vochno) "
        sQuery = sQuery + "left join glaccts" & sYearTag & " c on c.brancode=a.brancode and c.acctcode=a.corrcode) "
        sQuery = sQuery + "left join icitems" & sYearTag & " d on d.itemcode=b.itemcode) "
        sQuery = sQuery + "left join glaccts" & sYearTag & " e on e.brancode=a.brancode and e.acctcode=a.spercode) "
        sQuery = sQuery + "left join icitembrands g on g.brandcode=d.brandcode) "
        sQuery = sQuery + "left join icloca h on h.brancode=b.brancode and h.locacode=b.locacode) "
        sQuery = sQuery + "where a.brancode=" & Val(brancode.Text) & " "
        sQuery = sQuery + "and a.vochtype='" & Replace(vochtype.Text, "'", "''") & "' "
        sQuery = sQuery + "and a.vochno='" & Replace(vochno.Text, "'", "''") & "' "
        sQuery = sQuery + "order by b.tranno"

        ' The rows go into the form field rather than a local, and the HTML builder is called
        ' below with no arguments.
        dtTable = getdata(dsnCompType, dsnCompStr, sQuery)

        If dtTable.Rows.Count <= 0 Then
            Me.Cursor = Cursors.Default
            MsgBox("Data not exist for selected criteria")
            Exit Sub
        End If

        Me.Cursor = Cursors.Default

        Dim mHTML As String
        mHTML = ConvertToHtmlFile_with_Images()

        ' ShowDialog blocks until the report window is closed.
        With New ShowHTMLRpt
            .WebBrowser1.DocumentText = mHTML
            .ShowDialog()
        End With
    End Sub
End Class
