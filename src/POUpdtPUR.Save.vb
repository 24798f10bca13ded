' Saves a purchase-style voucher from the form into a header table and an item-line table, both
' named with the sYearTag suffix. It first refreshes the party details from the account table and
' recomputes totals, then checks the fields and the period, and assigns a voucher number when the
' voucher is new. Next it makes sure a header row exists and updates all its fields, flags the old
' item lines cancelled, and inserts one row per grid line in a single batch. It then deletes the
' flagged lines, recomputes the line amounts in the database and calls GenrGLLink. Each database
' step runs only while mErrMessage is empty; any error message leaves the sub, and success resets
' and refreshes the form.
Partial Public Class POUpdtPUR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The order of steps matters: old lines are flagged before the new ones are inserted and are
    ''' deleted only after the insert succeeds, so a failed insert leaves the previous lines in
    ''' place with iscancel=1.
    ''' </summary>
    Private Sub cmdsav_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSav.Click
        Dim rsTrav As DataTable
        Dim mchar, mCode As String
        Dim mrow As Integer

        ' Fetches the party's account row by branch and account code; if no row matches, the party
        ' name, address and phone keep whatever is on the form.
        mQuery = "Select * from glaccts" & sYearTag & " where brancode=" & Val(brancode.Text) & " and acctcode='" & Replace(corrcode.Text, "'", "''") & "' "
        rsTrav = DBFunctions.getdata(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, mQuery)
        If rsTrav.Rows.Count >= 1 Then
            ' A DBNull column becomes empty text, so the later update never writes a null for
            ' these fields.
            prtyname.Text = IIf(IsDBNull(rsTrav.Rows(0).Item("acctdesc")), "", rsTrav.Rows(0).Item("acctdesc"))
            address.Text = IIf(IsDBNull(rsTrav.Rows(0).Item("address")), "", rsTrav.Rows(0).Item("address"))
            telno.Text = IIf(IsDBNull(rsTrav.Rows(0).Item("telno")), "", rsTrav.Rows(0).Item("telno"))
        End If

        ' RefrTotal is called before the checks, so the amount test on tamount reads whatever
        ' value it leaves there.
        RefrTotal()
        ' Each check runs only while misErrors is still zero, so only the first failing rule is
        ' shown; for example, an empty grid plus a blank party code gives just the grid message.
        misErrors = 0
        If misErrors <= 0 And IsDBNull(vochdate.Value) Then
            MsgBox("Date not properly entered!", , "WARNING")
            misErrors = misErrors + 1
        End If
        If misErrors <= 0 And Val(tamount.Text) = 0 Then
            MsgBox("Amount not exist, Document cannot be Saved!", , "WARNING")
            misErrors = misErrors + 1
        End If
        If misErrors <= 0 And DataGridView1.Rows.Count <= 0 Then
            MsgBox("No Child Transactions exist, save will not process further", , "WARNING")
            misErrors = misErrors + 1
        End If

        If misErrors <= 0 And Len(Trim(corrcode.Text)) <= 0 Then
            MsgBox("Invalid Party Code, Document cannot be Saved!", , "WARNING")
            misErrors = misErrors + 1
        End If
        ' A cartage code is required only when the cartage amount is nonzero; a blank code with a
        ' zero amount passes.
        If misErrors <= 0 And (Len(Trim(cartcode.Text)) <= 0 And Val(cartamnt.Text) <> 0) Then
            MsgBox("Invalid Cartage Code, Document cannot be Saved!", , "WARNING")
            misErrors = misErrors + 1
        End If


        ' Focus goes back to the date field whichever check failed, and nothing has been written
        ' to the database yet.
        If misErrors > 0 Then
            vochdate.Focus()
            Exit Sub
        End If

        txtMessage.Text = ""
        misErrors = 0
        mErrMessage = ""

        ' ChckPerd decides whether the voucher date is allowed; if it returns False the save stops
        ' before any database change.
        If Not ChckPerd(vochdate.Value) Then
            MsgBox("Invalid Date", , "WARNING")
            misErrors = misErrors + 1
        End If
        If misErrors > 0 Then
            Exit Sub
        End If

        txtMessage.Text = ""
        misErrors = 0
        mErrMessage = ""

        ' A blank number or the "**NEW**" placeholder marks a new voucher, which gets its number
        ' from ChckGLVno using the date, type and branch; an existing number is kept, so a re-save
        ' updates the same voucher.
        If Len(Trim(vochno.Text)) <= 0 Or vochno.Text = "**NEW**" Then
            vochno.Text = ChckGLVno(vochdate.Value, vochtype.Text, brancode.Text)
        End If


        ' Branch, type and number form the voucher key that the existence test and every later
        ' WHERE clause use.
        mQuery = "brancode=" & Val(brancode.Text) & " and  vochtype='" & Replace(Trim(vochtype.Text), "'", "''") & "' "
        mQuery = mQuery & "and vochno='" & Replace(Trim(vochno.Text), "'", "''") & "' "

        ' When the header exists, nothing is inserted. Otherwise a bare row holding only the key,
        ' cleared cancel fields and the entry user and time is inserted, and the update below
        ' fills the rest, so new and existing vouchers share one update path.
        If DBFunctions.check_tranexist(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, "glmast" & sYearTag, mQuery) Then
        Else
            mQuery = "Insert Into glmast" & sYearTag & "(brancode,vochtype,vochno,"
            mQuery = mQuery & "iscancel,cancuser,cancdttm,entruser,entrdttm) "
            mQuery = mQuery & "Values(" & Val(brancode.Text) & ",'" & Replace(vochtype.Text, "'", "''") & "',"
            mQuery = mQuery & "'" & Replace(Trim(vochno.Text), "'", "''") & "',"
            mQuery = mQuery & "0,'','','" & Replace(sUserId, "'", "''") & "','" & Format(Now, "yyyyMMdd HH:mm") & "'"
            mQuery = mQuery & ")"
            mErrMessage = DBFunctions.exec_sql(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, mQuery)
            If Len(Trim(mErrMessage)) <= 0 Then
                CurRec = VariantType.Null
            Else
                MsgBox(mQuery & " - " & mErrMessage)
                Exit Sub
            End If

        End If


        If Len(Trim(mErrMessage)) <= 0 Then
            mQuery = "Update glmast" & sYearTag & " Set "
            mQuery = mQuery & "vochdate='" & Format(vochdate.Value, "yyyy/MM/dd") & "',"
            mQuery = mQuery & "squoteno='',"
            ' Free-text fields have apostrophes removed rather than doubled, so "O'Neil" is stored
            ' as "ONeil"; code fields such as corrcode double them and keep them.
            mQuery = mQuery & "porno='" & Trim(Replace(porno.Text, "'", "")) & "',"
            mQuery = mQuery & "corrcode='" & Replace(corrcode.Text, "'", "''") & "',"
            mQuery = mQuery & "corrdesc='" & Trim(Replace(prtyname.Text, "'", "")) & "',"
            mQuery = mQuery & "prtyname='" & Trim(Replace(prtyname.Text, "'", "")) & "',"
            mQuery = mQuery & "address='" & Trim(Replace(address.Text, "'", "")) & "',"
            mQuery = mQuery & "telno='" & Trim(Replace(telno.Text, "'", "")) & "',"
            mQuery = mQuery & "cartcode='" & Replace(cartcode.Text, "'", "''") & "',"
            mQuery = mQuery & "cartamnt=" & Val(cartamnt.Text) & ","

            mQuery = mQuery & "invdisca=" & Val(invdisca.Text) & ","

            mQuery = mQuery & "invdiscp=" & Val(invdiscp.Text) & ","
            mQuery = mQuery & "remarks='" & Trim(Replace(remarks.Text, "'", "")) & "',"
            mQuery = mQuery & "vatno='" & Trim(Replace(vatno.Text, "'", "")) & "',"
            ' refno is not concatenated; it is passed as the extra argument to exec_sql for the
            ' @p0 placeholder, trimmed.
            mQuery = mQuery & "refno=@p0,"
            mQuery = mQuery & "vochseqno=21,"
            mQuery = mQuery & "salesamnt=" & Val(nnetamnt.Text) & ","
            ' Saving always clears the header's cancel flag and fields, so re-saving a cancelled
            ' voucher reinstates it.
            mQuery = mQuery & "iscancel=0,cancuser='',cancdttm='',"
            mQuery = mQuery & "updtuser='" & Replace(sUserId, "'", "''") & "',"
            mQuery = mQuery & "updtdttm='" & Format(Now, "yyyy/MM/dd HH:mm") & "' "
            mQuery = mQuery & "where vochtype='" & Replace(vochtype.Text, "'", "''") & "' and vochno='" & Replace(vochno.Text, "'", "''") & "' and brancode=" & Val(brancode.Text) & " "
            mErrMessage = DBFunctions.exec_sql(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, mQuery, Trim(refno.Text))
            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mErrMessage)
                Exit Sub
            End If
        End If

        If Len(Trim(mErrMessage)) <= 0 Then
            ' Old lines are flagged iscancel=1 instead of deleted here; new lines go in with
            ' iscancel=0, so the later delete of flagged rows removes only the old ones.
            mQuery = "update ictran" & sYearTag & " set iscancel=1 Where vochtype='" & Replace(vochtype.Text, "'", "''") & "' and vochno='" & Replace(vochno.Text, "'", "''") & "' and brancode=" & Val(brancode.Text) & " "
            mErrMessage = DBFunctions.exec_sql(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, mQuery)
            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mErrMessage)
                Exit Sub
            End If
        End If

        mchar = ""
        mCode = ""
        If Len(Trim(mErrMessage)) <= 0 Then
            mtranno = 0
            For mrow = 0 To (DataGridView1.Rows.Count - 1)
                ' Grid rows whose itemcode cell is DBNull produce no statement and no tranno.
                If IsDBNull(DataGridView1.Rows(mrow).Cells("itemcode").Value) Then
                    Continue For
                End If


                ' tranno is read from each row's own cell rather than counted across rows, and it
                ' is incremented before the insert, so a grid tranno of 0 is stored as 1. The
                ' batch id is built from the value before the increment.
                mtranno = Val(DataGridView1.Rows(mrow).Cells("tranno").Value)


                mCode = ""
                ' Only PUR vouchers carry a batch id. A batchid already in the grid is kept as it
                ' is.
                If vochtype.Text = "PUR" Then
                    If IsDBNull(DataGridView1.Rows(mrow).Cells("batchid").Value) Then
                        mCode = ""
                    Else
                        mCode = Trim(DataGridView1.Rows(mrow).Cells("batchid").Value)
                    End If
                    ' A PUR line with no batchid gets one built as
                    ' itemcode_branch_location_timestamp_typeno_tranno. Example: item 105, branch
                    ' 2, location 1, PUR 45, tranno 0 gives "105_2_1_<yyyyMMddHHmmss>_PUR450_0"...
                    ' that is "105_2_1_<stamp>_PUR45_0". Other voucher types keep an empty
                    ' batchid.
                    If Len(Trim(mCode)) <= 0 Then
                        mCode = ""
                        If IsDBNull(DataGridView1.Rows(mrow).Cells("itemcode").Value) Then
                            mCode = mCode & "_"
                        Else
                            mCode = mCode & "" & Trim(DataGridView1.Rows(mrow).Cells("itemcode").Value) & "_"
                        End If

                        mCode = mCode & "" & Trim(brancode.Text) & "_"
                        If IsDBNull(DataGridView1.Rows(mrow).Cells("locacode").Value) Then
                            mCode = mCode & "_"
                        Else
                            mCode = mCode & "" & Trim(DataGridView1.Rows(mrow).Cells("locacode").Value) & "_"
                        End If
                        ' The timestamp is to the second, so lines built within the same second
                        ' are told apart by item, location and tranno.
                        mCode = mCode & "" & Format(Now(), "yyyyMMddHHmmss") & "_" & Trim(vochtype.Text) & "" & Trim(vochno.Text) & "_" & Trim(Str(mtranno))
                    End If
                End If

                mtranno = mtranno + 1

                ' Statements are appended with ";" terminators and sent together in one exec_sql
                ' call after the loop.
                mchar = mchar & "Insert Into ictran" & sYearTag & "(brancode,vochtype,vochno,tranno,"
                mchar = mchar & "vochdate,locacode,itemcode,itemdesc,batchid,pkngunit,"
                mchar = mchar & "qty,qtyc,qtyp,freeqty,qtydsp,rate,curramnt,exrate,amount,"
                mchar = mchar & "discpct,discamnt,staxpct,staxamnt,othramnt,netamnt,amtbcomm2,"
                mchar = mchar & "invdiscp,invdisca,commpct,commamnt,commamnt2,"
                mchar = mchar & "stcktran,calccost,costqty,costrate,costamnt,"
                mchar = mchar & "drcrtype,drcrsign,drqty,dramount,crqty,cramount,"
                mchar = mchar & "trantype,iscancel) "
                mchar = mchar & "Values(" & Val(brancode.Text) & ",'" & Replace(vochtype.Text, "'", "''") & "','" & Replace(vochno.Text, "'", "''") & "',"
                mchar = mchar & "" & mtranno & ","
                mchar = mchar & "'" & Format(vochdate.Value, "yyyy/MM/dd") & "',"

                ' A missing location is stored as 1.
                If IsDBNull(DataGridView1.Rows(mrow).Cells("locacode").Value) Then
                    mchar = mchar & "1,"
                Else
                    mchar = mchar & "" & Val(DataGridView1.Rows(mrow).Cells("locacode").Value) & ","
                End If
                If IsDBNull(DataGridView1.Rows(mrow).Cells("itemcode").Value) Then
                    mchar = mchar & "0,"
                Else
                    mchar = mchar & "" & Val(DataGridView1.Rows(mrow).Cells("itemcode").Value) & ","
                End If

                If IsDBNull(DataGridView1.Rows(mrow).Cells("itemdesc").Value) Then
                    mchar = mchar & "'',"
                Else
                    mchar = mchar & "'" & Replace(Trim(DataGridView1.Rows(mrow).Cells("itemdesc").Value), "'", "''") & "',"
                End If
                mchar = mchar & "'" & Replace(mCode, "'", "''") & "',"
                If IsDBNull(DataGridView1.Rows(mrow).Cells("pkngunit").Value) Then
                    mchar = mchar & "'',"
                Else
                    mchar = mchar & "'" & Replace(Trim(DataGridView1.Rows(mrow).Cells("pkngunit").Value), "'", "''") & "',"
                End If

                If IsDBNull(DataGridView1.Rows(mrow).Cells("qty").Value) Then
                    mchar = mchar & "0,"
                Else
                    ' Quantity is stored as its absolute value, so -5 becomes 5; direction is
                    ' carried by drcrtype and drcrsign instead.
                    mchar = mchar & "" & Math.Abs(Val(DataGridView1.Rows(mrow).Cells("qty").Value)) & ","
                End If
                If IsDBNull(DataGridView1.Rows(mrow).Cells("qtyc").Value) Then
                    mchar = mchar & "0,"
                Else
                    mchar = mchar & "" & Val(DataGridView1.Rows(mrow).Cells("qtyc").Value) & ","
                End If
                If IsDBNull(DataGridView1.Rows(mrow).Cells("qtyp").Value) Then
                    mchar = mchar & "0,"
                Else
                    mchar = mchar & "" & Val(DataGridView1.Rows(mrow).Cells("qtyp").Value) & ","
                End If

                ' freeqty and qtydsp are always written as 0.
                mchar = mchar & "0,"
                mchar = mchar & "0,"

                If IsDBNull(DataGridView1.Rows(mrow).Cells("rate").Value) Then
                    mchar = mchar & "0,"
                Else
                    mchar = mchar & "" & Val(DataGridView1.Rows(mrow).Cells("rate").Value) & ","
                End If

                ' curramnt and exrate are always written as 0.
                mchar = mchar & "0,"
                mchar = mchar & "0,"

                If IsDBNull(DataGridView1.Rows(mrow).Cells("amount").Value) Then
                    mchar = mchar & "0,"
                Else
                    mchar = mchar & "" & Val(DataGridView1.Rows(mrow).Cells("amount").Value) & ","
                End If
                If IsDBNull(DataGridView1.Rows(mrow).Cells("discpct").Value) Then
                    mchar = mchar & "0,"
                Else
                    mchar = mchar & "" & Val(DataGridView1.Rows(mrow).Cells("discpct").Value) & ","
                End If
                If IsDBNull(DataGridView1.Rows(mrow).Cells("discamnt").Value) Then
                    mchar = mchar & "0,"
                Else
                    mchar = mchar & "" & Val(DataGridView1.Rows(mrow).Cells("discamnt").Value) & ","
                End If
                If IsDBNull(DataGridView1.Rows(mrow).Cells("staxpct").Value) Then
                    mchar = mchar & "0,"
                Else
                    mchar = mchar & "" & Val(DataGridView1.Rows(mrow).Cells("staxpct").Value) & ","
                End If
                If IsDBNull(DataGridView1.Rows(mrow).Cells("staxamnt").Value) Then
                    mchar = mchar & "0,"
                Else
                    mchar = mchar & "" & Val(DataGridView1.Rows(mrow).Cells("staxamnt").Value) & ","
                End If
                ' othramnt is 0, and the grid net amount is then written to both netamnt and
                ' amtbcomm2.
                mchar = mchar & "0,"
                If IsDBNull(DataGridView1.Rows(mrow).Cells("netamnt").Value) Then
                    mchar = mchar & "0,"
                Else
                    mchar = mchar & "" & Val(DataGridView1.Rows(mrow).Cells("netamnt").Value) & ","
                End If
                If IsDBNull(DataGridView1.Rows(mrow).Cells("netamnt").Value) Then
                    mchar = mchar & "0,"
                Else
                    mchar = mchar & "" & Val(DataGridView1.Rows(mrow).Cells("netamnt").Value) & ","
                End If
                If IsDBNull(DataGridView1.Rows(mrow).Cells("invdiscp").Value) Then
                    mchar = mchar & "0,"
                Else
                    mchar = mchar & "" & Val(DataGridView1.Rows(mrow).Cells("invdiscp").Value) & ","
                End If
                If IsDBNull(DataGridView1.Rows(mrow).Cells("invdisca").Value) Then
                    mchar = mchar & "0,"
                Else
                    mchar = mchar & "" & Val(DataGridView1.Rows(mrow).Cells("invdisca").Value) & ","
                End If
                ' commpct, commamnt and commamnt2 are 0, and stcktran is 1.
                mchar = mchar & "0,"
                mchar = mchar & "0,"
                mchar = mchar & "0,"
                mchar = mchar & "1,"

                ' calccost is 1 and costqty is |qty|. costrate is the calcDiv result for netamnt
                ' and |qty|, rounded to 4 decimals, and costamnt is netamnt.
                mchar = mchar & "1,"
                mchar = mchar & "" & Math.Abs(Val(DataGridView1.Rows(mrow).Cells("qty").Value)) & ","
                mchar = mchar & "" & Math.Round(calcDiv(Val(DataGridView1.Rows(mrow).Cells("netamnt").Value), Math.Abs(Val(DataGridView1.Rows(mrow).Cells("qty").Value))), 4) & ","
                mchar = mchar & "" & Val(DataGridView1.Rows(mrow).Cells("netamnt").Value) & ","
                ' PUR and IMP lines post as debits ('D', sign 1) into drqty and dramount; every
                ' other type posts as a credit ('C', -1) into crqty and cramount. For example, a
                ' PUR line with qty 10 and netamnt 500 gets drqty 10, dramount 500, crqty 0 and
                ' cramount 0.
                If vochtype.Text = "PUR" Or vochtype.Text = "IMP" Then
                    mchar = mchar & "'D',1,"
                    mchar = mchar & "" & Math.Abs(Val(DataGridView1.Rows(mrow).Cells("qty").Value)) & ","
                    mchar = mchar & "" & Val(DataGridView1.Rows(mrow).Cells("netamnt").Value) & ","
                    mchar = mchar & "0,"
                    mchar = mchar & "0,"
                Else
                    mchar = mchar & "'C',-1,"
                    mchar = mchar & "0,"
                    mchar = mchar & "0,"
                    mchar = mchar & "" & Math.Abs(Val(DataGridView1.Rows(mrow).Cells("qty").Value)) & ","
                    mchar = mchar & "" & Val(DataGridView1.Rows(mrow).Cells("netamnt").Value) & ","
                End If
                ' New lines are inserted with iscancel 0, so the delete that follows leaves them
                ' in place.
                mchar = mchar & "'ITEMS',0"
                mchar = mchar & ");"

            Next mrow
        End If
        ' If every grid row was skipped, mchar stays empty and no insert runs, but the delete
        ' below still removes the old lines, leaving the voucher with no item rows.
        If Len(Trim(mErrMessage)) <= 0 And Len(Trim(mchar)) > 0 Then
            mErrMessage = DBFunctions.exec_sql(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, mchar)
            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mErrMessage)
                Exit Sub
            End If
        End If

        If Len(Trim(mErrMessage)) <= 0 Then
            ' Runs only after the new lines are in, replacing the old line set for this voucher
            ' key.
            mQuery = "Delete From ictran" & sYearTag & " Where iscancel=1 and vochtype='" & Replace(vochtype.Text, "'", "''") & "' and vochno='" & Replace(vochno.Text, "'", "''") & "' and brancode=" & Val(brancode.Text) & " "
            mErrMessage = DBFunctions.exec_sql(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, mQuery)
            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mErrMessage)
                Exit Sub
            End If
        End If


        If Len(Trim(mErrMessage)) <= 0 Then
            ' netamnt and amtbcomm2 are recomputed for every line of the voucher as amount minus
            ' discamnt plus staxamnt, with NULL counted as 0; for example, 1000 - 50 + 95 = 1045.
            ' Cost and debit/credit amounts keep the values computed from the grid's net amount
            ' during the insert.
            mQuery = "update ictran" & sYearTag & " set commamnt2=0,amtbcomm2=(amount-isnull(discamnt,0))+isnull(staxamnt,0),netamnt=(amount-isnull(discamnt,0))+isnull(staxamnt,0) Where vochtype='" & Replace(vochtype.Text, "'", "''") & "' and vochno='" & Replace(vochno.Text, "'", "''") & "' and brancode=" & Val(brancode.Text) & " "
            mErrMessage = DBFunctions.exec_sql(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, mQuery)
            If Len(Trim(mErrMessage)) > 0 Then
                MsgBox(mErrMessage)
                Exit Sub
            End If
        End If
        ' GenrGLLink is reached only after every earlier database step has succeeded, since each
        ' failure leaves the sub.
        Call GenrGLLink(brancode.Text, vochtype.Text, vochno.Text)

        ' The test reads mErrMessage as it stands after GenrGLLink returns.
        If Len(Trim(mErrMessage)) > 0 Then
            misErrors = misErrors + 1
            txtMessage.Text = mErrMessage
            MsgBox("Saving Failed ...... " & Trim(mErrMessage))
            Exit Sub
        Else
            ' On success the voucher date is kept in mCurrDate for the next entry, the add mode
            ' and current-record markers are cleared, and the form is redrawn by RefrForm and
            ' ActiForm.
            mCurrDate = vochdate.Value
            AddMode = VariantType.Empty
            CurRec = VariantType.Null
            RefrForm()
            ActiForm()
        End If
    End Sub

End Class
