''' <summary>
''' Drives the purchase voucher entry form through its buttons, grid cells and lookups, and checks
''' what each step fills in or refuses. Each test opens a form, usually clicks New, then types cells
''' with TypeCell, raises protected handlers such as OnLostFocus, OnKeyDown or OnCellClick through
''' CallPrivate, and answers dialogs through WithDialogs. The texts WithDialogs returns are compared
''' with the expected messages. The expected figures depend on the item, store and account data the
''' form reads, as noted per test.
''' </summary>
Public Class EntryTests

    ' A new voucher with one line: store 1, item 101 (SQM, 1.44 per box of 10, price 25, tax 17%).
    Private Function NewWithLine(ByVal mItem As String) As POUpdtPUR
        ' The form is returned undisposed; each caller owns it and wraps it in Using.
        Dim f = OpenForm()
        f.cmdNew.PerformClick()
        f.BAdd1.PerformClick()
        ' The store is set before the item; the stock later read for the item is this store's
        ' stock.
        TypeCell(f, 0, "locacode", "1")
        TypeCell(f, 0, "itemcode", mItem)
        Return f
    End Function

    <Fact>
    Public Sub PartyCodeTypedFillsTheHeaderAndUnknownCodesAreRefused()
        Using f = OpenForm()
            f.cmdNew.PerformClick()
            f.corrcode.Text = "S001"
            ' Codes are checked when the field loses focus, so the test raises OnLostFocus
            ' directly instead of moving focus.
            CallPrivate(f.corrcode, "OnLostFocus", EventArgs.Empty)
            Assert.Equal({"Supplier One", "1 Main St", "555-0101", "VAT-1"}, {f.prtyname.Text, f.address.Text, f.telno.Text, f.vatno.Text})
            f.corrcode.Text = "NOPE"
            ' Ok answers the refusal message box, and the returned list shows it was the only
            ' dialog raised.
            Dim mTexts = WithDialogs(Sub() CallPrivate(f.corrcode, "OnLostFocus", EventArgs.Empty), Ok)
            Assert.Equal({"Invalid Code, Please re-enter correct one!"}, mTexts)
            ' A refused code also clears the name that the earlier valid code filled in.
            Assert.Equal("", f.prtyname.Text)
            f.corrcode.Text = ""    ' else closing the form asks again
            ' The cartage code is checked the same way and gives the same message.
            f.cartcode.Text = "NOPE"
            Assert.Equal({"Invalid Code, Please re-enter correct one!"}, WithDialogs(Sub() CallPrivate(f.cartcode, "OnLostFocus", EventArgs.Empty), Ok))
            f.cartcode.Text = ""
        End Using
    End Sub

    <Fact>
    Public Sub PartyAndCartageCodesComeFromTheLookup()
        Using f = OpenForm()
            f.cmdNew.PerformClick()
            ' F2 in the party box opens the lookup, and Pick answers it with S001.
            WithDialogs(Sub() CallPrivate(f.corrcode, "OnKeyDown", New KeyEventArgs(Keys.F2)), Pick("S001"))
            Assert.Equal("S001", f.corrcode.Text)
            WithDialogs(Sub() f.h_cartcode.PerformClick(), Pick("C001"))
            ' The cartage lookup only sets the code; the description appears once the LostFocus
            ' check runs.
            CallPrivate(f.cartcode, "OnLostFocus", EventArgs.Empty)
            Assert.Equal("C001", f.cartcode.Text)
            Assert.Equal("Cartage Co", f.cartdesc.Text)
        End Using
    End Sub

    <Fact>
    Public Sub RowsAreAddedNumberedWithTheLastStoreAndDeleted()
        Using f = OpenForm()
            f.cmdNew.PerformClick()
            f.BAdd1.PerformClick()
            TypeCell(f, 0, "locacode", "2")
            Assert.Equal("Back Store", Cell(f, 0, "locadesc"))
            ' A new row takes the next line number and repeats the store of the row above, here 2
            ' and Back Store.
            f.BAdd1.PerformClick()
            Assert.Equal({2.0, 2.0}, {Val(Cell(f, 1, "tranno")), Val(Cell(f, 1, "locacode"))})
            Assert.Equal("Back Store", Cell(f, 1, "locadesc"))
            ' A click on the new row's store cell checks the code it holds.
            f.DataGridView1.CurrentCell = f.DataGridView1.Rows(1).Cells("locacode")
            ' The event arguments, column 1 and row 1, point at the same cell as the CurrentCell
            ' set just above.
            CallPrivate(f.DataGridView1, "OnCellClick", New DataGridViewCellEventArgs(1, 1))
            Assert.Equal("Back Store", Cell(f, 1, "locadesc"))
            f.DataGridView1.CurrentCell = f.DataGridView1.Rows(0).Cells("itemcode")
            ' Delete acts on the current row, so row 0 is made current first.
            f.BDel1.PerformClick()
            Assert.Equal(1, f.DataGridView1.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ItemTakesItsPriceTaxAndStock()
        Using f = NewWithLine("102")
            Assert.Equal({"Screws", "R102", "PCS"}, {Cell(f, 0, "itemdesc"), Cell(f, 0, "refitemcode"), Cell(f, 0, "pkngunit")})
            Assert.Equal(2.0, Val(Cell(f, 0, "rate")))
            ' Stock per store (store 1: 100, store 2: 30), this store's stock and the item's packing.
            Assert.Equal(2, f.GridStock.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
            Assert.Equal(30.0, Val(f.GridStock.Rows(1).Cells("Stock").Value))
            ' The header shows the stock of the line's store, 100 for store 1, not the 130 across
            ' both stores.
            Assert.Equal({"100", "PCS", "100", "1"}, {f.stockqty.Text, f.pkngunit.Text, f.packsize.Text, f.wtpunit.Text})
        End Using
    End Sub

    <Fact>
    Public Sub GridLookupsFillStoreItemAndRefItem()
        Using f = OpenForm()
            f.cmdNew.PerformClick()
            f.BAdd1.PerformClick()
            ' Typing "?" in the store cell opens the store lookup instead of checking the text as
            ' a code.
            WithDialogs(Sub() TypeCell(f, 0, "locacode", "?"), Pick("2"))
            Assert.Equal({"2", "Back Store"}, {CStr(Cell(f, 0, "locacode")), Cell(f, 0, "locadesc")})
            f.DataGridView1.CurrentCell = f.DataGridView1.Rows(0).Cells("itemcode")
            ' With the item cell current, F2 on the grid opens the item lookup.
            WithDialogs(Sub() CallPrivate(f.DataGridView1, "OnKeyDown", New KeyEventArgs(Keys.F2)), Pick("101"))
            Assert.Equal({"101", "Floor Tile"}, {CStr(Cell(f, 0, "itemcode")), Cell(f, 0, "itemdesc")})
            Assert.Equal({25.0, 17.0}, {Val(Cell(f, 0, "rate")), Val(Cell(f, 0, "staxpct"))})
            f.DataGridView1.CurrentCell = f.DataGridView1.Rows(0).Cells("h_refitemcode")
            ' Column 7 is the h_refitemcode cell made current above; picking R103 replaces the
            ' item with 103 and its description.
            WithDialogs(Sub() CallPrivate(f.DataGridView1, "OnCellClick", New DataGridViewCellEventArgs(7, 0)), Pick("R103"))
            Assert.Equal({"103", "Tile Box"}, {CStr(Cell(f, 0, "itemcode")), Cell(f, 0, "itemdesc")})
        End Using
    End Sub

    <Fact>
    Public Sub UnknownCodesAreReportedInTheStatusBar()
        Using f = OpenForm()
            ' An inactive store, an inactive item, an unknown ref item (typed where the item base is REFITEMCODE).
            For Each mCode In {"ITEMCODE|locacode|3", "ITEMCODE|itemcode|104", "REFITEMCODE|refitemcode|NOPE"}
                ' Inv_Itembase is a shared setting that decides which code identifies the item;
                ' each case sets it before New.
                Inv_Itembase = mCode.Split("|")(0)
                f.cmdNew.PerformClick()
                f.BAdd1.PerformClick()
                ' Each case string is split into item base, column name and the code typed.
                TypeCell(f, 0, mCode.Split("|")(1), mCode.Split("|")(2))
                Assert.Equal("Invalid Code, please enter a valid one!", f.txtMessage.Text)
                ' Undo clears the voucher, so the next case starts from a fresh New.
                f.cmdRev.PerformClick()
            Next
        End Using
    End Sub

    <Fact>
    Public Sub SquareMetresSplitIntoBoxesAndPiecesAndBack()
        Using f = NewWithLine("101")
            ' For item 101, 25 / 1.44 = 17.36, so 17 boxes cover 24.48; the remaining 0.52 at
            ' 0.144 a piece is 3.6, shown as 4 pieces. The amount is 25 × 25 = 625.
            TypeCell(f, 0, "qty", "25")
            Assert.Equal({17.0, 4.0, 625.0}, {Val(Cell(f, 0, "qtyc")), Val(Cell(f, 0, "qtyp")), Val(Cell(f, 0, "amount"))})
            ' Boxes go back into square metres with the 4 pieces kept: 10 × 1.44 + 4 × 0.144 =
            ' 14.976.
            TypeCell(f, 0, "qtyc", "10")
            Assert.Equal(14.976, Val(Cell(f, 0, "qty")), 3)
            ' With no pieces, only the boxes count: 10 × 1.44 = 14.4.
            TypeCell(f, 0, "qtyp", "0")
            Assert.Equal(14.4, Val(Cell(f, 0, "qty")), 3)
        End Using
    End Sub

    <Fact>
    Public Sub BoxesSplitIntoBoxesAndPiecesAndBack()
        Using f = NewWithLine("103")
            ' Item 103 packs 12 pieces a box, since 30 = 2 × 12 + 6.
            TypeCell(f, 0, "qty", "30")
            Assert.Equal({2.0, 6.0}, {Val(Cell(f, 0, "qtyc")), Val(Cell(f, 0, "qtyp"))})
            ' This is 3 boxes plus the 6 pieces still in the row: 3 × 12 + 6 = 42.
            TypeCell(f, 0, "qtyc", "3")
            Assert.Equal(42.0, Val(Cell(f, 0, "qty")))
        End Using
    End Sub

    <Fact>
    Public Sub PiecesStayPieces()
        Using f = NewWithLine("102")
            ' Item 102 has no box split, so all 250 stay pieces, and the amount is 250 × 2 = 500.
            TypeCell(f, 0, "qty", "250")
            Assert.Equal({0.0, 250.0, 500.0}, {Val(Cell(f, 0, "qtyc")), Val(Cell(f, 0, "qtyp")), Val(Cell(f, 0, "amount"))})
        End Using
    End Sub

    <Fact>
    Public Sub LineAmountChainRoundsTheDiscountToWholeUnits()
        Using f = NewWithLine("101")
            TypeCell(f, 0, "qty", "10")
            TypeCell(f, 0, "rate", "12.5")
            TypeCell(f, 0, "discpct", "3")
            ' 125.00, discount 3.75 rounded to 4, tax 17% of 121 = 20.57, net 141.57.
            Assert.Equal({125.0, 4.0, 20.57, 141.57}, {Val(Cell(f, 0, "amount")), Val(Cell(f, 0, "discamnt")), Val(Cell(f, 0, "staxamnt")), Val(Cell(f, 0, "netamnt"))})
            ' A typed tax amount replaces the computed one: 125 - 4 + 10 = 131. The header totals
            ' follow and are shown without decimals.
            TypeCell(f, 0, "staxamnt", "10")
            Assert.Equal(131.0, Val(Cell(f, 0, "netamnt")))
            Assert.Equal({"125", "4", "10", "131"}, {f.tamount.Text, f.tdiscamnt.Text, f.tstaxamnt.Text, f.tnetamnt.Text})
        End Using
    End Sub

    <Fact>
    Public Sub NegativeQuantityAndRateAreRefused()
        Using f = NewWithLine("101")
            TypeCell(f, 0, "qty", "10")
            ' The refused -5 leaves the earlier 10 in force, as the amount check below shows.
            TypeCell(f, 0, "qty", "-5")
            Assert.Equal("Negative Quantity is not allowed!", f.txtMessage.Text)
            TypeCell(f, 0, "rate", "-1")
            Assert.Equal("Negative Rate is not allowed!", f.txtMessage.Text)
            ' Since 10 × 25 = 250, neither refused value reached the amount.
            Assert.Equal(250.0, Val(Cell(f, 0, "amount")))
            Assert.Equal("250", f.tamount.Text)
        End Using
    End Sub

    <Fact>
    Public Sub NumericCellsTakeNumbersOnly()
        Using f = NewWithLine("101")
            For Each mColumn In {"qty", "qtyc"}
                f.DataGridView1.CurrentCell = f.DataGridView1.Rows(0).Cells(mColumn)
                ' The key filter runs on the editing control, so an edit is begun to get one.
                f.DataGridView1.BeginEdit(True)
                Dim mEdit = f.DataGridView1.EditingControl
                mEdit.Text = ""
                For Each mChar In "-1a2.5.x"
                    Dim e As New KeyPressEventArgs(mChar)
                    CallPrivate(mEdit, "OnKeyPress", e)
                    ' A character the filter lets through is appended by hand, and the caret is
                    ' moved to the end, as real typing would leave it.
                    If Not e.Handled Then mEdit.Text = mEdit.Text & mChar : CType(mEdit, TextBox).SelectionStart = mEdit.Text.Length
                Next
                ' The letters and the second dot are refused, leaving -12.5. The minus passes at
                ' key level; negative quantities are refused only when the cell is committed.
                Assert.Equal("-12.5", mEdit.Text)
                f.DataGridView1.CancelEdit()
            Next
        End Using
    End Sub

    <Fact>
    Public Sub InvoiceDiscountPercentOverridesTheAmountAndIsSpreadOverTheLines()
        Using f = NewWithLine("102")
            TypeCell(f, 0, "qty", "300")
            TypeCell(f, 0, "discpct", "10")
            f.BAdd1.PerformClick()
            TypeCell(f, 1, "itemcode", "102")
            TypeCell(f, 1, "qty", "150")
            ' Gross 900, discount 60 + 0, net before tax 840.
            f.invdisca.Text = "84"
            ' 84 is 10% of 840, so the percent is derived from the amount and applied to each
            ' line's own net: 540 × 10% = 54 and 300 × 10% = 30.
            Assert.Equal({10.0, 10.0}, {Val(Cell(f, 0, "invdiscp")), Val(Cell(f, 1, "invdiscp"))})
            Assert.Equal({54.0, 30.0}, {Val(Cell(f, 0, "invdisca")), Val(Cell(f, 1, "invdisca"))})
            f.invdiscp.Text = "5"
            ' Setting the percent recomputes the amount, 840 × 5% = 42, with line shares of 27 and
            ' 15.
            Assert.Equal("42", f.invdisca.Text)
            Assert.Equal({27.0, 15.0}, {Val(Cell(f, 0, "invdisca")), Val(Cell(f, 1, "invdisca"))})
            f.cartamnt.Text = "8"
            ' The net total is 840 - 42 = 798; cartage is added only to the second total, 798 + 8
            ' = 806.
            Assert.Equal({"798", "806"}, {f.tnetamnt.Text, f.nnetamnt.Text})
        End Using
    End Sub

    <Fact>
    Public Sub SwitchBranchResetsTheFormForThatBranch()
        Using f = OpenForm()
            f.vochno.Text = "000001"
            ' Next moves from 000001 to the following voucher, so a saved voucher is on screen
            ' before the branch switch.
            f.cmdNext.PerformClick()
            WithDialogs(Sub() f.cmdSwBranch.PerformClick(), Pick("2"))
            ' Switching branch clears the shown voucher and labels the button with the branch code
            ' and name.
            Assert.Equal({"2", "2 - Branch Two", ""}, {f.brancode.Text, f.cmdSwBranch.Text, f.corrcode.Text})
            Dim mList As New List(Of String)
            ' PickListed also records which vouchers the lookup offered; branch 2 offers only
            ' 000001.
            WithDialogs(Sub() f.cmdFind.PerformClick(), PickListed("000001", mList))
            Assert.Equal({"000001"}, mList)
            Assert.Equal("S002", f.corrcode.Text)
        End Using
    End Sub

    <Fact>
    Public Sub FindOpensThePickedVoucher()
        Using f = OpenForm()
            WithDialogs(Sub() f.cmdFind.PerformClick(), Pick("000002"))
            Assert.Equal({"000002", "S001"}, {f.vochno.Text, f.corrcode.Text})
            ' Find loads the picked voucher in view mode, with Edit available.
            Assert.True(f.cmdEdt.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub LookupCancelReturnsTheValueForCodesAndNothingForVouchers()
        OpenForm().Dispose()
        Dim mResult As String = Nothing
        ' Cancel on an account lookup hands back the value passed in, S001.
        WithDialogs(Sub() mResult = HelpShow("acctcode", "POUpdtPUR", "S001", "acctcode", 1, ""), Cancel)
        Assert.Equal("S001", mResult)
        For Each mKind In {"vochno", "PORDNO", "squoteno"}
            ' For voucher-number kinds the lookup dialog is shown, and Cancel yields an empty
            ' string.
            Assert.Equal({"Help"}, WithDialogs(Sub() mResult = HelpShow(mKind, "POUpdtPUR", "PUR", "refno", 1, ""), Cancel))
            Assert.Equal("", mResult)
        Next
        ' No dialog answer is passed, and the empty list shows that projcode raised no dialog
        ' while still returning "".
        Assert.Empty(WithDialogs(Sub() mResult = HelpShow("projcode", "POUpdtPUR", "X", "projcode", 1, "")))
        Assert.Equal("", mResult)
    End Sub

End Class
