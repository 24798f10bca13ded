''' <summary>
''' Exercises the purchase-voucher form as OpenForm opens it, after the test database is rebuilt, so
''' each test starts from the same vouchers. The tests cover what start-up loads, stepping between
''' vouchers, the report day limit, leaving New and Edit by undo, and the three ways to close. Which
''' buttons are enabled depends on the user given to OpenForm and on whether the shown voucher is
''' cancelled.
''' </summary>
Public Class StartBrowseTests

    <Fact>
    Public Sub StartLoadsSettingsBranchAndRights()
        Using f = OpenForm("CLERK")
            Assert.Equal("My Company", scompnameprint)
            Assert.Equal(New Date(Today.Year, 12, 31), sPerdTo)
            Assert.Equal("PUR", f.vochtype.Text)
            Assert.Equal("1 - Head Office", f.cmdSwBranch.Text)
            Assert.Equal(Today, f.vochdate.Value.Date)
            Assert.True(f.pickPONO.Visible And f.porno.Visible And f.txtpono.Visible)
            ' CLERK may add and cancel, not edit or print.
            f.cmdNext.PerformClick()
            Assert.Equal("000001", f.vochno.Text)
            Assert.True(f.cmdNew.Enabled And f.cmdDel.Enabled And f.cmdCopy.Enabled And f.cmdNext.Enabled)
            Assert.False(f.cmdEdt.Enabled Or f.cmdPrint.Enabled Or f.cmdSav.Enabled Or f.cmdRev.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub NextAndPreviousStepThroughTheBranchVouchers()
        Using f = OpenForm()
            f.cmdNext.PerformClick()
            Assert.Equal("000001", f.vochno.Text)
            Assert.Equal("Supplier One", f.prtyname.Text)
            ' Val and CStr make the check ignore number formatting, so a cell holding "60.00"
            ' still compares as "60".
            Assert.Equal("60", CStr(Val(Cell(f, 0, "netamnt"))))
            f.cmdNext.PerformClick()
            f.cmdNext.PerformClick()
            Assert.Equal("000003", f.vochno.Text)
            Assert.True(f.isCancel.Visible)
            Assert.False(f.cmdEdt.Enabled Or f.cmdDel.Enabled Or f.cmdPrint.Enabled)
            ' At the last voucher Next has nowhere to go, so 000003 stays shown.
            f.cmdNext.PerformClick()
            Assert.Equal("000003", f.vochno.Text)
            f.cmdPrev.PerformClick()
            Assert.Equal("000002", f.vochno.Text)
            Assert.False(f.isCancel.Visible)
            Assert.True(f.cmdEdt.Enabled And f.cmdDel.Enabled And f.cmdPrint.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ReportLimitDaysHideOlderVouchers()
        Using f = OpenForm()
            ' The limit is set after the form opens and takes effect on the next navigation. From
            ' 000003, two Previous steps stop at 000002, so in the test data 000001 falls outside
            ' 30 days.
            sReportLimitDays = 30
            f.vochno.Text = "000003"
            f.cmdPrev.PerformClick()
            f.cmdPrev.PerformClick()
            Assert.Equal("000002", f.vochno.Text)
        End Using
    End Sub

    <Fact>
    Public Sub NewAndEditAreLeftByUndo()
        Using f = OpenForm()
            f.cmdNext.PerformClick()
            f.cmdNew.PerformClick()
            Assert.Equal("**NEW**", f.vochno.Text)
            Assert.Equal("", f.corrcode.Text)
            Assert.True(f.cmdSav.Enabled And f.cmdRev.Enabled And Not f.cmdNew.Enabled And f.BAdd1.Enabled)
            f.cmdRev.PerformClick()
            Assert.True(f.cmdNew.Enabled And Not f.cmdSav.Enabled And Not f.BAdd1.Enabled)

            ' Edit needs a saved voucher on screen, so Next brings one back first.
            f.cmdNext.PerformClick()
            f.cmdEdt.PerformClick()
            Assert.False(f.corrcode.ReadOnly)
            f.corrcode.Text = "C001"
            ' Undo discards the typed C001 and reloads the stored party S001.
            f.cmdRev.PerformClick()
            Assert.Equal("000001", f.vochno.Text)
            Assert.Equal("S001", f.corrcode.Text)
            Assert.True(f.corrcode.ReadOnly And f.cmdEdt.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub CloseAndBothExitsCloseTheForm()
        ' Each pass opens a fresh form and rebuilds the database. It needs no Using because the
        ' exit is expected to dispose the form.
        For i As Integer = 0 To 2
            Dim mForm = OpenForm()
            Dim mItems() As ToolStripItem = {mForm.cmdExt, mForm.ExitToolStripMenuItem, mForm.ExitToolStripMenuItem2}
            mItems(i).PerformClick()
            Assert.True(mForm.IsDisposed)
        Next
    End Sub

End Class
