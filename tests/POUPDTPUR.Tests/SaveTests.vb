''' <summary>
''' Checks what saving, editing, cancelling, copying and picking a purchase order write to glmast
''' (header), ictran (item lines) and gltran (ledger lines). The next PUR number in branch 1 is
''' 000004, so new saves land there. Results are read back with Scalar as single joined strings, so
''' one assertion covers a whole set of rows. One test changes the shared year tag and puts it back
''' in Finally.
''' </summary>
Public Class SaveTests

    ''' <summary>
    ''' This is the where-clause prefix for PUR vouchers of branch 1; the quoted number is appended
    ''' at each use.
    ''' </summary>
    Private Const mPur As String = "vochtype='PUR' and brancode=1 and vochno="

    <Fact>
    Public Sub SaveWritesHeaderLinesAndBalancedLedgerLines()
        Using f = EnterVoucher()
            Assert.Empty(WithDialogs(Sub() f.cmdSav.PerformClick()))
            Assert.Equal("000004", f.vochno.Text)
            ' Once the voucher is numbered, the form switches to view mode with Edit on and Save
            ' off.
            Assert.True(f.cmdEdt.Enabled And Not f.cmdSav.Enabled)
            Assert.Equal("Supplier One|C001|8.0000|5.0000|58.0000|1221.2500", Scalar("select concat_ws('|',prtyname,cartcode,cartamnt,invdiscp,invdisca,salesamnt) from glmast where " & mPur & "'000004'"))
            ' Lines: net = amount - discount + tax, cost rate = net / qty, a batch id per line.
            Assert.Equal("2|102|540.0000|1.8000|102_1_1_|3|101|731.2500|29.2500|101_1_1_", Scalar("select group_concat(concat_ws('|',tranno,itemcode,netamnt,costrate,left(batchid,8)) order by tranno separator '|') from ictran where " & mPur & "'000004'"))
            ' The batch id is the item code, 1_1_, a 14-digit number, the type with the voucher
            ' number, and the line number.
            Assert.Matches("^102_1_1_\d{14}_PUR000004_1$", CStr(Scalar("select batchid from ictran where itemcode=102 and " & mPur & "'000004'")))
            ' Purchases 1271.25 - 58 and cartage 8 debited, the party credited 1221.25.
            Assert.Equal("PURCHASE|1213.2500|0.0000|C001|8.0000|0.0000|S001|0.0000|1221.2500", Scalar("select group_concat(concat_ws('|',acctcode,dramount,cramount) order by tranno separator '|') from gltran where " & mPur & "'000004'"))
        End Using
    End Sub

    <Fact>
    Public Sub EachCheckStopsTheSaveWithItsMessage()
        Using f = OpenForm()
            f.cmdNew.PerformClick()
            ' An empty voucher is refused before any field check runs.
            Assert.Equal({"Amount not exist, Document cannot be Saved!"}, WithDialogs(Sub() f.cmdSav.PerformClick(), Ok))
        End Using
        For Each mCase In {"corrcode||Invalid Party Code, Document cannot be Saved!", "cartcode||Invalid Cartage Code, Document cannot be Saved!", "vochdate|-1|Invalid Date"}
            Dim mPart = mCase.Split("|")
            Using f = EnterVoucher()
                ' Controls.Find lets one loop blank either code box; the date case moves the date
                ' back a year instead.
                If mPart(0) = "vochdate" Then f.vochdate.Value = f.vochdate.Value.AddYears(-1) Else f.Controls.Find(mPart(0), True)(0).Text = ""
                Assert.Equal({mPart(2)}, WithDialogs(Sub() f.cmdSav.PerformClick(), Ok))
                ' A refused save keeps the voucher unnumbered and writes nothing, as the unchanged
                ' row counts show.
                Assert.Equal("**NEW**", f.vochno.Text)
                Assert.Equal(6L, Scalar("select count(*) from glmast"))
                Assert.Equal(4L, Scalar("select count(*) from ictran"))
            End Using
        Next
    End Sub

    <Fact>
    Public Sub EditAndSaveReplacesTheLines()
        Using f = OpenForm()
            f.vochno.Text = "000001"
            ' Next from 000001 opens 000002, the voucher that is edited.
            f.cmdNext.PerformClick()
            f.cmdEdt.PerformClick()
            TypeCell(f, 0, "qty", "50")
            f.remarks.Text = "edited"
            Assert.Empty(WithDialogs(Sub() f.cmdSav.PerformClick()))
            Assert.Equal("000002", f.vochno.Text)
            Assert.Equal("edited|100.0000", Scalar("select concat_ws('|',remarks,salesamnt) from glmast where " & mPur & "'000002'"))
            ' The old lines are replaced, not added to: one line of 50 units, and 100 in the
            ' header and on each ledger side.
            Assert.Equal("1|50.0000", Scalar("select concat_ws('|',count(*),sum(qty)) from ictran where " & mPur & "'000002'"))
            Assert.Equal("100.0000|100.0000", Scalar("select concat_ws('|',sum(dramount),sum(cramount)) from gltran where " & mPur & "'000002'"))
        End Using
    End Sub

    <Fact>
    Public Sub CancelFlagsTheVoucherAndRemovesItsLedgerLines()
        Using f = OpenForm()
            f.vochno.Text = "000001"
            f.cmdNext.PerformClick()
            ' Yes confirms and Ok closes the success message; both texts are compared word for
            ' word, spelling included.
            Assert.Equal({"Are You Sure, Cancel this document ?", "Document Cancelled Seccessfully!"}, WithDialogs(Sub() f.cmdDel.PerformClick(), Yes, Ok))
            Assert.Equal({"", ""}, {f.vochno.Text, f.corrcode.Text})
            ' The header is flagged with the cancelling user rather than deleted; its item lines
            ' are flagged too, while its ledger lines are removed.
            Assert.Equal("1|ADMIN", Scalar("select concat_ws('|',iscancel,cancuser) from glmast where " & mPur & "'000002'"))
            Assert.Equal(1L, Scalar("select count(*) from ictran where iscancel=1 and " & mPur & "'000002'"))
            Assert.Equal(0L, Scalar("select count(*) from gltran where " & mPur & "'000002'"))
            f.vochno.Text = "000001"
            f.cmdNext.PerformClick()
            ' Reloading a cancelled voucher shows the cancelled mark and locks Edit and Delete.
            Assert.True(f.isCancel.Visible And Not f.cmdEdt.Enabled And Not f.cmdDel.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub CancelWorksAfterARefusedSaveAndUndo()
        Using f = OpenForm()
            f.cmdNew.PerformClick()
            WithDialogs(Sub() f.cmdSav.PerformClick(), Ok)
            ' A save refused for no amount, followed by Undo, must still leave the form able to
            ' cancel a loaded voucher.
            f.cmdRev.PerformClick()
            f.vochno.Text = "000001"
            f.cmdNext.PerformClick()
            Assert.Equal({"Are You Sure, Cancel this document ?", "Document Cancelled Seccessfully!"}, WithDialogs(Sub() f.cmdDel.PerformClick(), Yes, Ok))
            Assert.Equal(1, Scalar("select iscancel from glmast where " & mPur & "'000002'"))
            Assert.Equal(0L, Scalar("select count(*) from gltran where " & mPur & "'000002'"))
        End Using
    End Sub

    <Fact>
    Public Sub TheReferenceIsSavedAndShownAgain()
        Using f = EnterVoucher()
            f.refno.Text = "BILL-55"
            WithDialogs(Sub() f.cmdSav.PerformClick())
            f.cmdNew.PerformClick()
            ' New then Undo clears the form, so the reference shown later comes from the table.
            f.cmdRev.PerformClick()
            WithDialogs(Sub() f.cmdFind.PerformClick(), Pick("000004"))
            Assert.Equal("BILL-55", f.refno.Text)
            f.cmdEdt.PerformClick()
            f.refno.Text = "BILL-56"
            WithDialogs(Sub() f.cmdSav.PerformClick())
            Assert.Equal("BILL-56", Scalar("select refno from glmast where " & mPur & "'000004'"))
        End Using
    End Sub

    <Fact>
    Public Sub CodesWithAQuoteShowTheirAccountsAfterSave()
        Using f = EnterVoucher()
            ' Quotes are doubled in the SQL literals; the codes must survive the save's queries
            ' and the account lookups.
            exec_sql(dsnCompType, dsnCompStr, "insert into glaccts values (1, 'O''N1', 'Quote Supplier', '', '', '', ''), (1, 'C''1', 'Quote Cartage', '', '', '', '')")
            f.corrcode.Text = "O'N1"
            f.cartcode.Text = "C'1"
            Assert.Empty(WithDialogs(Sub() f.cmdSav.PerformClick()))
            Assert.Equal("Quote Cartage", f.cartdesc.Text)
            ' The name is changed after the save, so seeing the new name after Find shows the
            ' party name is read from the accounts when loading.
            exec_sql(dsnCompType, dsnCompStr, "update glaccts set acctdesc='Quote Supplier Ltd' where acctcode='O''N1'")
            WithDialogs(Sub() f.cmdFind.PerformClick(), Pick("000004"))
            Assert.Equal("Quote Supplier Ltd", f.prtyname.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AYearTagSavesAndShowsTheVoucherInThatYearsTables()
        Using f = EnterVoucher()
            For Each mTable In {"glmast", "ictran", "gltran", "glaccts", "icitems", "icloca"}
                ' Each table is copied, rows included, to a table named with the year suffix.
                exec_sql(dsnCompType, dsnCompStr, "create table " & mTable & "2025 like " & mTable & "; insert into " & mTable & "2025 select * from " & mTable)
            Next
            ' sYearTag is shared by every test; the Finally below resets it to "" even if an
            ' assertion fails.
            sYearTag = "2025"
            Try
                Assert.Empty(WithDialogs(Sub() f.cmdSav.PerformClick()))
                Assert.Equal("000004", f.vochno.Text)
                Assert.Equal("S001|1221.2500", Scalar("select concat_ws('|',corrcode,salesamnt) from glmast2025 where " & mPur & "'000004'"))
                ' The plain table gets nothing, so the save went to the tagged table.
                Assert.Equal(0L, Scalar("select count(*) from glmast where " & mPur & "'000004'"))
                Assert.Equal(2, f.DataGridView1.Rows.Count)
            Finally
                sYearTag = ""
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub AFailedCancelKeepsTheLedgerLines()
        Using f = OpenForm()
            f.vochno.Text = "000001"
            f.cmdNext.PerformClick()
            ' Dropping a column the cancel writes makes the cancel fail.
            exec_sql(dsnCompType, dsnCompStr, "alter table glmast drop column cancdttm")
            Dim mTexts = WithDialogs(Sub() f.cmdDel.PerformClick(), Yes, Ok)
            Assert.StartsWith("Cancellation Failed", mTexts(1))
            ' The voucher's two ledger lines are still there after the failure.
            Assert.Equal(2L, Scalar("select count(*) from gltran where " & mPur & "'000002'"))
        End Using
    End Sub

    <Fact>
    Public Sub CopySavesTheShownVoucherUnderTheNextNumber()
        Using f = OpenForm()
            f.vochno.Text = "000001"
            f.cmdNext.PerformClick()
            f.cmdCopy.PerformClick()
            ' Copy keeps the party and lines but marks the voucher as new.
            Assert.Equal({"**NEW**", "S001"}, {f.vochno.Text, f.corrcode.Text})
            Assert.Empty(WithDialogs(Sub() f.cmdSav.PerformClick()))
            Assert.Equal("000004", f.vochno.Text)
            Assert.Equal("S001|200.0000", Scalar("select concat_ws('|',corrcode,salesamnt) from glmast where " & mPur & "'000004'"))
            Assert.Equal("102|100.0000", Scalar("select concat_ws('|',itemcode,qty) from ictran where " & mPur & "'000004'"))
        End Using
    End Sub

    <Fact>
    Public Sub PickPurchaseOrderBringsItsPartyCartageDiscountAndLines()
        Using f = OpenForm()
            f.cmdNew.PerformClick()
            Dim mList As New List(Of String)
            ' The dialogs come in order: the order lookup, answered and listing what it offered,
            ' then a confirmation answered Yes.
            Dim mTexts = WithDialogs(Sub() f.pickPONO.PerformClick(), PickListed("000001", mList), Yes)
            Assert.Equal({"Help", "Pick Document ?"}, mTexts)
            Assert.Equal({"000001"}, mList)     ' the cancelled order is not offered
            Assert.Equal({"000001", "S001", "Supplier One", "50", "20"}, {f.porno.Text, f.corrcode.Text, f.prtyname.Text, CStr(Val(f.cartamnt.Text)), CStr(Val(f.invdisca.Text))})
            ' The party comes from the order and is locked.
            Assert.True(f.corrcode.ReadOnly)
            Assert.Equal({"101", "102"}, {CStr(Cell(f, 0, "itemcode")), CStr(Cell(f, 1, "itemcode"))})
            Assert.Equal({"1", "Main Store"}, {CStr(Cell(f, 1, "locacode")), CStr(Cell(f, 1, "locadesc"))})
            Assert.Equal("412.5", f.nnetamnt.Text)
            f.cartcode.Text = "C001"    ' the order's cartage amount comes over, its account is entered
            Assert.Empty(WithDialogs(Sub() f.cmdSav.PerformClick()))
            Assert.Equal("000001|412.5000", Scalar("select concat_ws('|',porno,salesamnt) from glmast where " & mPur & "'000004'"))
        End Using
    End Sub

    <Fact>
    Public Sub NumbersFollowTheHighestOfTheTypeInTheBranch()
        OpenForm().Dispose()
        ' Each number is one above the highest of that type in that branch; a type with none
        ' starts at 000001.
        Assert.Equal({"000004", "000002", "000003", "000001"},
                     {ChckGLVno(Today, "PUR", "1"), ChckGLVno(Today, "PUR", "2"), ChckGLVno(Today, "POR", "1"), ChckGLVno(Today, "IMP", "1")})
    End Sub

End Class
