Imports System
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.Math

Partial Public Class POUpdtPUR
    Inherits System.Windows.Forms.Form

#Region " Data Grid Inputing Module "

    ''' <summary>
    ''' Handles a committed cell in DataGridView1. It can open a lookup first, then validates and
    ''' recalculates the row according to the current column. It always works on CurrentRow and
    ''' CurrentCell. M_RowIndex is used only to exempt the last grid row from the null-code message.
    ''' </summary>
    Private Sub Datagridupdate1(ByVal M_RowIndex As Double, ByVal MIs_HelpKey As Boolean, ByVal MIsEdit As Boolean)

        ' Nothing is checked or recalculated unless AddMode is at least 1, the grid is editable
        ' and has rows.
        If AddMode < 1 Or DataGridView1.ReadOnly Or DataGridView1.RowCount <= 0 Then Return

        ' Cleared to a single space before any lookup, so a message left by the previous cell does
        ' not stay on screen. Each validating branch clears it again after its query and may then
        ' set an error text. The quantity and money branches only overwrite it on a negative
        ' value.
        txtMessage.Text = " "
        ' The help key fills the current cell from a lookup. Control then falls through to the
        ' column checks below for the same cell. After a help pick in ITEMCODE or REFITEMCODE,
        ' item details load below only when MIsEdit is True.
        If MIs_HelpKey = True Then
            ' Column names are upper-cased before they are compared, so the match does not depend
            ' on how each column name is cased. Only one lookup can open per call, chosen by the
            ' current cell's column. A column not listed here opens nothing and falls straight
            ' through.
            With DataGridView1
                If UCase(.Columns(.CurrentCell.ColumnIndex).Name) = "ACCTCODE" Then
                    ' The value HelpShow returns is written into the cell as it is.
                    ' Val(brancode.Text) turns the branch field into a number, so a blank or
                    ' non-numeric branch is passed as 0. No branch in the second block checks
                    ' ACCTCODE, so this pick is not validated against a table here, and only the
                    ' totals refresh at the end.
                    DataGridView1.CurrentRow.Cells("acctcode").Value = HelpShow("acctcode", Me.Name, "", "acctcode", Val(brancode.Text), "")
                ElseIf UCase(.Columns(.CurrentCell.ColumnIndex).Name) = "REFDATE" Then
                    ' Reset before the dialog, so that a date picked earlier is not written when
                    ' this dialog is closed without a pick.
                    SelectPickDate = False
                    ' ShowDialog is modal, so the code stops here until the date dialog is closed.
                    ' The flag test below then reads SelectPickDate as it stands after the dialog.
                    Dim mPickDate As New ADPickDate
                    With mPickDate
                        .ShowDialog()
                    End With


                    ' Only a True flag writes the cell. With False, the earlier REFDATE value
                    ' stays. There is no REFDATE branch below, so the formatted date is stored
                    ' without further checks.
                    If SelectPickDate = True Then

                        ' The date is stored as yyyyMMdd text, not as a Date.
                        DataGridView1.CurrentRow.Cells("REFDATE").Value = Format(sPickDate, "yyyyMMdd")
                    End If

                ElseIf UCase(.Columns(.CurrentCell.ColumnIndex).Name) = "PROJCODE" Then
                    ' Like ACCTCODE, the project code chosen here has no matching branch in the
                    ' second block and is written without a table check.
                    DataGridView1.CurrentRow.Cells("projcode").Value = HelpShow("projcode", Me.Name, "", "projcode", Val(brancode.Text), "")
                ElseIf UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "LOCACODE" Then
                    ' After this pick, control reaches the LOCACODE branch below in the same call.
                    ' That branch checks the chosen code against the location table and fills
                    ' locadesc.
                    DataGridView1.CurrentRow.Cells("locacode").Value = HelpShow("locacode", Me.Name, "", "locacode", Val(brancode.Text), "")
                ElseIf UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "ITEMCODE" Then
                    ' The F2 handler calls with MIs_HelpKey and MIsEdit both True. An F2 pick here
                    ' therefore goes on to load the item's description, unit, pack figures, rate
                    ' and tax in the ITEMCODE branch below.
                    DataGridView1.CurrentRow.Cells("itemcode").Value = HelpShow("itemcode", Me.Name, "", "itemcode", Val(brancode.Text), "")
                ElseIf UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "REFITEMCODE" Then
                    ' A reference code picked here is matched as text in the REFITEMCODE branch
                    ' below, which also replaces the row's itemcode with the matched item's code.
                    DataGridView1.CurrentRow.Cells("refitemcode").Value = HelpShow("refitemcode", Me.Name, "", "refitemcode", Val(brancode.Text), "")
                ElseIf UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "PKNGUNIT" Then
                    ' Unlike the other calls, this one passes unitcode and unitdesc rather than
                    ' repeating the column name, and it stores what comes back in pkngunit. That
                    ' text later selects the SQM, PCS, SET or BOX conversion in the QTY, QTYC and
                    ' QTYP branches. Any other value matches none of them.
                    DataGridView1.CurrentRow.Cells("pkngunit").Value = HelpShow("unitcode", Me.Name, "", "unitdesc", Val(brancode.Text), "")
                ElseIf UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "PCTRCODE" Then
                    ' No PCTRCODE branch exists below, so this value is kept without a table
                    ' check.
                    DataGridView1.CurrentRow.Cells("PCTRCODE").Value = HelpShow("PCTRCODE", Me.Name, "", "PCTRCODE", Val(brancode.Text), "")

                End If
                ' Returns focus to the grid after the lookup or the date dialog.
                .Focus()
            End With
        End If

        ' At most one branch runs, picked by the current column. The location and item branches
        ' query the database, fill the row and call ShowStock. The quantity and money branches
        ' only recompute the row's derived cells. Columns with no branch change nothing here but
        ' still reach RefrTotal.
        With DataGridView1
            ' Typing "?" in the cell opens the lookup instead of being validated as a code.
            If UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "LOCACODE" Then
                ' Only a cell holding exactly "?" opens the lookup here. Any other text, including
                ' a code just picked by the help key above, goes straight to validation.
                If DataGridView1.CurrentRow.Cells("locacode").Value = "?" Then
                    DataGridView1.CurrentRow.Cells("locacode").Value = HelpShow("locacode", Me.Name, "", "locacode", Val(brancode.Text), "")
                End If
                ' The table name carries the sYearTag suffix. A row counts as active when iscancel
                ' and inactive are null or not above zero.
                mQuery = "Select * from icloca" & sYearTag & " "
                ' brancode is compared as a number taken from the form's branch field, so a
                ' location only passes for the branch currently shown.
                mQuery = mQuery & "where (iscancel is null or iscancel<=0) and brancode=" & Val(brancode.Text) & " "
                ' Cancelled and inactive locations are both excluded. A code that exists but
                ' carries either flag is reported the same way as an unknown one.
                mQuery = mQuery & "and (inactive is null or inactive<=0) "
                ' Val turns the cell into a number. Text that is not numeric becomes 0 and matches
                ' no location.
                mQuery = mQuery & "and locacode=" & Val(DataGridView1.CurrentRow.Cells("locacode").Value) & " "
                Dim mtable As DataTable
                ' getdata is given the connection settings and the query text, and the DataTable
                ' it returns is tested next. Only its first row is read below, and the query names
                ' no order.
                mtable = getdata(dsnCompType, dsnCompStr, mQuery)
                txtMessage.Text = " "

                ' A blank code gives no message. Only a non-blank code that matches nothing is
                ' flagged.
                If mtable.Rows.Count <= 0 Then
                    ' Trim makes a cell holding only spaces count as blank, so it draws no
                    ' message. A flagged code is not cleared from the cell, and the form fields
                    ' and ShowStock below still receive it.
                    If Len(Trim(DataGridView1.CurrentRow.Cells("locacode").Value)) > 0 Then
                        txtMessage.Text = "Invalid Code, please enter a valid one!"
                        ' Selecting the cell marks which one failed. The value in the cell stays
                        ' as typed.
                        .CurrentCell.Selected = True
                        Beep()
                    End If
                Else
                    ' A matched row whose locacode column is null is handled like a failed match,
                    ' except that the last grid row draws no message. locadesc is left untouched
                    ' in that case.
                    If IsDBNull(mtable.Rows(0).Item("locacode")) Then
                        ' The last grid row is exempt from this message.
                        If Len(Trim(DataGridView1.CurrentRow.Cells("locacode").Value)) > 0 And Not M_RowIndex = .Rows.Count - 1 Then
                            txtMessage.Text = "Invalid Code, please enter a valid one!"
                            .CurrentCell.Selected = True
                            Beep()
                        End If
                    Else
                        ' IIf evaluates both of its branches before choosing, and a null locadesc
                        ' becomes an empty string. locadesc is written only on a valid match, so
                        ' an invalid code keeps whatever description the row had before. The item
                        ' branches, by contrast, blank the description first.
                        DataGridView1.CurrentRow.Cells("locadesc").Value = IIf(IsDBNull(mtable.Rows(0).Item("locadesc")), "", mtable.Rows(0).Item("locadesc"))
                    End If
                End If
                ' Reads column index 1 by position, while the other cells are read by name.
                ' Reordering the columns changes what is kept here.
                mlocacode_defa = DataGridView1.Item(1, .CurrentCell.RowIndex).Value
                ' These two fields are set on every pass through this branch, whether or not the
                ' code matched. After an invalid code they hold that code and the description left
                ' in the row.
                mlocadesc_defa = DataGridView1.CurrentRow.Cells("locadesc").Value
                ' The row's codes and description are copied to the form fields. On every branch
                ' that calls ShowStock, they are set just before it.
                locacode.Text = DataGridView1.CurrentRow.Cells("locacode").Value
                itemcode.Text = DataGridView1.CurrentRow.Cells("itemcode").Value
                itemdesc.Text = DataGridView1.CurrentRow.Cells("itemdesc").Value
                ' ShowStock runs even after an invalid-code message, using the three form fields
                ' just copied from the row.
                ShowStock()
            ElseIf UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "H_LOCACODE" Then
                ' The H_LOCACODE column always opens the lookup, with no "?" needed, and writes
                ' the result into the locacode column rather than into H_LOCACODE itself. The rest
                ' of this branch repeats the LOCACODE checks line for line, so a change to one
                ' needs the same change in the other.
                DataGridView1.CurrentRow.Cells("locacode").Value = HelpShow("locacode", Me.Name, "", "locacode", Val(brancode.Text), "")
                mQuery = "Select * from icloca" & sYearTag & " "
                mQuery = mQuery & "where (iscancel is null or iscancel<=0) and brancode=" & Val(brancode.Text) & " "
                mQuery = mQuery & "and (inactive is null or inactive<=0) "
                mQuery = mQuery & "and locacode=" & Val(DataGridView1.CurrentRow.Cells("locacode").Value) & " "
                Dim mtable As DataTable
                mtable = getdata(dsnCompType, dsnCompStr, mQuery)
                txtMessage.Text = " "
                If mtable.Rows.Count <= 0 Then
                    If Len(Trim(DataGridView1.CurrentRow.Cells("locacode").Value)) > 0 Then
                        txtMessage.Text = "Invalid Code, please enter a valid one!"
                        .CurrentCell.Selected = True
                        Beep()
                    End If
                Else
                    If IsDBNull(mtable.Rows(0).Item("locacode")) Then
                        ' M_RowIndex is the row the caller passed, not necessarily CurrentRow. F2
                        ' passes 0, so under F2 this exemption applies only when the grid has a
                        ' single row.
                        If Len(Trim(DataGridView1.CurrentRow.Cells("locacode").Value)) > 0 And Not M_RowIndex = .Rows.Count - 1 Then
                            txtMessage.Text = "Invalid Code, please enter a valid one!"
                            .CurrentCell.Selected = True
                            Beep()
                        End If
                    Else
                        DataGridView1.CurrentRow.Cells("locadesc").Value = IIf(IsDBNull(mtable.Rows(0).Item("locadesc")), "", mtable.Rows(0).Item("locadesc"))
                    End If
                End If

                ' As in the LOCACODE branch, column 1 is read by position here.
                mlocacode_defa = DataGridView1.Item(1, .CurrentCell.RowIndex).Value
                mlocadesc_defa = DataGridView1.CurrentRow.Cells("locadesc").Value
                locacode.Text = DataGridView1.CurrentRow.Cells("locacode").Value
                itemcode.Text = DataGridView1.CurrentRow.Cells("itemcode").Value
                itemdesc.Text = DataGridView1.CurrentRow.Cells("itemdesc").Value
                ShowStock()
            ElseIf UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "ITEMCODE" Then
                ' Item details load only after a "?" lookup or when the caller passes MIsEdit.
                ' Otherwise this branch only recalculates the row.
                If DataGridView1.CurrentRow.Cells("itemcode").Value = "?" Then
                    ' The "?" is replaced by the pick before the query below. Val therefore sees
                    ' the picked code rather than the question mark, which Val would turn into 0.
                    DataGridView1.CurrentRow.Cells("itemcode").Value = HelpShow("itemcode", Me.Name, "", "itemcode", Val(brancode.Text), "")
                    MIsEdit = True
                End If
                ' CellClick passes MIsEdit False and CellEndEdit passes True. Clicking an item
                ' cell therefore only recomputes the row. Finishing an edit of it reloads the
                ' description, unit, pack figures and, where they are blank or zero, the rate and
                ' tax.
                If MIsEdit = True Then
                    mQuery = "Select a.* "
                    mQuery = mQuery & "from icitems" & sYearTag & " a "
                    mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) "
                    mQuery = mQuery & "and (a.inactive is null or a.inactive<=0) "
                    ' The item code is compared as a number, so text such as "12A" is cut to 12 by
                    ' Val and matched as item 12.
                    mQuery = mQuery & "and a.itemcode=" & Val(DataGridView1.CurrentRow.Cells("itemcode").Value) & " "

                    Dim mtable As DataTable
                    ' As with locations, only the first returned row is read.
                    mtable = getdata(dsnCompType, dsnCompStr, mQuery)
                    txtMessage.Text = " "
                    ' Description and reference code are cleared first, so an unknown code leaves
                    ' them blank instead of showing the previous item's.
                    DataGridView1.CurrentRow.Cells("itemdesc").Value = " "
                    DataGridView1.CurrentRow.Cells("refitemcode").Value = ""

                    ' When nothing matches, itemdesc stays the single space written above and
                    ' refitemcode stays empty. The rate, tax and pack form fields keep their
                    ' earlier values for the recalculation below.
                    If mtable.Rows.Count <= 0 Then
                        ' Code 0 or non-numeric text gives no message, because Val of it is not
                        ' above 0.
                        If Val(DataGridView1.CurrentRow.Cells("itemcode").Value) > 0 Then
                            txtMessage.Text = "Invalid Code, please enter a valid one!"
                            .CurrentCell.Selected = True
                            Beep()
                        End If
                    Else
                        ' A match with a null itemcode is treated as no match, but the last grid
                        ' row draws no message. On this path too, itemdesc is a single space and
                        ' refitemcode is empty.
                        If IsDBNull(mtable.Rows(0).Item("itemcode")) Then
                            If Val(DataGridView1.CurrentRow.Cells("itemcode").Value) > 0 And Not M_RowIndex = .Rows.Count - 1 Then
                                txtMessage.Text = "Invalid Code, please enter a valid one!"
                                .CurrentCell.Selected = True
                                Beep()
                            End If
                        Else
                            DataGridView1.CurrentRow.Cells("refitemcode").Value = ""
                            If IsDBNull(mtable.Rows(0).Item("refitemcode")) Then
                            Else
                                ' Trim removes padding from the stored reference code before it is
                                ' shown.
                                DataGridView1.CurrentRow.Cells("refitemcode").Value = Trim(mtable.Rows(0).Item("refitemcode"))
                            End If

                            ' itemdesc is cleared before the table value is copied. A null
                            ' description in the table then leaves the cell empty rather than
                            ' holding the single space set above.
                            DataGridView1.CurrentRow.Cells("itemdesc").Value = ""
                            If IsDBNull(mtable.Rows(0).Item("itemdesc")) Then
                            Else
                                DataGridView1.CurrentRow.Cells("itemdesc").Value = Trim(mtable.Rows(0).Item("itemdesc"))
                            End If
                            ' Null pkngunit, packsize or wtpunit leave the previous values in
                            ' place. The quantity conversion then uses those carried-over figures.
                            If IsDBNull(mtable.Rows(0).Item("pkngunit")) Then
                            Else
                                ' The unit goes both to the row's pkngunit cell, which the
                                ' quantity branches read, and to the pkngunit form field.
                                DataGridView1.CurrentRow.Cells("pkngunit").Value = Trim(mtable.Rows(0).Item("pkngunit"))
                                pkngunit.Text = Trim(mtable.Rows(0).Item("pkngunit"))
                            End If
                            If IsDBNull(mtable.Rows(0).Item("packsize")) Then
                            Else
                                ' Val turns the stored pack size into a number before it is shown.
                                ' A non-numeric value becomes 0.
                                packsize.Text = Val(mtable.Rows(0).Item("packsize"))
                            End If
                            If IsDBNull(mtable.Rows(0).Item("wtpunit")) Then
                            Else
                                wtpunit.Text = Val(mtable.Rows(0).Item("wtpunit"))
                            End If
                            ' Both fall back to 0 when the price list has no row or a null column.
                            ' The checks below then write that 0 only into a rate or tax that is
                            ' already 0 or blank.
                            Dim mstaxpct As Double = 0
                            Dim mcutprice As Double = 0
                            ' The price list is per branch, has no year suffix, and only its first
                            ' row is used. With no row, the rate and tax fall back to 0.
                            mQuery = "select * from icitemrate a "
                            ' Only cancelled price rows are excluded here. There is no inactive
                            ' test as in the item query.
                            mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.brancode=" & Val(brancode.Text) & " "
                            mQuery = mQuery & "and a.itemcode=" & Val(DataGridView1.CurrentRow.Cells("itemcode").Value) & " "
                            Dim dtltax As DataTable
                            ' dtltax holds the price-list result, and its first row supplies
                            ' prprice and staxpct.
                            dtltax = getdata(dsnCompType, dsnCompStr, mQuery)
                            If dtltax.Rows.Count <= 0 Then
                            Else
                                If IsDBNull(dtltax.Rows(0).Item("prprice")) Then
                                Else
                                    ' prprice becomes the row's rate only through the rule below.
                                    ' Example: a row rate of 15 with prprice 12 keeps 15, while a
                                    ' row rate of 0 takes 12.
                                    mcutprice = Val(dtltax.Rows(0).Item("prprice"))
                                End If
                                If IsDBNull(dtltax.Rows(0).Item("staxpct")) Then
                                Else
                                    mstaxpct = Val(dtltax.Rows(0).Item("staxpct"))

                                End If
                            End If
                            ' A non-zero tax rate already on the row is kept. Only a zero or blank
                            ' tax rate is replaced from the price list.
                            If Not IsDBNull(DataGridView1.CurrentRow.Cells("staxpct").Value) And Val(DataGridView1.CurrentRow.Cells("staxpct").Value) <> 0 Then
                            Else
                                ' A zero or blank row tax takes the price list's figure here, or 0
                                ' when the list has none.
                                DataGridView1.CurrentRow.Cells("staxpct").Value = mstaxpct
                            End If
                            ' A non-zero rate already on the row is kept, so picking another item
                            ' does not reprice a line that has a rate.
                            If Not IsDBNull(DataGridView1.CurrentRow.Cells("rate").Value) And Val(DataGridView1.CurrentRow.Cells("rate").Value) <> 0 Then
                            Else
                                DataGridView1.CurrentRow.Cells("rate").Value = mcutprice
                            End If
                        End If
                    End If

                End If
                ' This chain must run in this order, because each step reads the cell written just
                ' before it. Example: qty 10 and rate 12.5 give amount 125.00. discpct 3 gives
                ' 3.75, rounded to a whole 4. staxpct 17 applies to 125 - 4 = 121, giving 20.57.
                ' netamnt is then 125 - 4 + 20.57 = 141.57.
                DataGridView1.CurrentRow.Cells("amount").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("qty").Value) * Val(DataGridView1.CurrentRow.Cells("rate").Value), 2)
                ' Math.Round with no mode rounds a midpoint to the even neighbour, so a discount
                ' of 2.5 becomes 2 and 3.5 becomes 4.
                DataGridView1.CurrentRow.Cells("discamnt").Value = Math.Round((Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("discpct").Value), 100)), 0)
                ' The tax base is amount less the whole-unit discount, so the discount reduces the
                ' tax. Calc_Divide turns the tax percentage into a fraction, while the discount
                ' line and invdisca use calcDiv for the same step.
                DataGridView1.CurrentRow.Cells("staxamnt").Value = Math.Round(((Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value)) * Calc_Divide(Val(DataGridView1.CurrentRow.Cells("staxpct").Value), 100)), 2)
                ' netamnt is amount minus discount plus tax. invdisca is computed after it and is
                ' not subtracted here, so the invoice discount stays a separate figure on the row.
                DataGridView1.CurrentRow.Cells("netamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value) + Val(DataGridView1.CurrentRow.Cells("staxamnt").Value), 2)

                ' The invoice discount is taken on the gross amount, not on the amount after the
                ' line discount. Here it is rounded to whole units. The QTY, QTYC, QTYP, RATE,
                ' DISCPCT, DISCAMNT, STAXPCT and STAXAMNT branches round it to 2 places. With
                ' invdiscp 2 on 125.00, this gives 2 here and 2.50 there.
                DataGridView1.CurrentRow.Cells("invdisca").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("invdiscp").Value), 100), 0)
                locacode.Text = DataGridView1.CurrentRow.Cells("locacode").Value
                itemcode.Text = DataGridView1.CurrentRow.Cells("itemcode").Value
                itemdesc.Text = DataGridView1.CurrentRow.Cells("itemdesc").Value
                ' ShowStock sees the form fields copied from the row after the item lookup, so the
                ' newly loaded code and description are the ones passed on.
                ShowStock()
            ElseIf UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "H_ITEMCODE" Then
                ' H_ITEMCODE forces MIsEdit, so the lookup result is always loaded.
                DataGridView1.CurrentRow.Cells("itemcode").Value = HelpShow("itemcode", Me.Name, "", "itemcode", Val(brancode.Text), "")
                ' With MIsEdit forced True, the If just below is always entered, whatever the
                ' caller passed.
                MIsEdit = True
                If MIsEdit = True Then
                    ' The item query and the loading steps that follow repeat the ITEMCODE branch,
                    ' so the two must be changed together.
                    mQuery = "Select a.* "
                    mQuery = mQuery & "from icitems" & sYearTag & " a "
                    mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) "
                    mQuery = mQuery & "and (a.inactive is null or a.inactive<=0) "
                    mQuery = mQuery & "and a.itemcode=" & Val(DataGridView1.CurrentRow.Cells("itemcode").Value) & " "
                    Dim mtable As DataTable
                    mtable = getdata(dsnCompType, dsnCompStr, mQuery)
                    txtMessage.Text = " "
                    DataGridView1.CurrentRow.Cells("itemdesc").Value = " "
                    DataGridView1.CurrentRow.Cells("refitemcode").Value = ""

                    If mtable.Rows.Count <= 0 Then
                        If Val(DataGridView1.CurrentRow.Cells("itemcode").Value) > 0 Then
                            txtMessage.Text = "Invalid Code, please enter a valid one!"
                            .CurrentCell.Selected = True
                            Beep()
                        End If
                    Else
                        If IsDBNull(mtable.Rows(0).Item("itemcode")) Then
                            If Val(DataGridView1.CurrentRow.Cells("itemcode").Value) > 0 And Not M_RowIndex = .Rows.Count - 1 Then
                                txtMessage.Text = "Invalid Code, please enter a valid one!"
                                .CurrentCell.Selected = True
                                Beep()
                            End If
                        Else
                            DataGridView1.CurrentRow.Cells("refitemcode").Value = ""
                            If IsDBNull(mtable.Rows(0).Item("refitemcode")) Then
                            Else
                                DataGridView1.CurrentRow.Cells("refitemcode").Value = Trim(mtable.Rows(0).Item("refitemcode"))
                            End If
                            DataGridView1.CurrentRow.Cells("itemdesc").Value = ""
                            If IsDBNull(mtable.Rows(0).Item("itemdesc")) Then
                            Else
                                DataGridView1.CurrentRow.Cells("itemdesc").Value = Trim(mtable.Rows(0).Item("itemdesc"))
                            End If
                            If IsDBNull(mtable.Rows(0).Item("pkngunit")) Then
                            Else
                                DataGridView1.CurrentRow.Cells("pkngunit").Value = Trim(mtable.Rows(0).Item("pkngunit"))
                                pkngunit.Text = Trim(mtable.Rows(0).Item("pkngunit"))
                            End If
                            If IsDBNull(mtable.Rows(0).Item("packsize")) Then
                            Else
                                packsize.Text = Val(mtable.Rows(0).Item("packsize"))
                            End If
                            If IsDBNull(mtable.Rows(0).Item("wtpunit")) Then
                            Else
                                wtpunit.Text = Val(mtable.Rows(0).Item("wtpunit"))
                            End If
                            Dim mstaxpct As Double = 0
                            Dim mcutprice As Double = 0
                            mQuery = "select * from icitemrate a "
                            mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.brancode=" & Val(brancode.Text) & " "
                            mQuery = mQuery & "and a.itemcode=" & Val(DataGridView1.CurrentRow.Cells("itemcode").Value) & " "
                            Dim dtltax As DataTable
                            dtltax = getdata(dsnCompType, dsnCompStr, mQuery)
                            If dtltax.Rows.Count <= 0 Then
                            Else
                                If IsDBNull(dtltax.Rows(0).Item("prprice")) Then
                                Else
                                    mcutprice = Val(dtltax.Rows(0).Item("prprice"))
                                End If
                                If IsDBNull(dtltax.Rows(0).Item("staxpct")) Then
                                Else
                                    mstaxpct = Val(dtltax.Rows(0).Item("staxpct"))
                                End If
                            End If
                            If Not IsDBNull(DataGridView1.CurrentRow.Cells("staxpct").Value) And Val(DataGridView1.CurrentRow.Cells("staxpct").Value) <> 0 Then
                            Else
                                DataGridView1.CurrentRow.Cells("staxpct").Value = mstaxpct
                            End If
                            If Not IsDBNull(DataGridView1.CurrentRow.Cells("rate").Value) And Val(DataGridView1.CurrentRow.Cells("rate").Value) <> 0 Then
                            Else
                                DataGridView1.CurrentRow.Cells("rate").Value = mcutprice
                            End If
                        End If
                    End If

                End If
                ' The same recalculation chain as in ITEMCODE runs after the load, even when the
                ' lookup returned a code that matched nothing.
                DataGridView1.CurrentRow.Cells("amount").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("qty").Value) * Val(DataGridView1.CurrentRow.Cells("rate").Value), 2)
                DataGridView1.CurrentRow.Cells("discamnt").Value = Math.Round((Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("discpct").Value), 100)), 0)
                DataGridView1.CurrentRow.Cells("staxamnt").Value = Math.Round(((Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value)) * Calc_Divide(Val(DataGridView1.CurrentRow.Cells("staxpct").Value), 100)), 2)
                DataGridView1.CurrentRow.Cells("netamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value) + Val(DataGridView1.CurrentRow.Cells("staxamnt").Value), 2)

                ' Here too the invoice discount is rounded to whole units, as in the other lookup
                ' branches.
                DataGridView1.CurrentRow.Cells("invdisca").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("invdiscp").Value), 100), 0)
                locacode.Text = DataGridView1.CurrentRow.Cells("locacode").Value
                itemcode.Text = DataGridView1.CurrentRow.Cells("itemcode").Value
                itemdesc.Text = DataGridView1.CurrentRow.Cells("itemdesc").Value
                ShowStock()
            ElseIf UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "REFITEMCODE" Then
                ' Typing "?" in the reference column opens the reference lookup and then forces
                ' the load below, as in the ITEMCODE branch.
                If DataGridView1.CurrentRow.Cells("refitemcode").Value = "?" Then
                    DataGridView1.CurrentRow.Cells("refitemcode").Value = HelpShow("refitemcode", Me.Name, "", "refitemcode", Val(brancode.Text), "")
                    MIsEdit = True
                End If
                ' Without the help key or "?", only the end of an edit loads the item. A CellClick
                ' on this column passes False and just recomputes the row.
                If MIsEdit = True Then
                    mQuery = "Select a.* "
                    mQuery = mQuery & "from icitems" & sYearTag & " a "
                    mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) "
                    mQuery = mQuery & "and (a.inactive is null or a.inactive<=0) "
                    ' Doubling single quotes keeps the reference code inside one quoted SQL
                    ' string. This lookup matches on text, while item codes are matched as
                    ' numbers.
                    mQuery = mQuery & "and a.refitemcode='" & Replace(Trim(DataGridView1.CurrentRow.Cells("refitemcode").Value), "'", "''") & "' "
                    Dim mtable As DataTable
                    ' Only the first matching row is read, so a reference code shared by several
                    ' items resolves to whichever row the query returns first.
                    mtable = getdata(dsnCompType, dsnCompStr, mQuery)
                    txtMessage.Text = " "
                    DataGridView1.CurrentRow.Cells("itemdesc").Value = " "
                    ' Item code is cleared first. If nothing matches it stays blank, and the price
                    ' lookup below then runs with item code 0.
                    DataGridView1.CurrentRow.Cells("itemcode").Value = ""

                    ' On no match, itemcode stays empty and itemdesc holds a single space. The
                    ' recalculation below still runs with the row's old rate and tax, and the form
                    ' fields take the empty itemcode before ShowStock.
                    If mtable.Rows.Count <= 0 Then
                        ' A blank reference code gives no message.
                        If Len(Trim(DataGridView1.CurrentRow.Cells("refitemcode").Value)) > 0 Then
                            txtMessage.Text = "Invalid Code, please enter a valid one!"
                            .CurrentCell.Selected = True
                            Beep()
                        End If
                    Else
                        ' A match whose refitemcode is null is handled like no match, with the
                        ' last grid row exempt from the message.
                        If IsDBNull(mtable.Rows(0).Item("refitemcode")) Then
                            If Len(Trim(DataGridView1.CurrentRow.Cells("refitemcode").Value)) > 0 And Not M_RowIndex = .Rows.Count - 1 Then
                                txtMessage.Text = "Invalid Code, please enter a valid one!"
                                .CurrentCell.Selected = True
                                Beep()
                            End If
                        Else

                            DataGridView1.CurrentRow.Cells("itemcode").Value = ""
                            If IsDBNull(mtable.Rows(0).Item("itemcode")) Then
                            Else
                                ' The matched item's code replaces whatever itemcode the row had,
                                ' stored as trimmed text, so this branch can change the row's
                                ' item.
                                DataGridView1.CurrentRow.Cells("itemcode").Value = Trim(mtable.Rows(0).Item("itemcode"))
                            End If
                            DataGridView1.CurrentRow.Cells("itemdesc").Value = ""
                            If IsDBNull(mtable.Rows(0).Item("itemdesc")) Then
                            Else
                                DataGridView1.CurrentRow.Cells("itemdesc").Value = Trim(mtable.Rows(0).Item("itemdesc"))
                            End If
                            If IsDBNull(mtable.Rows(0).Item("pkngunit")) Then
                            Else
                                DataGridView1.CurrentRow.Cells("pkngunit").Value = Trim(mtable.Rows(0).Item("pkngunit"))
                                pkngunit.Text = Trim(mtable.Rows(0).Item("pkngunit"))
                            End If
                            If IsDBNull(mtable.Rows(0).Item("packsize")) Then
                            Else
                                packsize.Text = Val(mtable.Rows(0).Item("packsize"))
                            End If
                            If IsDBNull(mtable.Rows(0).Item("wtpunit")) Then
                            Else
                                wtpunit.Text = Val(mtable.Rows(0).Item("wtpunit"))
                            End If
                            Dim mstaxpct As Double = 0
                            Dim mcutprice As Double = 0
                            mQuery = "select * from icitemrate a "
                            mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.brancode=" & Val(brancode.Text) & " "
                            ' The price uses the item code just taken from the matched reference
                            ' code.
                            mQuery = mQuery & "and a.itemcode=" & Val(DataGridView1.CurrentRow.Cells("itemcode").Value) & " "
                            Dim dtltax As DataTable
                            dtltax = getdata(dsnCompType, dsnCompStr, mQuery)
                            If dtltax.Rows.Count <= 0 Then
                            Else
                                If IsDBNull(dtltax.Rows(0).Item("prprice")) Then
                                Else
                                    mcutprice = Val(dtltax.Rows(0).Item("prprice"))
                                End If
                                If IsDBNull(dtltax.Rows(0).Item("staxpct")) Then
                                Else
                                    mstaxpct = Val(dtltax.Rows(0).Item("staxpct"))
                                End If
                            End If
                            ' Rate and tax follow the same keep-if-non-zero rule as in the item
                            ' branches, using the price-list row for the item code just found.
                            If Not IsDBNull(DataGridView1.CurrentRow.Cells("staxpct").Value) And Val(DataGridView1.CurrentRow.Cells("staxpct").Value) <> 0 Then
                            Else
                                DataGridView1.CurrentRow.Cells("staxpct").Value = mstaxpct
                            End If
                            If Not IsDBNull(DataGridView1.CurrentRow.Cells("rate").Value) And Val(DataGridView1.CurrentRow.Cells("rate").Value) <> 0 Then
                            Else
                                DataGridView1.CurrentRow.Cells("rate").Value = mcutprice
                            End If
                        End If
                    End If

                End If
                ' amount is recomputed from qty and the possibly new rate, and the rest of the
                ' chain follows in the same order as in the ITEMCODE branch.
                DataGridView1.CurrentRow.Cells("amount").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("qty").Value) * Val(DataGridView1.CurrentRow.Cells("rate").Value), 2)
                DataGridView1.CurrentRow.Cells("discamnt").Value = Math.Round((Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("discpct").Value), 100)), 0)
                DataGridView1.CurrentRow.Cells("staxamnt").Value = Math.Round(((Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value)) * Calc_Divide(Val(DataGridView1.CurrentRow.Cells("staxpct").Value), 100)), 2)
                DataGridView1.CurrentRow.Cells("netamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value) + Val(DataGridView1.CurrentRow.Cells("staxamnt").Value), 2)

                DataGridView1.CurrentRow.Cells("invdisca").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("invdiscp").Value), 100), 0)
                locacode.Text = DataGridView1.CurrentRow.Cells("locacode").Value
                itemcode.Text = DataGridView1.CurrentRow.Cells("itemcode").Value
                itemdesc.Text = DataGridView1.CurrentRow.Cells("itemdesc").Value
                ShowStock()

            ElseIf UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "H_REFITEMCODE" Then
                ' H_REFITEMCODE always opens the lookup and forces MIsEdit, so the match is always
                ' loaded.
                DataGridView1.CurrentRow.Cells("refitemcode").Value = HelpShow("refitemcode", Me.Name, "", "refitemcode", Val(brancode.Text), "")
                ' MIsEdit is forced True, so the If below is always entered and the picked
                ' reference code is matched and loaded.
                MIsEdit = True

                If MIsEdit = True Then
                    mQuery = "Select a.* "
                    mQuery = mQuery & "from icitems" & sYearTag & " a "
                    mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) "
                    mQuery = mQuery & "and (a.inactive is null or a.inactive<=0) "
                    ' The picked reference code is trimmed and has its single quotes doubled
                    ' before it is matched as text, as in the REFITEMCODE branch.
                    mQuery = mQuery & "and a.refitemcode='" & Replace(Trim(DataGridView1.CurrentRow.Cells("refitemcode").Value), "'", "''") & "' "
                    Dim mtable As DataTable
                    mtable = getdata(dsnCompType, dsnCompStr, mQuery)

                    txtMessage.Text = " "
                    DataGridView1.CurrentRow.Cells("itemdesc").Value = " "
                    ' itemcode is cleared before the result is read, so a reference code with no
                    ' match leaves the row with no item code.
                    DataGridView1.CurrentRow.Cells("itemcode").Value = ""

                    If mtable.Rows.Count <= 0 Then
                        If Len(Trim(DataGridView1.CurrentRow.Cells("refitemcode").Value)) > 0 Then
                            txtMessage.Text = "Invalid Code, please enter a valid one!"
                            .CurrentCell.Selected = True
                            Beep()
                        End If
                    Else

                        If IsDBNull(mtable.Rows(0).Item("refitemcode")) Then
                            If Len(Trim(DataGridView1.CurrentRow.Cells("refitemcode").Value)) > 0 And Not M_RowIndex = .Rows.Count - 1 Then
                                txtMessage.Text = "Invalid Code, please enter a valid one!"
                                .CurrentCell.Selected = True
                                Beep()
                            End If
                        Else

                            DataGridView1.CurrentRow.Cells("itemcode").Value = ""
                            If IsDBNull(mtable.Rows(0).Item("itemcode")) Then
                            Else
                                DataGridView1.CurrentRow.Cells("itemcode").Value = Trim(mtable.Rows(0).Item("itemcode"))
                            End If

                            DataGridView1.CurrentRow.Cells("itemdesc").Value = ""
                            If IsDBNull(mtable.Rows(0).Item("itemdesc")) Then
                            Else
                                DataGridView1.CurrentRow.Cells("itemdesc").Value = Trim(mtable.Rows(0).Item("itemdesc"))
                            End If
                            If IsDBNull(mtable.Rows(0).Item("pkngunit")) Then
                            Else
                                DataGridView1.CurrentRow.Cells("pkngunit").Value = Trim(mtable.Rows(0).Item("pkngunit"))
                                pkngunit.Text = Trim(mtable.Rows(0).Item("pkngunit"))
                            End If
                            If IsDBNull(mtable.Rows(0).Item("packsize")) Then
                            Else
                                packsize.Text = Val(mtable.Rows(0).Item("packsize"))
                            End If
                            If IsDBNull(mtable.Rows(0).Item("wtpunit")) Then
                            Else
                                wtpunit.Text = Val(mtable.Rows(0).Item("wtpunit"))
                            End If
                            Dim mstaxpct As Double = 0
                            Dim mcutprice As Double = 0
                            mQuery = "select * from icitemrate a "
                            mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.brancode=" & Val(brancode.Text) & " "
                            ' The price lookup uses the item code taken from the matched reference
                            ' code. When that column is null, the cell stays empty and Val gives 0
                            ' here.
                            mQuery = mQuery & "and a.itemcode=" & Val(DataGridView1.CurrentRow.Cells("itemcode").Value) & " "
                            Dim dtltax As DataTable
                            dtltax = getdata(dsnCompType, dsnCompStr, mQuery)
                            If dtltax.Rows.Count <= 0 Then
                            Else
                                If IsDBNull(dtltax.Rows(0).Item("prprice")) Then
                                Else
                                    mcutprice = Val(dtltax.Rows(0).Item("prprice"))
                                End If
                                If IsDBNull(dtltax.Rows(0).Item("staxpct")) Then
                                Else
                                    mstaxpct = Val(dtltax.Rows(0).Item("staxpct"))
                                End If
                            End If
                            If Not IsDBNull(DataGridView1.CurrentRow.Cells("staxpct").Value) And Val(DataGridView1.CurrentRow.Cells("staxpct").Value) <> 0 Then
                            Else
                                DataGridView1.CurrentRow.Cells("staxpct").Value = mstaxpct
                            End If
                            If Not IsDBNull(DataGridView1.CurrentRow.Cells("rate").Value) And Val(DataGridView1.CurrentRow.Cells("rate").Value) <> 0 Then
                            Else
                                DataGridView1.CurrentRow.Cells("rate").Value = mcutprice
                            End If
                        End If

                    End If
                End If
                ' From here on, the row is recomputed exactly as in the other lookup branches.
                DataGridView1.CurrentRow.Cells("amount").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("qty").Value) * Val(DataGridView1.CurrentRow.Cells("rate").Value), 2)
                DataGridView1.CurrentRow.Cells("discamnt").Value = Math.Round((Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("discpct").Value), 100)), 0)
                DataGridView1.CurrentRow.Cells("staxamnt").Value = Math.Round(((Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value)) * Calc_Divide(Val(DataGridView1.CurrentRow.Cells("staxpct").Value), 100)), 2)
                DataGridView1.CurrentRow.Cells("netamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value) + Val(DataGridView1.CurrentRow.Cells("staxamnt").Value), 2)

                DataGridView1.CurrentRow.Cells("invdisca").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("invdiscp").Value), 100), 0)
                locacode.Text = DataGridView1.CurrentRow.Cells("locacode").Value
                itemcode.Text = DataGridView1.CurrentRow.Cells("itemcode").Value
                itemdesc.Text = DataGridView1.CurrentRow.Cells("itemdesc").Value
                ShowStock()

            ElseIf UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "QTY" Then
                Dim mPackUnit As String
                ' mAnyQty holds the typed total as a Decimal. The pack split below works in
                ' Decimal, and only the final figures are cast to Integer.
                Dim mAnyQty As Decimal

                ' A negative quantity leaves the sub before the row recalculation and before
                ' RefrTotal, so the row and the totals keep their earlier figures.
                If Val(DataGridView1.CurrentRow.Cells("qty").Value) < 0 Then
                    ' The negative value stays in the qty cell. Only the message, the cell
                    ' selection and the beep report it.
                    txtMessage.Text = "Negative Quantity is not allowed!"
                    .CurrentCell.Selected = True
                    Beep()
                    ' Leaving here means qtyc, qtyp, the money cells and the totals all keep their
                    ' figures from before this edit.
                    Exit Sub
                Else

                    ' Convert the typed total into whole packs (qtyc) and a remainder (qtyp).
                    ' packsize and wtpunit come from the form fields last filled by an item
                    ' lookup, not from this row's item.
                    mPackUnit = Trim(DataGridView1.CurrentRow.Cells("pkngunit").Value)
                    ' mAnyQty is the total the user typed, in the unit named by pkngunit.
                    mAnyQty = Val(DataGridView1.CurrentRow.Cells("QTY").Value)


                    Dim mPackSize As Decimal = 0
                    Dim mWtPUnit As Decimal = 0
                    mPackSize = Val(packsize.Text)
                    ' Both come from form fields, and blank fields give 0 through Val.
                    mWtPUnit = Val(wtpunit.Text)

                    Dim mQtyp As Decimal = 0
                    Dim mQtyc As Decimal = 0
                    Dim mQty As Decimal = 0
                    Dim mWeght As Decimal = 0
                    ' mWeght is wtpunit per single piece: 1.44 per pack of 10 gives 0.144.
                    mWeght = calcDiv(mWtPUnit, mPackSize)
                    ' UCase makes the unit match whatever its case in the row, so "sqm" and "SQM"
                    ' take the same path.
                    Select Case UCase(mPackUnit)
                        ' SQM example: qty 25, wtpunit 1.44, packsize 10 gives 25/1.44 = 17.361,
                        ' so 17 packs, and 0.361 * 10 = 3.61 for the remainder before the Integer
                        ' step below.
                        Case "SQM"
                            mQty = mAnyQty
                            ' The quotient is rounded to 3 places before splitting, which limits
                            ' the remainder's precision: 25 / 1.44 = 17.3611 becomes 17.361.
                            mQtyc = Math.Round(calcDiv(mQty, mWtPUnit), 3)
                            ' Subtracting Int keeps only the fraction of a pack, here 17.361 - 17
                            ' = 0.361.
                            mQtyp = mQtyc - Int(mQtyc)
                            mQtyp = Math.Round(mQtyp * mPackSize, 3)
                            ' Int drops the fraction only after it has been used for the
                            ' remainder. For these non-negative values it keeps the whole packs,
                            ' 17.
                            mQtyc = Int(mQtyc)
                        ' PCS and SET put the whole quantity in qtyp and zero in qtyc. Any other
                        ' unit, including a blank one, leaves both at 0, so qtyc and qtyp are
                        ' cleared.
                        Case "PCS"
                            mQty = 0
                            mQtyc = 0
                            mQtyp = mAnyQty
                        Case "SET"
                            mQty = 0
                            mQtyc = 0
                            mQtyp = mAnyQty
                        ' BOX divides by packsize, so mQtyc is whole boxes and mQtyp the pieces
                        ' left over: 30 in boxes of 12 gives 2 boxes and 6 pieces.
                        Case "BOX"
                            mQty = 0
                            ' Rounding to 3 places first can shift the remainder. 25 in boxes of
                            ' 12 gives 2.083, then 0.083 * 12 = 0.996, which the Integer step
                            ' below stores as 1 piece alongside 2 boxes.
                            mQtyc = Math.Round(calcDiv(mAnyQty, mPackSize), 3)
                            mQtyp = mQtyc - Int(mQtyc)
                            mQtyp = Math.Round(mQtyp * mPackSize, 3)
                            mQtyc = Int(mQtyc)
                    End Select


                    ' Assigning a Decimal to Integer rounds to the nearest whole number, with ties
                    ' going to even. The 3.61 remainder above is stored as 4.
                    Dim VQtyc, vQtyp As Integer

                    VQtyc = mQtyc
                    vQtyp = mQtyp
                    ' Only qtyc and qtyp are written from the split. The typed qty itself stays as
                    ' entered and drives amount below.
                    DataGridView1.CurrentRow.Cells("qtyc").Value = VQtyc
                    DataGridView1.CurrentRow.Cells("qtyp").Value = vQtyp
                    ' amount uses qty as typed, not the pack counts, so the rounding of qtyp never
                    ' changes the price.
                    DataGridView1.CurrentRow.Cells("amount").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("qty").Value) * Val(DataGridView1.CurrentRow.Cells("rate").Value), 2)
                    DataGridView1.CurrentRow.Cells("discamnt").Value = Math.Round((Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("discpct").Value), 100)), 0)
                    DataGridView1.CurrentRow.Cells("staxamnt").Value = Math.Round(((Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value)) * Calc_Divide(Val(DataGridView1.CurrentRow.Cells("staxpct").Value), 100)), 2)
                    DataGridView1.CurrentRow.Cells("netamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value) + Val(DataGridView1.CurrentRow.Cells("staxamnt").Value), 2)

                    DataGridView1.CurrentRow.Cells("invdisca").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("invdiscp").Value), 100), 2)

                End If
            ElseIf UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "QTYC" Then

                Dim mPackUnit As String
                ' The unit is read from the row, while pack size and weight come from the form
                ' fields.
                mPackUnit = Trim(DataGridView1.CurrentRow.Cells("pkngunit").Value)
                Dim mQtyc, mQty, mQtyp As Decimal
                mQty = Val(DataGridView1.CurrentRow.Cells("QTY").Value)
                mQtyc = Val(DataGridView1.CurrentRow.Cells("QTYC").Value)
                ' A negative qtyc or qtyp is not rejected here and goes into qty unchanged. Only
                ' the QTY and RATE branches stop on a negative value.
                mQtyp = Val(DataGridView1.CurrentRow.Cells("QTYP").Value)

                Dim mPackSize As Decimal = 0
                Dim mWtPUnit As Decimal = 0
                ' A blank or non-numeric packsize gives 0, so PCS, SET and BOX then reduce to qty
                ' = qtyp.
                mPackSize = Val(packsize.Text)
                mWtPUnit = Val(wtpunit.Text)
                Dim mWeght As Decimal = 0
                ' mWeght is used only by the SQM formula in this branch.
                mWeght = calcDiv(mWtPUnit, mPackSize)
                ' Rebuild qty from packs and remainder, the reverse of the QTY branch. SQM
                ' example: qtyc 17, qtyp 4, wtpunit 1.44, packsize 10 gives 17 * 1.44 + 4 * 0.144
                ' = 25.056.
                Select Case UCase(mPackUnit)
                    Case "SQM"

                        mQty = (mQtyc * mWtPUnit) + (mQtyp * mWeght)
                    ' PCS, SET and BOX all use qtyc * packsize + qtyp. For example, 2 packs of 10
                    ' plus 3 gives 23. For any other unit mQty keeps the QTY value read above, so
                    ' qty is rewritten unchanged.
                    Case "PCS"
                        mQty = Val(mQtyc) * mPackSize
                        mQty = mQty + mQtyp
                    Case "SET"
                        mQty = Val(mQtyc) * mPackSize
                        mQty = mQty + mQtyp
                    Case "BOX"
                        mQty = Val(mQtyc) * mPackSize
                        ' The figures are not normalised: qtyc 2 and qtyp 15 with packsize 10 give
                        ' qty 35, and qtyc and qtyp stay 2 and 15.
                        mQty = mQty + mQtyp
                End Select

                ' The rebuilt qty is written before amount, because amount reads the qty cell.
                DataGridView1.CurrentRow.Cells("QTY").Value = mQty
                ' amount and the rest of the chain now follow the rebuilt qty, so editing a pack
                ' count reprices the line.
                DataGridView1.CurrentRow.Cells("amount").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("qty").Value) * Val(DataGridView1.CurrentRow.Cells("rate").Value), 2)
                DataGridView1.CurrentRow.Cells("discamnt").Value = Math.Round((Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("discpct").Value), 100)), 0)
                DataGridView1.CurrentRow.Cells("staxamnt").Value = Math.Round(((Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value)) * Calc_Divide(Val(DataGridView1.CurrentRow.Cells("staxpct").Value), 100)), 2)
                DataGridView1.CurrentRow.Cells("netamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value) + Val(DataGridView1.CurrentRow.Cells("staxamnt").Value), 2)

                DataGridView1.CurrentRow.Cells("invdisca").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("invdiscp").Value), 100), 2)
            ElseIf UCase(DataGridView1.Columns(.CurrentCell.ColumnIndex).Name) = "QTYP" Then
                ' This branch repeats the QTYC branch step for step, because qty is rebuilt from
                ' both pack cells whichever one changed.
                Dim mPackUnit As String
                mPackUnit = Trim(DataGridView1.CurrentRow.Cells("pkngunit").Value)
                Dim mQtyc, mQty, mQtyp As Decimal
                mQty = Val(DataGridView1.CurrentRow.Cells("QTY").Value)
                mQtyc = Val(DataGridView1.CurrentRow.Cells("QTYC").Value)
                mQtyp = Val(DataGridView1.CurrentRow.Cells("QTYP").Value)

                Dim mPackSize As Decimal = 0
                Dim mWtPUnit As Decimal = 0
                mPackSize = Val(packsize.Text)
                mWtPUnit = Val(wtpunit.Text)
                Dim mWeght As Decimal = 0
                mWeght = calcDiv(mWtPUnit, mPackSize)
                Select Case UCase(mPackUnit)
                    Case "SQM"
                        ' Example with SQM, wtpunit 1.44 and packsize 10: editing qtyp from 4 to 6
                        ' changes qty from 25.056 to 17 * 1.44 + 6 * 0.144 = 25.344.
                        mQty = (mQtyc * mWtPUnit) + (mQtyp * mWeght)
                    Case "PCS"
                        mQty = Val(mQtyc) * mPackSize
                        mQty = mQty + mQtyp
                    Case "SET"
                        mQty = Val(mQtyc) * mPackSize
                        mQty = mQty + mQtyp
                    Case "BOX"
                        mQty = Val(mQtyc) * mPackSize
                        mQty = mQty + mQtyp
                End Select

                ' This overwrites any qty typed earlier, so the pack figures, not the earlier
                ' total, now set the line's quantity.
                DataGridView1.CurrentRow.Cells("QTY").Value = mQty
                DataGridView1.CurrentRow.Cells("amount").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("qty").Value) * Val(DataGridView1.CurrentRow.Cells("rate").Value), 2)
                DataGridView1.CurrentRow.Cells("discamnt").Value = Math.Round((Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("discpct").Value), 100)), 0)
                DataGridView1.CurrentRow.Cells("staxamnt").Value = Math.Round(((Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value)) * Calc_Divide(Val(DataGridView1.CurrentRow.Cells("staxpct").Value), 100)), 2)
                DataGridView1.CurrentRow.Cells("netamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value) + Val(DataGridView1.CurrentRow.Cells("staxamnt").Value), 2)

                DataGridView1.CurrentRow.Cells("invdisca").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("invdiscp").Value), 100), 2)
            ElseIf DataGridView1.Columns(.CurrentCell.ColumnIndex).Name.ToUpper = "RATE" Then

                ' A negative rate leaves the sub before the row recalculation and before
                ' RefrTotal.
                If Val(DataGridView1.CurrentRow.Cells("rate").Value) < 0 Then
                    ' The negative rate stays in the cell, while amount and the other money cells
                    ' keep the figures from the last accepted rate.
                    txtMessage.Text = "Negative Rate is not allowed!"
                    .CurrentCell.Selected = True
                    Beep()
                    Exit Sub
                Else

                    ' An accepted rate reprices the whole row: amount, then discount, tax, net and
                    ' invoice discount, each read from the cell written just before it.
                    DataGridView1.CurrentRow.Cells("amount").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("qty").Value) * Val(DataGridView1.CurrentRow.Cells("rate").Value), 2)
                    DataGridView1.CurrentRow.Cells("discamnt").Value = Math.Round((Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("discpct").Value), 100)), 0)
                    DataGridView1.CurrentRow.Cells("staxamnt").Value = Math.Round(((Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value)) * Calc_Divide(Val(DataGridView1.CurrentRow.Cells("staxpct").Value), 100)), 2)
                    DataGridView1.CurrentRow.Cells("netamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value) + Val(DataGridView1.CurrentRow.Cells("staxamnt").Value), 2)

                    DataGridView1.CurrentRow.Cells("invdisca").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("invdiscp").Value), 100), 2)
                End If
            ElseIf DataGridView1.Columns(.CurrentCell.ColumnIndex).Name.ToUpper = "AMOUNT" Then

            ElseIf DataGridView1.Columns(.CurrentCell.ColumnIndex).Name.ToUpper = "DISCPCT" Then
                ' A changed discount percentage replaces any discount amount typed earlier.
                DataGridView1.CurrentRow.Cells("discamnt").Value = Math.Round((Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("discpct").Value), 100)), 0)
                ' Tax is recomputed on the new base, amount less the new discount.
                DataGridView1.CurrentRow.Cells("staxamnt").Value = Math.Round(((Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value)) * Calc_Divide(Val(DataGridView1.CurrentRow.Cells("staxpct").Value), 100)), 2)
                DataGridView1.CurrentRow.Cells("netamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value) + Val(DataGridView1.CurrentRow.Cells("staxamnt").Value), 2)

                ' invdisca depends only on amount and invdiscp, so here it changes only through
                ' its 2-place rounding.
                DataGridView1.CurrentRow.Cells("invdisca").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("invdiscp").Value), 100), 2)
            ElseIf DataGridView1.Columns(.CurrentCell.ColumnIndex).Name.ToUpper = "DISCAMNT" Then


                ' A discount amount typed by hand is kept. discpct is not recalculated from it.
                DataGridView1.CurrentRow.Cells("staxamnt").Value = Math.Round(((Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value)) * Calc_Divide(Val(DataGridView1.CurrentRow.Cells("staxpct").Value), 100)), 2)
                ' A hand-typed discount flows into the tax and net, and it may no longer match
                ' discpct. Example: amount 125 with a typed discamnt of 10 and staxpct 17 gives
                ' tax 19.55 and net 134.55.
                DataGridView1.CurrentRow.Cells("netamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value) + Val(DataGridView1.CurrentRow.Cells("staxamnt").Value), 2)

                DataGridView1.CurrentRow.Cells("invdisca").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("invdiscp").Value), 100), 2)
            ElseIf DataGridView1.Columns(.CurrentCell.ColumnIndex).Name.ToUpper = "STAXPCT" Then
                ' A new tax rate is applied to amount less the current discamnt, which is not
                ' recomputed, so a hand-typed discount stays in force. Example: amount 125,
                ' discamnt 4 and staxpct 16 give 121 * 0.16 = 19.36.
                DataGridView1.CurrentRow.Cells("staxamnt").Value = Math.Round(((Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value)) * Calc_Divide(Val(DataGridView1.CurrentRow.Cells("staxpct").Value), 100)), 2)
                DataGridView1.CurrentRow.Cells("netamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value) + Val(DataGridView1.CurrentRow.Cells("staxamnt").Value), 2)
                DataGridView1.CurrentRow.Cells("invdisca").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("invdiscp").Value), 100), 2)
            ElseIf DataGridView1.Columns(.CurrentCell.ColumnIndex).Name.ToUpper = "STAXAMNT" Then
                ' A tax amount typed by hand is kept and only flows into netamnt. staxpct is not
                ' recalculated.
                DataGridView1.CurrentRow.Cells("netamnt").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) - Val(DataGridView1.CurrentRow.Cells("discamnt").Value) + Val(DataGridView1.CurrentRow.Cells("staxamnt").Value), 2)
                ' invdisca is rewritten even though it does not depend on the tax figures, again
                ' with 2-place rounding.
                DataGridView1.CurrentRow.Cells("invdisca").Value = Math.Round(Val(DataGridView1.CurrentRow.Cells("amount").Value) * calcDiv(Val(DataGridView1.CurrentRow.Cells("invdiscp").Value), 100), 2)

            ElseIf DataGridView1.Columns(.CurrentCell.ColumnIndex).Name.ToUpper = "NETAMNT" Then

            End If
        End With
        ' Totals refresh after every column, including columns with no branch above such as
        ' AMOUNT, NETAMNT and ACCTCODE. They do not refresh after the two negative-value exits.
        RefrTotal()

    End Sub

#End Region ' Data Grid Inputing Module 

End Class
