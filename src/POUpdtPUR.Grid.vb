' Defines and fills the line-item grid DataGridView1 of POUpdtPUR with the transaction lines of
' one voucher. SetupGridView1 builds 23 columns in a fixed order. It sets their visibility and
' editability from form-level settings: sQtyAlow, sQtyCAlow, sQtyPAlow, sStaxAlow and
' Inv_Itembase. PopulateDataGridView calls it, reads the lines for the voucher named by brancode,
' vochtype and vochno through getdata, and adds one row per line. Each row is passed as a
' 23-element string array whose positions must match the column order set here, so adding,
' removing or reordering a column needs the same change in both methods.
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.OleDb
Imports MySql.Data
Imports MySql.Data.MySqlClient
Partial Public Class POUpdtPUR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the column set from scratch on each call, so earlier columns and their settings are
    ''' discarded. Display-only columns share a Lavender background. The ItemCode and Ref ItemCode
    ''' pair is switched between editable and locked at the end, depending on Inv_Itembase.
    ''' </summary>
    Private Sub SetupGridView1()

        ' Line number column at index 0. Its values come from the row index assigned in
        ' PopulateDataGridView, so the user cannot edit it.
        Dim tranno As New DataGridViewTextBoxColumn
        With tranno
            .HeaderText = "#."
            .Name = "tranno"
            .DataPropertyName = "tranno"
            .Width = 35
            .ValueType = GetType(System.Double)
            .ReadOnly = True ' not editable
            .Frozen = False
            .Resizable = Windows.Forms.DataGridViewTriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With

        ' Editable store code at index 1, where PopulateDataGridView puts the transaction's
        ' locacode.
        Dim locacode = New DataGridViewTextBoxColumn
        With locacode
            .HeaderText = "Store Id"
            .Name = "locacode"
            .DataPropertyName = "locacode"
            .ValueType = GetType(System.String)
            .Width = 40
            .ReadOnly = False
            .Frozen = False
            .Resizable = Windows.Forms.DataGridViewTriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

        ' Button column beside the store code, with ">" as its header. PopulateDataGridView fills
        ' its slot (index 2) with an empty string.
        Dim h_locacode = New DataGridViewButtonColumn
        With h_locacode
            .HeaderText = ">"
            .Name = "h_locacode"
            .DataPropertyName = "_locacode"
            .Text = ">"
            .Width = 20
            .ReadOnly = True ' not editable
            .Frozen = False
            .Resizable = Windows.Forms.DataGridViewTriState.True
            .ValueType = GetType(System.String)
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

        ' The store name comes from the icloca join and is display-only, so it is locked and
        ' shaded.
        Dim locadesc = New DataGridViewTextBoxColumn
        With locadesc
            .HeaderText = "StoreName"
            .ValueType = GetType(System.String)
            .Name = "locadesc"
            .DataPropertyName = "locadesc"
            .Width = 75
            .ReadOnly = True ' not editable
            .Frozen = False
            .Resizable = Windows.Forms.DataGridViewTriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .DefaultCellStyle.BackColor = Color.Lavender
        End With

        ' Editable only when Inv_Itembase is not "REFITEMCODE". The final If block overrides the
        ' ReadOnly and colour set here.
        Dim itemcode = New DataGridViewTextBoxColumn
        With itemcode
            .HeaderText = "ItemCode"
            .Name = "itemcode"
            .DataPropertyName = "itemcode"
            .ValueType = GetType(System.String)
            .Width = 75
            .ReadOnly = False
            .Frozen = False
            .Resizable = Windows.Forms.DataGridViewTriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

        Dim h_itemcode = New DataGridViewButtonColumn
        With h_itemcode
            .HeaderText = ">"
            .Text = ">"
            .Name = "h_itemcode"
            .DataPropertyName = "h_itemcode"
            .Width = 20
            .ReadOnly = True ' not editable
            .Frozen = False
            .Resizable = Windows.Forms.DataGridViewTriState.True
            .ValueType = GetType(System.String)
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

        ' As with itemcode, the ReadOnly and BackColor set here are replaced by the Inv_Itembase
        ' switch after the columns are added.
        Dim refitemcode = New DataGridViewTextBoxColumn
        With refitemcode
            .HeaderText = "Ref ItemCode"
            .ValueType = GetType(System.String)
            .Name = "refitemcode"
            .DataPropertyName = "refitemcode"
            .Width = 75
            .ReadOnly = False
            .Frozen = False
            .Resizable = Windows.Forms.DataGridViewTriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .DefaultCellStyle.BackColor = Color.White
        End With

        Dim h_refitemcode = New DataGridViewButtonColumn
        With h_refitemcode
            .HeaderText = ">"
            .Text = ">"
            .Name = "h_refitemcode"
            .DataPropertyName = "h_refitemcode"
            .Width = 20
            .ReadOnly = True ' not editable
            .Frozen = False
            .Resizable = Windows.Forms.DataGridViewTriState.True
            .ValueType = GetType(System.String)
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

        ' Description and unit are filled from the icitems join, so they are locked and shaded
        ' like the store name.
        Dim itemdesc = New DataGridViewTextBoxColumn
        With itemdesc
            .HeaderText = "Description"
            .ValueType = GetType(System.String)
            .Name = "itemdesc"
            .DataPropertyName = "itemdesc"
            .Width = 250
            .ReadOnly = True ' not editable
            .Frozen = False
            .Resizable = Windows.Forms.DataGridViewTriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .DefaultCellStyle.BackColor = Color.Lavender
        End With

        Dim pkngunit = New DataGridViewTextBoxColumn
        With pkngunit
            .HeaderText = "Unit"
            .ValueType = GetType(System.String)
            .Name = "pkngunit"
            .DataPropertyName = "pkngunit"
            .Width = 35
            .ReadOnly = True ' not editable
            .Frozen = False
            .Resizable = Windows.Forms.DataGridViewTriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .DefaultCellStyle.BackColor = Color.Lavender
        End With

        ' Quantity column, shown only when sQtyAlow is 1 or more. With sQtyAlow = 0 the column is
        ' hidden but stays in the grid, so it keeps index 10 and the row array layout does not
        ' change.
        Dim qty = New DataGridViewNumericTextBoxColumn
        With qty
            .HeaderText = "Qty"
            .Name = "qty"
            .DataPropertyName = "qty"
            .AllowDecimal = True
            .Width = 75
            .ReadOnly = False
            .Frozen = False
            .Resizable = Windows.Forms.DataGridViewTriState.True
            .ValueType = GetType(System.Decimal)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .MaxInputLength = 15
            ' The format applies to numeric cell values: 1234.5 renders as 1,234.5000.
            ' MaxInputLength caps typed input at 15 characters.
            .DefaultCellStyle.Format = "#,##0.0000"
            .Visible = sQtyAlow >= 1

        End With

        ' Box column, visible only when sQtyCAlow is 1 or more; hidden, it still holds index 11.
        Dim qtyc = New DataGridViewNumericTextBoxColumn
        With qtyc
            .HeaderText = "Box"
            .Name = "qtyc"
            .DataPropertyName = "qtyc"
            .AllowDecimal = True
            .Width = 75
            .ReadOnly = False
            .Frozen = False
            .Resizable = Windows.Forms.DataGridViewTriState.True
            .ValueType = GetType(System.Decimal)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .MaxInputLength = 15
            ' Whole-number display format: a numeric value of 2.6 renders as 3, even though
            ' decimals can be typed.
            .DefaultCellStyle.Format = "#,##0"
            .Visible = sQtyCAlow >= 1

        End With

        ' Pieces column, visible only when sQtyPAlow is 1 or more; hidden, it still holds index
        ' 12.
        Dim qtyp = New DataGridViewNumericTextBoxColumn
        With qtyp
            .HeaderText = "Pcs"
            .Name = "qtyp"
            .DataPropertyName = "qtyp"
            .AllowDecimal = True
            .Width = 75
            .ReadOnly = False
            .Frozen = False
            .Resizable = Windows.Forms.DataGridViewTriState.True
            .ValueType = GetType(System.Decimal)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .MaxInputLength = 15
            .DefaultCellStyle.Format = "#,##0"
            .Visible = sQtyPAlow >= 1
        End With

        ' The unit rate has no visibility flag, so it is always shown and editable, with four
        ' decimal places.
        Dim rate = New DataGridViewNumericTextBoxColumn
        With rate
            .HeaderText = "@Rate"
            .Name = "rate"
            .DataPropertyName = "rate"
            .AllowDecimal = True
            .Width = 75
            .ReadOnly = False
            .Frozen = False
            .Resizable = Windows.Forms.DataGridViewTriState.True
            .ValueType = GetType(System.Decimal)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .MaxInputLength = 15
            .DefaultCellStyle.Format = "#,##0.0000"

        End With

        ' Amount is locked and shaded like the other display-only columns, so it cannot be typed
        ' into in the grid.
        Dim amount = New DataGridViewNumericTextBoxColumn
        With amount
            .HeaderText = "Amount"
            .Name = "amount"
            .DataPropertyName = "amount"
            .AllowDecimal = True
            .Width = 75
            .ReadOnly = True
            .Frozen = False
            .Resizable = Windows.Forms.DataGridViewTriState.True
            .ValueType = GetType(System.Decimal)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .MaxInputLength = 15
            .DefaultCellStyle.Format = "#,##0.00"
            .DefaultCellStyle.BackColor = Color.Lavender
        End With

        ' The percentage and amount discount columns are both editable. Nothing in this setup
        ' links one to the other.
        Dim discpct = New DataGridViewNumericTextBoxColumn
        With discpct
            .HeaderText = "Disc%"
            .Name = "discpct"
            .DataPropertyName = "discpct"
            .AllowDecimal = True
            .Width = 75
            .ReadOnly = False
            .Frozen = False
            .Resizable = Windows.Forms.DataGridViewTriState.True
            .ValueType = GetType(System.Decimal)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .MaxInputLength = 15
            .DefaultCellStyle.Format = "#,##0.0000"
        End With

        Dim discamnt = New DataGridViewNumericTextBoxColumn
        With discamnt
            .HeaderText = "Discount"
            .Name = "discamnt"
            .DataPropertyName = "discamnt"
            .AllowDecimal = True
            .Width = 75
            .ReadOnly = False
            .Frozen = False
            .Resizable = Windows.Forms.DataGridViewTriState.True
            .ValueType = GetType(System.Decimal)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .MaxInputLength = 15
            .DefaultCellStyle.Format = "#,##0.00"
        End With

        ' Sales tax percent and amount use the same sStaxAlow flag, so they are shown or hidden
        ' together.
        Dim staxpct = New DataGridViewNumericTextBoxColumn
        With staxpct
            .HeaderText = "STax%"
            .Name = "staxpct"
            .DataPropertyName = "staxpct"
            .AllowDecimal = True
            .Width = 75
            .ReadOnly = False
            .Frozen = False
            .Resizable = Windows.Forms.DataGridViewTriState.True
            .ValueType = GetType(System.Decimal)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .MaxInputLength = 15
            .DefaultCellStyle.Format = "#,##0.0000"
            .Visible = sStaxAlow >= 1

        End With

        Dim staxamnt = New DataGridViewNumericTextBoxColumn
        With staxamnt
            .HeaderText = "SalesTax"
            .Name = "staxamnt"
            .DataPropertyName = "staxamnt"
            .AllowDecimal = True
            .Width = 75
            .ReadOnly = False
            .Frozen = False
            .Resizable = Windows.Forms.DataGridViewTriState.True
            .ValueType = GetType(System.Decimal)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .MaxInputLength = 15
            .DefaultCellStyle.Format = "#,##0.00"
            .Visible = sStaxAlow >= 1

        End With

        ' Net amount and the two invoice discount columns that follow are read-only and shaded.
        Dim netamnt = New DataGridViewNumericTextBoxColumn
        With netamnt
            .HeaderText = "NetAmount"
            .Name = "netamnt"
            .DataPropertyName = "netamnt"
            .AllowDecimal = True
            .Width = 75
            .ReadOnly = True
            .Frozen = False
            .Resizable = Windows.Forms.DataGridViewTriState.True
            .ValueType = GetType(System.Decimal)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .MaxInputLength = 15
            .DefaultCellStyle.Format = "#,##0.00"
            .DefaultCellStyle.BackColor = Color.Lavender
        End With

        Dim invdiscp = New DataGridViewNumericTextBoxColumn
        With invdiscp
            .HeaderText = "InvDisc%"
            .Name = "invdiscp"
            .DataPropertyName = "invdiscp"
            .AllowDecimal = True
            .Width = 75
            .ReadOnly = True
            .Frozen = False
            .Resizable = Windows.Forms.DataGridViewTriState.True
            .ValueType = GetType(System.Decimal)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .MaxInputLength = 15
            .DefaultCellStyle.Format = "#,##0.0000"
            .DefaultCellStyle.BackColor = Color.Lavender
        End With

        Dim invdisca = New DataGridViewNumericTextBoxColumn
        With invdisca
            .HeaderText = "InvDiscAmount"
            .AllowDecimal = True
            .Name = "invdisca"
            .DataPropertyName = "invdisca"
            .Width = 75
            .ReadOnly = True
            .Frozen = False
            .Resizable = Windows.Forms.DataGridViewTriState.True
            .ValueType = GetType(System.Decimal)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .MaxInputLength = 15
            .DefaultCellStyle.Format = "#,##0.00"
            .DefaultCellStyle.BackColor = Color.Lavender
        End With

        ' Batch id is the last column (index 22), matching the last element of the row array. It
        ' sets no alignment, so it uses the grid default.
        Dim batchid = New DataGridViewTextBoxColumn
        With batchid
            .HeaderText = "BatchId"
            .ValueType = GetType(System.String)
            .Name = "batchid"
            .DataPropertyName = "batchid"
            .Width = 250
            .ReadOnly = True ' not editable
            .Frozen = False
            .Resizable = Windows.Forms.DataGridViewTriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.BackColor = Color.Lavender
        End With

        With DataGridView1
            ' With adding and deleting by the user turned off, rows come only from Rows.Add in
            ' PopulateDataGridView. No blank new-row placeholder is appended.
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToResizeColumns = True
            ' Columns are cleared before being added so repeated calls do not duplicate them. The
            ' Add order below fixes column indexes 0 to 22.
            .Columns.Clear()
            .Columns.Add(tranno)
            .Columns.Add(locacode)
            .Columns.Add(h_locacode)
            .Columns.Add(locadesc)
            .Columns.Add(itemcode)
            .Columns.Add(h_itemcode)
            .Columns.Add(refitemcode)
            .Columns.Add(h_refitemcode)
            .Columns.Add(itemdesc)
            .Columns.Add(pkngunit)
            .Columns.Add(qty)
            .Columns.Add(qtyc)
            .Columns.Add(qtyp)
            .Columns.Add(rate)
            .Columns.Add(amount)
            .Columns.Add(discpct)
            .Columns.Add(discamnt)
            .Columns.Add(staxpct)
            .Columns.Add(staxamnt)
            .Columns.Add(netamnt)
            .Columns.Add(invdiscp)
            .Columns.Add(invdisca)
            .Columns.Add(batchid)
            .Refresh()

            ' When Inv_Itembase is exactly "REFITEMCODE", entry goes through Ref ItemCode and its
            ' button, while ItemCode is locked and shaded. Any other value, including an empty
            ' one, takes the Else branch.
            If Inv_Itembase = "REFITEMCODE" Then
                .Columns("itemcode").ReadOnly = True
                .Columns("h_itemcode").ReadOnly = True
                .Columns("refitemcode").ReadOnly = False
                .Columns("h_refitemcode").ReadOnly = False

                .Columns("itemcode").DefaultCellStyle.BackColor = Color.Lavender
                .Columns("refitemcode").DefaultCellStyle.BackColor = Color.White
            Else
                .Columns("itemcode").ReadOnly = False
                .Columns("h_itemcode").ReadOnly = False
                .Columns("refitemcode").ReadOnly = True
                .Columns("h_refitemcode").ReadOnly = True

                .Columns("itemcode").DefaultCellStyle.BackColor = Color.White
                .Columns("refitemcode").DefaultCellStyle.BackColor = Color.Lavender
            End If

        End With

    End Sub

    ''' <summary>
    ''' Reloads the grid for the voucher currently shown in brancode, vochtype and vochno. Columns
    ''' are rebuilt first, then each returned line with a non-null item code becomes one row. An
    ''' empty result leaves the grid with its columns but no rows.
    ''' </summary>
    Private Sub PopulateDataGridView()
        ' Rows are cleared before SetupGridView1 rebuilds the columns, so the new column set
        ' starts with no leftover rows.
        DataGridView1.Rows.Clear()
        SetupGridView1()

        ' Takes every transaction field plus the store name, item description, reference code and
        ' unit from the master tables.
        mQuery = "select a.*,b.locadesc,c.itemdesc,c.refitemcode,c.pkngunit "
        ' sYearTag is appended to the table name, so the transaction table that is read depends on
        ' it. The nested parentheses around the two left joins are the form that Access-style OLE
        ' DB SQL needs for more than one join.
        mQuery = mQuery & "from ((ictran" & sYearTag & " a "
        ' Left joins keep transaction lines whose store or item is missing from the masters. Such
        ' lines come back with null names, which the loop below replaces.
        mQuery = mQuery & "left join icloca b on b.brancode=a.brancode and b.locacode=a.locacode) "
        mQuery = mQuery & "left join icitems c on c.itemcode=a.itemcode) "
        ' Val turns the branch text into a number before it is embedded. "12" gives 12, and
        ' non-numeric text gives 0.
        mQuery = mQuery & "where a.brancode=" & Val(brancode.Text) & " "
        ' Voucher type and number are trimmed and each single quote is doubled, so a value such as
        ' AB'1 is embedded as AB''1 inside the string literal.
        mQuery = mQuery & "and a.vochtype='" & Replace(Trim(vochtype.Text), "'", "''") & "' and a.vochno='" & Replace(Trim(vochno.Text), "'", "''") & "' "
        ' Ordering by tranno keeps the grid rows in the stored line order.
        mQuery = mQuery & "order by a.brancode,a.vochtype,a.vochno,a.tranno "

        ' getdata receives the connection type, the connection string and the SQL, and returns a
        ' DataTable that the loop walks by index.
        Dim mDs As DataTable = getdata(dsnCompType, dsnCompStr, mQuery)

        Dim saRows() As String
        For ix As Integer = 0 To mDs.Rows.Count - 1

            ' Lines with a null item code are skipped entirely and produce no grid row.
            If Not IsDBNull(mDs.Rows(ix).Item("itemcode")) Then
                ' ReDim allocates a fresh 23-slot array on each pass (indexes 0 to 22), one slot
                ' per grid column.
                ReDim saRows(22)
                ' The line number is the result index plus one, not the stored tranno. If the
                ' second result row is skipped for a null item code, the grid shows 1 and then 3.
                saRows(0) = ix + 1
                ' A null store code becomes 0. A missing store name (no icloca match) becomes a
                ' single space.
                saRows(1) = IIf(IsDBNull(mDs.Rows(ix).Item("locacode")), 0, mDs.Rows(ix).Item("locacode"))
                ' The slots for the three button columns (2, 5 and 7) are filled with empty
                ' strings.
                saRows(2) = ""
                saRows(3) = IIf(IsDBNull(mDs.Rows(ix).Item("locadesc")), " ", mDs.Rows(ix).Item("locadesc"))
                saRows(4) = IIf(IsDBNull(mDs.Rows(ix).Item("itemcode")), "", mDs.Rows(ix).Item("itemcode"))
                saRows(5) = ""
                saRows(6) = IIf(IsDBNull(mDs.Rows(ix).Item("refitemcode")), " ", mDs.Rows(ix).Item("refitemcode"))
                saRows(7) = ""
                saRows(8) = IIf(IsDBNull(mDs.Rows(ix).Item("itemdesc")), " ", mDs.Rows(ix).Item("itemdesc"))
                saRows(9) = IIf(IsDBNull(mDs.Rows(ix).Item("pkngunit")), " ", mDs.Rows(ix).Item("pkngunit"))
                ' Null numeric fields become 0 so each numeric cell gets a value. Because saRows
                ' is a String array, these values reach the grid as text.
                saRows(10) = IIf(IsDBNull(mDs.Rows(ix).Item("qty")), 0, mDs.Rows(ix).Item("qty"))
                saRows(11) = IIf(IsDBNull(mDs.Rows(ix).Item("qtyc")), 0, mDs.Rows(ix).Item("qtyc"))
                saRows(12) = IIf(IsDBNull(mDs.Rows(ix).Item("qtyp")), 0, mDs.Rows(ix).Item("qtyp"))
                saRows(13) = IIf(IsDBNull(mDs.Rows(ix).Item("rate")), 0, mDs.Rows(ix).Item("rate"))
                saRows(14) = IIf(IsDBNull(mDs.Rows(ix).Item("amount")), 0, mDs.Rows(ix).Item("amount"))
                saRows(15) = IIf(IsDBNull(mDs.Rows(ix).Item("discpct")), 0, mDs.Rows(ix).Item("discpct"))
                saRows(16) = IIf(IsDBNull(mDs.Rows(ix).Item("discamnt")), 0, mDs.Rows(ix).Item("discamnt"))
                saRows(17) = IIf(IsDBNull(mDs.Rows(ix).Item("staxpct")), 0, mDs.Rows(ix).Item("staxpct"))
                saRows(18) = IIf(IsDBNull(mDs.Rows(ix).Item("staxamnt")), 0, mDs.Rows(ix).Item("staxamnt"))
                saRows(19) = IIf(IsDBNull(mDs.Rows(ix).Item("netamnt")), 0, mDs.Rows(ix).Item("netamnt"))
                saRows(20) = IIf(IsDBNull(mDs.Rows(ix).Item("invdiscp")), 0, mDs.Rows(ix).Item("invdiscp"))
                saRows(21) = IIf(IsDBNull(mDs.Rows(ix).Item("invdisca")), 0, mDs.Rows(ix).Item("invdisca"))
                ' A null batch id becomes an empty string.
                saRows(22) = IIf(IsDBNull(mDs.Rows(ix).Item("batchid")), "", mDs.Rows(ix).Item("batchid"))
                ' Rows.Add with an array assigns values to cells by position, so element k lands
                ' in column k as built by SetupGridView1.
                DataGridView1.Rows.Add(saRows)
            End If

        Next

    End Sub

End Class
