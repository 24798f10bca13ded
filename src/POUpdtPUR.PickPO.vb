' Lets the purchase form pull in an existing purchase order or sales quotation, start a new entry
' from what is on screen, and pick and check a carriage account. Picking a document reads its
' header from glmast, the party's details from glaccts and its item lines from ictran, then
' rebuilds the grid and totals. The handlers share the form-level AddMode, mQuery, sYearTag and
' connection settings. AddMode below 1 blocks picking and carriage lookups, and Copy is what
' raises it.
Imports MySql.Data.MySqlClient
Imports System.Data
Imports System.Drawing.Printing
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Net.Mail

Partial Public Class POUpdtPUR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs only in Add or Edit mode. It asks for a reference number, checks that the document
    ''' exists and is not cancelled, and asks the user to confirm. It then fills the header, party
    ''' and grid, and ends by refreshing the totals.
    ''' </summary>
    Private Sub pickPONO_Click(sender As System.Object, e As System.EventArgs) Handles pickPONO.Click
        If AddMode >= 1 Then        ' Add Or Edit Mode
            Dim sDocNo As String, sRefDocType As String, tempTable As DataTable, qrTable As DataTable
            Dim iLocaCode As Integer, sLocaDesc As String
            Dim sRow() As String, irec As Integer, Res As Object

            sDocNo = "" : sRefDocType = ""
            ' Voucher types PUR and IMP search purchase orders and map to source type POR. Any
            ' other type searches quotations and maps to SQT. For example, vochtype "IMP" gives a
            ' "PORDNO" lookup against vochtype='POR'.
            If vochtype.Text = "PUR" Or vochtype.Text = "IMP" Then
                sDocNo = HelpShow("PORDNO", Me.Name, vochtype.Text, "refno", Val(brancode.Text), "")
            Else
                sDocNo = HelpShow("squoteno", Me.Name, vochtype.Text, "refno", Val(brancode.Text), "")
            End If
            If vochtype.Text = "PUR" Or vochtype.Text = "IMP" Then
                sRefDocType = "POR"
            Else
                sRefDocType = "SQT"
            End If

            ' An empty or blank pick leaves the form untouched.
            If Len(Trim(sDocNo)) > 0 Then
                porno.Text = sDocNo
                mQuery = "Select * from glmast" & sYearTag & " where (iscancel is null or iscancel<=0) and brancode=" & Val(brancode.Text) & " " & _
                "and vochtype='" & sRefDocType & "' and vochno='" & MySqlHelper.EscapeString(porno.Text) & "' "
                tempTable = getdata(dsnCompType, dsnCompStr, mQuery)
                ' On an unknown or cancelled reference, the number is cleared and supplier
                ' selection is re-enabled so the user can pick again.
                If tempTable.Rows.Count <= 0 Then
                    MsgBox("Invalid Quote/Estimate #, Please re-selected correct one!")
                    porno.Text = "" : corrcode.ReadOnly = False : h_corrcode.Enabled = True
                    Exit Sub
                End If

                Res = MsgBox("Pick Document ?", MsgBoxStyle.YesNo, "Question")
                If Res <> vbYes Then
                    porno.Text = "" : corrcode.ReadOnly = False : h_corrcode.Enabled = True
                    Exit Sub
                End If

                ' The supplier is locked because it now comes from the picked document and must
                ' match its lines.
                corrcode.ReadOnly = True : h_corrcode.Enabled = False     ' disable supplier code selection
                mQuery = "Select * from glmast" & sYearTag & " where (iscancel is null or iscancel<=0) and brancode=" & Val(brancode.Text) & " " & _
                "and vochtype='" & sRefDocType & "' and vochno='" & MySqlHelper.EscapeString(porno.Text) & "' "
                qrTable = getdata(dsnCompType, dsnCompStr, mQuery)
                If qrTable.Rows.Count >= 1 Then         ' retriev data from GL 
                    ' Null values in the header become an empty string or 0 before they reach the
                    ' text boxes.
                    corrcode.Text = IIf(IsDBNull(qrTable.Rows(0).Item("corrcode")) = True, "", qrTable.Rows(0).Item("corrcode"))                 ' CorrCode
                    cartamnt.Text = IIf(IsDBNull(qrTable.Rows(0).Item("cartamnt")) = True, 0, qrTable.Rows(0).Item("cartamnt"))                 ' carriage amount
                    invdiscp.Text = IIf(IsDBNull(qrTable.Rows(0).Item("invdiscp")) = True, 0, qrTable.Rows(0).Item("invdiscp"))                 ' Inv.Disc (%)
                    invdisca.Text = IIf(IsDBNull(qrTable.Rows(0).Item("invdisca")) = True, 0, qrTable.Rows(0).Item("invdisca"))                 ' Inv.Disc Amount
                End If

                ' Party details are looked up by the corrcode just copied from the document. If no
                ' account matches, the name, address and phone fields keep their previous values.
                mQuery = "Select * from glaccts" & sYearTag & " where brancode=" & Val(brancode.Text) & " and acctcode='" & MySqlHelper.EscapeString(corrcode.Text) & "' "
                tempTable = getdata(dsnCompType, dsnCompStr, mQuery)
                If tempTable.Rows.Count >= 1 Then       ' retrieve from GLaccts
                    prtyname.Text = IIf(IsDBNull(tempTable.Rows(0).Item("acctdesc")) = True, "", tempTable.Rows(0).Item("acctdesc"))                 ' Supplier name/cust name
                    address.Text = IIf(IsDBNull(tempTable.Rows(0).Item("address")) = True, "", tempTable.Rows(0).Item("address"))                 ' Supplier Address
                    telno.Text = IIf(IsDBNull(tempTable.Rows(0).Item("telno")) = True, "", tempTable.Rows(0).Item("telno"))                 ' Phone
                End If

                ' The lowest-coded active location of the branch becomes the location of every
                ' grid row, instead of the location stored on each source line.
                iLocaCode = 0 : sLocaDesc = ""
                mQuery = "Select * from icloca where (iscancel is null or iscancel<=0) and brancode=" & Val(brancode.Text) & " order by locacode"
                tempTable = getdata(dsnCompType, dsnCompStr, mQuery)
                If tempTable.Rows.Count >= 1 Then
                    iLocaCode = IIf(IsDBNull(tempTable.Rows(0).Item("locacode")) = True, 0, tempTable.Rows(0).Item("locacode"))                 ' loca code
                    sLocaDesc = IIf(IsDBNull(tempTable.Rows(0).Item("locadesc")) = True, "", tempTable.Rows(0).Item("locadesc"))                 ' loca desc
                End If

                ' The grid is cleared and set up again, so picking replaces any lines already
                ' entered rather than adding to them.
                DataGridView1.Rows.Clear()
                SetupGridView1()
                ' Item and location tables are left-joined, so a line whose item or location is
                ' missing still comes back with null descriptions. Lines keep their source order
                ' through tranno.
                mQuery = "Select b.tranno,b.locacode,d.locadesc,b.itemcode,c.refitemcode,c.itemdesc,b.pkngunit,"
                mQuery = mQuery & "b.qty,b.qtyc,b.qtyp,b.rate,b.amount," & _
                                  "b.discpct,b.discamnt,b.staxpct,b.staxamnt,b.netamnt,b.invdiscp,b.invdisca,b.batchid "
                mQuery = mQuery & "From ((ictran" & sYearTag & " b "
                mQuery = mQuery & "left join icitems" & sYearTag & " c on c.itemcode=b.itemcode) "
                mQuery = mQuery & "left join icloca d on d.brancode=b.brancode and d.locacode=b.locacode) "
                mQuery = mQuery & "where (b.iscancel is null or b.iscancel<=0) and b.brancode=" & Val(brancode.Text) & " "
                mQuery = mQuery & "and b.vochtype='" & sRefDocType & "' and b.vochno='" & MySqlHelper.EscapeString(porno.Text) & "' "
                mQuery = mQuery & "order by b.tranno "

                tempTable = getdata(dsnCompType, dsnCompStr, mQuery)

                ' Lines with a null itemcode are skipped, but the serial still uses irec+1. Source
                ' rows 0, 1 and 2 with row 1 empty get serials 1 and 3.
                For irec = 0 To tempTable.Rows.Count - 1
                    If IsDBNull(tempTable.Rows(irec).Item("itemcode")) = False Then
                        ' The array is positional and must follow the grid's column order: serial,
                        ' location code, blank, location description, item code, blank, reference
                        ' code, blank, description, unit, three quantities, rate, amount,
                        ' discount, tax, net, invoice discount, and batch. Text nulls become a
                        ' space (batch becomes empty) and numeric nulls become 0.
                        sRow = {irec + 1, iLocaCode, "", sLocaDesc, IIf(IsDBNull(tempTable.Rows(irec).Item("itemcode")) = True, " ", tempTable.Rows(irec).Item("itemcode")), "", _
                                IIf(IsDBNull(tempTable.Rows(irec).Item("refitemcode")) = True, " ", tempTable.Rows(irec).Item("refitemcode")), "", IIf(IsDBNull(tempTable.Rows(irec).Item("itemdesc")) = True, " ", tempTable.Rows(irec).Item("itemdesc")), _
                                IIf(IsDBNull(tempTable.Rows(irec).Item("pkngunit")) = True, " ", tempTable.Rows(irec).Item("pkngunit")), _
                                IIf(IsDBNull(tempTable.Rows(irec).Item("qty")) = True, 0, tempTable.Rows(irec).Item("qty")), _
                                IIf(IsDBNull(tempTable.Rows(irec).Item("qtyc")) = True, 0, tempTable.Rows(irec).Item("qtyc")), _
                                IIf(IsDBNull(tempTable.Rows(irec).Item("qtyp")) = True, 0, tempTable.Rows(irec).Item("qtyp")), _
                                IIf(IsDBNull(tempTable.Rows(irec).Item("rate")) = True, 0, tempTable.Rows(irec).Item("rate")), _
                                IIf(IsDBNull(tempTable.Rows(irec).Item("amount")) = True, 0, tempTable.Rows(irec).Item("amount")), _
                                IIf(IsDBNull(tempTable.Rows(irec).Item("discpct")) = True, 0, tempTable.Rows(irec).Item("discpct")), _
                                IIf(IsDBNull(tempTable.Rows(irec).Item("discamnt")) = True, 0, tempTable.Rows(irec).Item("discamnt")), _
                                IIf(IsDBNull(tempTable.Rows(irec).Item("staxpct")) = True, 0, tempTable.Rows(irec).Item("staxpct")), _
                                IIf(IsDBNull(tempTable.Rows(irec).Item("staxamnt")) = True, 0, tempTable.Rows(irec).Item("staxamnt")), _
                                IIf(IsDBNull(tempTable.Rows(irec).Item("netamnt")) = True, 0, tempTable.Rows(irec).Item("netamnt")), _
                                IIf(IsDBNull(tempTable.Rows(irec).Item("invdiscp")) = True, 0, tempTable.Rows(irec).Item("invdiscp")), _
                                IIf(IsDBNull(tempTable.Rows(irec).Item("invdisca")) = True, 0, tempTable.Rows(irec).Item("invdisca")), _
                                IIf(IsDBNull(tempTable.Rows(irec).Item("batchid")) = True, "", tempTable.Rows(irec).Item("batchid"))}
                        DataGridView1.Rows.Add(sRow)
                    End If
                Next
                ' Totals are recalculated once, after every line is in the grid.
                RefrTotal()
            End If
        End If
    End Sub

    Private Sub DataGridView1_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' When no entry is in progress, the voucher is renumbered as new, dated now and given AddMode
    ''' = vbNull (value 1), which switches on the Add/Edit checks. The fields on screen are not
    ''' cleared here, so they carry into the new entry.
    ''' </summary>
    Private Sub cmdCopy_Click(sender As System.Object, e As System.EventArgs) Handles cmdCopy.Click
        TabControl1.SelectedTab = TabPage1
        If AddMode = vbEmpty Then
            vochno.Text = "**NEW**" : CurRec = vbEmpty
            vochdate.Value = Now : AddMode = vbNull : ActiForm()
        Else
            ActiForm()
        End If
    End Sub

    ''' <summary>
    ''' Ignored outside Add or Edit mode. The lookup result replaces the code, and focus returns to
    ''' the field so its LostFocus check runs when the user leaves it.
    ''' </summary>
    Private Sub h_cartcode_Click(sender As System.Object, e As System.EventArgs) Handles h_cartcode.Click
        If AddMode < 1 Then Exit Sub        ' not in Add or Edit mode
        cartcode.Text = HelpShow("acctcode", Me.Name, cartcode.Text, "acctcode", brancode.Text, "")
        cartcode.Focus()
    End Sub

    Private Sub cartcode_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles cartcode.KeyDown
        If AddMode < 1 Then Exit Sub
        ' F2 opens the same account lookup as the help button.
        If (e.KeyCode = Keys.F2) Then
            cartcode.Text = HelpShow("acctcode", Me.Name, cartcode.Text, "acctcode", brancode.Text, "")
            cartcode.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Checks the carriage code against glaccts for the branch. The description is cleared first,
    ''' so it stays blank if the code is empty or unknown.
    ''' </summary>
    Private Sub cartcode_LostFocus(sender As System.Object, e As System.EventArgs) Handles cartcode.LostFocus
        Dim tempTable As DataTable
        cartdesc.Text = ""
        ' The length is used as a Boolean, so any non-blank code counts as true.
        If Len(Trim(cartcode.Text)) Then
            mQuery = "Select * from glaccts" & sYearTag & " where brancode=" & Val(brancode.Text) & " and acctcode='" & MySqlHelper.EscapeString(cartcode.Text) & "' "
            tempTable = getdata(dsnCompType, dsnCompStr, mQuery)
            If tempTable.Rows.Count >= 1 Then
                cartdesc.Text = IIf(IsDBNull(tempTable.Rows(0).Item("acctdesc")) = True, "", tempTable.Rows(0).Item("acctdesc"))            ' description                
            ElseIf Len(Trim(cartcode.Text)) <> 0 And AddMode >= 1 Then
                MsgBox("Invalid Code, Please re-enter correct one!") : cartcode.Focus() : Exit Sub
            End If
        End If
    End Sub

End Class
