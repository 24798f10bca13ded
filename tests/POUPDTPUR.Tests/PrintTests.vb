''' <summary>
''' Saves an entered voucher, prints it, and checks both the report window and the HTML the form
''' builds for it. The expected figures are those of the voucher EnterVoucher enters, the same
''' totals the save tests read back from the tables.
''' </summary>
Public Class PrintTests

    <Fact>
    Public Sub PrintOpensTheReportWithTheVoucher()
        Using f = EnterVoucher()
            ' Saving first gives the voucher its number, shown in the printout as PUR - 000004.
            WithDialogs(Sub() f.cmdSav.PerformClick())
            Dim mReport As Form = Nothing
            Assert.Equal({"Report"}, WithDialogs(Sub() f.cmdPrint.PerformClick(),
                                                 Sub(mForm)
                                                     mReport = mForm
                                                     ' The handler closes the report so that the click
                                                     ' returns.
                                                     mForm.Close()
                                                 End Sub))
            Assert.IsType(Of ShowHTMLRpt)(mReport)
            ' The WebBrowser here keeps no text: the HTML is read where the form builds it.
            Dim mHTML As String = CallPrivate(f, "ConvertToHtmlFile_with_Images")
            For Each mPart In {"<h1>My Company", "Purchase Invoice", "S001", "Supplier One", "PUR - 000004", "Screws", "Floor Tile", "540", "731.25",
                               "Invoice Discount :</td><td align='right' valign='top' style='border: solid 1px blue;'>&nbsp;</td><td align='right' valign='top' style='border: solid 1px blue;'>58<",
                               "Cartage Co</td><td align='right' valign='top' style='border: solid 1px blue;'>&nbsp;</td><td align='right' valign='top' style='border: solid 1px blue;'>8<",
                               "Net Amount :</td><td align='right' valign='top' style='border: solid 1px blue;'>&nbsp;</td><td align='right' valign='top' style='border: solid 1px blue;'>1221.25<"}
                ' Each total row ends with its value in the third cell; the trailing "<" keeps 58
                ' from matching a longer number.
                Assert.Contains(mPart, mHTML)
            Next
        End Using
    End Sub

End Class
