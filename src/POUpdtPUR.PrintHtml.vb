' Builds a printable HTML page for a purchase voucher by appending markup to one StringBuilder and
' returning it as a string. Header values come from the form's text boxes and date picker, line
' items from the rows of the form-level dtTable, and totals from the form's total boxes, so the
' form must be filled and dtTable loaded before the call. The page runs top to bottom: company
' title, a heading for the voucher kind, a vendor block, a thirteen-column item grid with a
' subtotal row, optional invoice-discount and cartdesc rows, a net amount row, and two signature
' lines. Nothing is saved or printed here; the caller gets the markup back.
Imports MySql.Data.MySqlClient

Partial Public Class POUpdtPUR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the whole page as one string and writes nothing itself. Every value is read from the
    ''' form's controls or dtTable when the call is made, so calling it twice with changed controls
    ''' gives two different pages.
    ''' </summary>
    Private Function ConvertToHtmlFile_with_Images() As String
        ' All markup is appended to this one builder in page order, with no template, so moving a
        ' block of Append calls moves that block on the page.
        Dim buff As New System.Text.StringBuilder()
        buff.Append("<html xmlns='http://www.w3.org/1999/xhtml'>")
        buff.Append("<head>")
        buff.Append("<title>")
        buff.Append("</title>")
        buff.Append("<style>")
        buff.Append("p.ex1 {")
        buff.Append("padding-bottom: 25px;")
        buff.Append("}")
        buff.Append("</style>")
        buff.Append("</head>")

        buff.Append("<body>")

        buff.Append("<br />")
        ' scompnameprint is not set in this method, so it must already hold the title text before
        ' the call.
        buff.Append("<center><h1>" & scompnameprint & "</center></h1>")

        ' Only the texts PUR and IMP give the invoice heading. Any other voucher type, including a
        ' blank one, is titled Purchase Returns.
        If vochtype.Text = "PUR" Or vochtype.Text = "IMP" Then
            buff.Append("<center><h3>Purchase Invoice</center></h3>")
        Else
            buff.Append("<center><h3>Purchase Returns</center></h3>")
        End If
        buff.Append("</p>")
        buff.Append("</p>")

        ' This vendor table has no border attribute. Only the value cells get a blue border,
        ' through their inline style, and the label cells stay unframed.
        buff.Append("<table width='100%' align='center' cellpadding='5' cellspacing='0' style='font-size:x-small;'>")

        buff.Append("<tr align='left' valign='top'>")

        buff.Append("<td width='90px' align='left' valign='top'>Vendor :</td>")
        buff.Append("<td width='400px' align='left' valign='top' style='border: solid 1px blue;'>")
        buff.Append(corrcode.Text)
        buff.Append("</td>")

        buff.Append("<td width='90px' align='left' valign='top'>Document :</td>")
        buff.Append("<td width='120px' align='left' valign='top' style='border: solid 1px blue;'>")
        ' Type and number are joined with a spaced hyphen, so PUR and 15 print as "PUR - 15".
        buff.Append(vochtype.Text & " - " & vochno.Text)
        buff.Append("</td>")

        buff.Append("<td width='90px' align='right' valign='top'>Date :</td>")
        buff.Append("<td width='120px' align='left' valign='top' style='border: solid 1px blue;'>")
        ' Gives a two-digit day, the month's short name and a four-digit year, all separated by
        ' hyphens.
        buff.Append(Format(vochdate.Value, "dd-MMM-yyyy"))
        buff.Append("</td>")

        buff.Append("</tr>")
        ' This row has no cells. The Name, Address, Contact and VAT rows below have two cells
        ' each, so they fill only the first two of the six columns the first row sets up.
        buff.Append("<tr></tr>")
        buff.Append("<tr align='left' valign='top'>")

        buff.Append("<td width='90px' align='left' valign='top'>Name :</td>")
        buff.Append("<td width='400px' align='left' valign='top' style='border: solid 1px blue;'>")
        buff.Append(prtyname.Text)
        buff.Append("</td>")
        buff.Append("</tr>")

        buff.Append("<tr align='left' valign='top'>")
        buff.Append("<td width='90px' align='left' valign='top'>Address :</td>")
        buff.Append("<td width='400px' align='left' valign='top' style='border: solid 1px blue;'>")
        buff.Append(address.Text)
        buff.Append("</td>")
        buff.Append("</tr>")

        buff.Append("<tr align='left' valign='top'>")
        buff.Append("<td width='90px' align='left' valign='top'>Contact # :</td>")
        buff.Append("<td width='400px' align='left' valign='top' style='border: solid 1px blue;'>")
        buff.Append(telno.Text)
        buff.Append("</td>")
        buff.Append("</tr>")

        buff.Append("<tr align='left' valign='top'>")
        buff.Append("<td width='90px' align='left' valign='top'>VAT No.</td>")
        buff.Append("<td width='400px' align='left' valign='top' style='border: solid 1px blue;'>")
        buff.Append(vatno.Text)
        buff.Append("</td>")
        buff.Append("</tr>")

        buff.Append("</table>")
        buff.Append("</p>")
        buff.Append("</p>")

        ' The thirteen header cells below fix the column order. Every data row and every totals
        ' row must add up to thirteen columns, counting colspan, or its figures slide under the
        ' wrong headings.
        buff.Append("<table width='100%' align='center' border='1px' cellpadding='5' cellspacing='0' ")
        buff.Append("style='border: solid 1px Silver; font-size: x-small;'>")

        buff.Append("<tr align='center' valign='top'>")

        buff.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        buff.Append("<strong>")
        buff.Append("S.No.")
        buff.Append("</strong>")
        buff.Append("</td>")

        buff.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        buff.Append("<strong>")
        buff.Append("Store Code")
        buff.Append("</strong>")
        buff.Append("</td>")

        buff.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        buff.Append("<strong>")
        buff.Append("Store")
        buff.Append("</strong>")
        buff.Append("</td>")

        buff.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        buff.Append("<strong>")
        buff.Append("Item_Code")
        buff.Append("</strong>")
        buff.Append("</td>")

        buff.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        buff.Append("<strong>")
        buff.Append("Item_Description")
        buff.Append("</strong>")
        buff.Append("</td>")

        buff.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        buff.Append("<strong>")
        buff.Append("Qty")
        buff.Append("</strong>")
        buff.Append("</td>")

        buff.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        buff.Append("<strong>")
        buff.Append("Unit_Price")
        buff.Append("</strong>")
        buff.Append("</td>")

        buff.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        buff.Append("<strong>")
        buff.Append("Amount")
        buff.Append("</strong>")
        buff.Append("</td>")

        buff.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        buff.Append("<strong>")
        buff.Append("Disc%")
        buff.Append("</strong>")
        buff.Append("</td>")

        buff.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        buff.Append("<strong>")
        buff.Append("Discount")
        buff.Append("</strong>")
        buff.Append("</td>")

        buff.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        buff.Append("<strong>")
        buff.Append("STax%")
        buff.Append("</strong>")
        buff.Append("</td>")

        buff.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        buff.Append("<strong>")
        buff.Append("SalesTax")
        buff.Append("</strong>")
        buff.Append("</td>")

        buff.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
        buff.Append("<strong>")
        buff.Append("Net Amount")
        buff.Append("</strong>")
        buff.Append("</td>")

        buff.Append("</tr>")

        ' Runs once per row of dtTable. An empty table gives no passes, so the grid goes straight
        ' from the header to the Sub Total row. Columns are looked up by name, and a name missing
        ' from the table makes DataRow.Item throw an ArgumentException.
        For I As Integer = 0 To dtTable.Rows.Count - 1
            buff.Append("<tr align='left' valign='top'>")

            buff.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            ' Row values go through Append(Object), which uses ToString. Numbers therefore print
            ' in their default form with no fixed decimals, and a DBNull value prints as an empty
            ' cell.
            buff.Append(dtTable.Rows(I).Item("tranno"))
            buff.Append("</td>")

            buff.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            buff.Append(dtTable.Rows(I).Item("locacode"))
            buff.Append("</td>")

            buff.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            buff.Append(dtTable.Rows(I).Item("locadesc"))
            buff.Append("</td>")

            buff.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            buff.Append(dtTable.Rows(I).Item("itemcode"))
            buff.Append("</td>")

            buff.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            ' Description and brand are appended back to back in the same cell, with nothing added
            ' between them.
            buff.Append(dtTable.Rows(I).Item("itemdesc"))
            buff.Append(dtTable.Rows(I).Item("itembrand"))
            buff.Append("</td>")

            buff.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            buff.Append(dtTable.Rows(I).Item("qty"))
            buff.Append("</td>")

            buff.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            buff.Append(dtTable.Rows(I).Item("rate"))
            buff.Append("</td>")

            buff.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            buff.Append(dtTable.Rows(I).Item("amount"))
            buff.Append("</td>")

            buff.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            buff.Append(dtTable.Rows(I).Item("discpct"))
            buff.Append("</td>")

            buff.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            buff.Append(dtTable.Rows(I).Item("discamnt"))
            buff.Append("</td>")

            buff.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            buff.Append(dtTable.Rows(I).Item("staxpct"))
            buff.Append("</td>")

            buff.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            buff.Append(dtTable.Rows(I).Item("staxamnt"))
            buff.Append("</td>")

            buff.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            buff.Append(dtTable.Rows(I).Item("netamnt"))
            buff.Append("</td>")

            buff.Append("</tr>")
        Next

        ' The figures sit in the 8th, 10th, 12th and 13th cells, under Amount, Discount, SalesTax
        ' and Net Amount. The other cells are padded with &nbsp; so that the borders still draw.
        buff.Append("<tr align='left' valign='top'>")

        buff.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        buff.Append("&nbsp;")
        buff.Append("</td>")

        buff.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        buff.Append("&nbsp;")
        buff.Append("</td>")

        buff.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        buff.Append("&nbsp;")
        buff.Append("</td>")

        buff.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        buff.Append("&nbsp;")
        buff.Append("</td>")

        buff.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        ' The label sits in the fifth column, under Item_Description, which keeps the four padding
        ' cells before it aligned with S.No., Store Code, Store and Item_Code.
        buff.Append("Sub Total :")
        buff.Append("</td>")

        buff.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        buff.Append("&nbsp;")
        buff.Append("</td>")

        buff.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        buff.Append("&nbsp;")
        buff.Append("</td>")

        buff.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        ' These totals are read from the form's total boxes, not summed from dtTable, so they
        ' match the grid only when the form has kept them in step. Val reads the leading number:
        ' "250.50" prints as 250.5, and a blank box prints 0.
        buff.Append(Val(tamount.Text))
        buff.Append("</td>")

        buff.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        buff.Append("&nbsp;")
        buff.Append("</td>")

        buff.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        buff.Append(Val(tdiscamnt.Text))
        buff.Append("</td>")

        buff.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        buff.Append("&nbsp;")
        buff.Append("</td>")

        buff.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        buff.Append(Val(tstaxamnt.Text))
        buff.Append("</td>")

        buff.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        buff.Append(Val(tnetamnt.Text))
        buff.Append("</td>")

        buff.Append("</tr>")

        ' The row is added only when the box reads as nonzero. A blank or non-numeric box counts
        ' as 0 under Val and drops the row, while a negative value still prints it.
        If Not Val(invdisca.Text) = 0 Then
            buff.Append("<tr align='left' valign='top'>")

            buff.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            buff.Append("&nbsp;")
            buff.Append("</td>")

            buff.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            buff.Append("&nbsp;")
            buff.Append("</td>")

            buff.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            buff.Append("&nbsp;")
            buff.Append("</td>")

            buff.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            buff.Append("&nbsp;")
            buff.Append("</td>")

            ' Four padding cells, this seven-column span, one blank cell and the amount cell make
            ' thirteen columns. That puts the discount figure under Net Amount, and the label
            ' covers Item_Description through STax%.
            buff.Append("<td colspan='7' align='left' valign='top' style='border: solid 1px blue;'>")
            buff.Append("Invoice Discount :")
            buff.Append("</td>")

            buff.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            buff.Append("&nbsp;")
            buff.Append("</td>")

            buff.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            buff.Append(Val(invdisca.Text))
            buff.Append("</td>")

            buff.Append("</tr>")
        End If

        ' Uses the same thirteen-column layout as the discount row. The caption is the trimmed
        ' text of cartdesc, not fixed text, and the row appears only when cartamnt reads as
        ' nonzero.
        If Not Val(cartamnt.Text) = 0 Then
            buff.Append("<tr align='left' valign='top'>")

            buff.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            buff.Append("&nbsp;")
            buff.Append("</td>")

            buff.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            buff.Append("&nbsp;")
            buff.Append("</td>")

            buff.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            buff.Append("&nbsp;")
            buff.Append("</td>")

            buff.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            buff.Append("&nbsp;")
            buff.Append("</td>")

            buff.Append("<td colspan='7' align='left' valign='top' style='border: solid 1px blue;'>")
            ' Trim removes leading and trailing spaces, so a description with only spaces leaves
            ' the label cell empty while the amount still prints.
            buff.Append(Trim(cartdesc.Text))
            buff.Append("</td>")

            buff.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            buff.Append("&nbsp;")
            buff.Append("</td>")

            buff.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            buff.Append(Val(cartamnt.Text))
            buff.Append("</td>")

            buff.Append("</tr>")
        End If

        ' This row is always added, whatever the optional rows above did. It shows nnetamnt, a
        ' separate box from tnetamnt, which feeds the Sub Total row's Net Amount cell.
        buff.Append("<tr align='left' valign='top'>")

        buff.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        buff.Append("&nbsp;")
        buff.Append("</td>")

        buff.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        buff.Append("&nbsp;")
        buff.Append("</td>")

        buff.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        buff.Append("&nbsp;")
        buff.Append("</td>")

        buff.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        buff.Append("&nbsp;")
        buff.Append("</td>")

        buff.Append("<td colspan='7' align='left' valign='top' style='border: solid 1px blue;'>")
        buff.Append("Net Amount :")
        buff.Append("</td>")

        buff.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        buff.Append("&nbsp;")
        buff.Append("</td>")

        buff.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        ' Val turns the box into a Double, and Append writes it in the current culture's number
        ' format, so the decimal mark follows the machine's settings.
        buff.Append(Val(nnetamnt.Text))
        buff.Append("</td>")

        buff.Append("</tr>")
        buff.Append("</table>")

        ' Four line breaks put vertical space between the item grid and the signature lines.
        buff.Append("<br />")
        buff.Append("<br />")
        buff.Append("<br />")
        buff.Append("<br />")


        ' The first row holds two horizontal rules and the second holds their captions, Accounts
        ' on the left and Sales on the right, each cell 200px wide.
        buff.Append("<table width='100%' align='center' cellpadding='5' cellspacing='0' style='font-size: small;'>")

        buff.Append("<tr align='center' valign='top'>")

        buff.Append("<td width='200px' align='left' valign='top' ><hr style='border: 1px solid black;'/></td>")

        buff.Append("<td width='200px' align='right' valign='top' ><hr style='border: 1px solid black;'/></td>")

        buff.Append("</tr>")

        buff.Append("<tr align='center' valign='top'>")

        buff.Append("<td width='200px' align='left' valign='top' >Accounts</td>")

        buff.Append("<td width='200px' align='right' valign='top' >Sales</td>")

        buff.Append("</tr>")
        buff.Append("</table>")

        buff.Append("<br />")
        buff.Append("<br />")
        buff.Append("</body>")
        buff.Append("</html>")
        ' The body and html tags are closed just before this, so the returned string is the
        ' finished page.
        Return buff.ToString()

    End Function


    Private Sub corrcode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles corrcode.TextChanged

    End Sub

End Class
