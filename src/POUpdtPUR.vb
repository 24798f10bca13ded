Partial Public Class POUpdtPUR
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtMessage As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents tamount As System.Windows.Forms.TextBox
    Friend WithEvents tdiscamnt As System.Windows.Forms.TextBox
    Friend WithEvents BAdd1 As System.Windows.Forms.Button
    Friend WithEvents BDel1 As System.Windows.Forms.Button
    Friend WithEvents porno As System.Windows.Forms.TextBox
    Friend WithEvents isCancel As System.Windows.Forms.Label
    Friend WithEvents cmdNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdEdt As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdSav As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdRev As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdPrev As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdSwBranch As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdExt As System.Windows.Forms.ToolStripButton
    Friend WithEvents nnetamnt As System.Windows.Forms.TextBox
    Friend WithEvents cartamnt As System.Windows.Forms.TextBox
    Friend WithEvents invdiscp As System.Windows.Forms.TextBox
    Friend WithEvents invdisca As System.Windows.Forms.TextBox
    Friend WithEvents pkngunit As System.Windows.Forms.TextBox
    Friend WithEvents txtwtpunit As System.Windows.Forms.Label
    Friend WithEvents wtpunit As System.Windows.Forms.TextBox
    Friend WithEvents txtpkngunit As System.Windows.Forms.Label
    Friend WithEvents txtpacksize As System.Windows.Forms.Label
    Friend WithEvents packsize As System.Windows.Forms.TextBox
    Friend WithEvents GridStock As System.Windows.Forms.DataGridView
    Friend WithEvents stockqty As System.Windows.Forms.TextBox
    Friend WithEvents txtstockqty As System.Windows.Forms.Label
    Friend WithEvents locacode As System.Windows.Forms.TextBox
    Friend WithEvents txtlocacode As System.Windows.Forms.Label
    Friend WithEvents itemcode As System.Windows.Forms.TextBox
    Friend WithEvents itemdesc As System.Windows.Forms.TextBox
    Friend WithEvents pickPONO As System.Windows.Forms.Button
    Friend WithEvents ReturnsExist As System.Windows.Forms.Label
    Friend WithEvents prtyname As System.Windows.Forms.TextBox
    Friend WithEvents telno As System.Windows.Forms.TextBox
    Friend WithEvents address As System.Windows.Forms.TextBox
    Friend WithEvents h_corrcode As System.Windows.Forms.Button
    Friend WithEvents corrcode As System.Windows.Forms.TextBox
    Friend WithEvents refno As System.Windows.Forms.TextBox
    Friend WithEvents remarks As System.Windows.Forms.TextBox
    Friend WithEvents brancode As System.Windows.Forms.TextBox
    Friend WithEvents vochdate As System.Windows.Forms.DateTimePicker
    Friend WithEvents vochtype As System.Windows.Forms.TextBox
    Friend WithEvents vochno As System.Windows.Forms.TextBox
    Friend WithEvents cmdCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents h_cartcode As System.Windows.Forms.Button
    Friend WithEvents cartcode As System.Windows.Forms.TextBox
    Friend WithEvents cartdesc As System.Windows.Forms.TextBox
    Friend WithEvents vatno As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Record state, using VariantType values as flags: Null (1) means the number in vochno exists
    ''' in glmast for this branch, Empty (0) means no record. Checks such as CurRec &gt; 0 and
    ''' CurRec &lt;= 0 depend on those two values.
    ''' </summary>
    Dim CurRec As VariantType
    ''' <summary>
    ''' Form mode: Empty (0) means browsing, and Null (1) means adding or editing. The code tests
    ''' AddMode &gt;= 1 for "editable" and compares with Empty for "browse", so any other value
    ''' would change which controls unlock.
    ''' </summary>
    Dim AddMode As VariantType
    ''' <summary>
    ''' Counts failed cancellations. It is reset only inside the confirmed branch of cmdDel_Click,
    ''' which runs after the misErrors &gt; 0 guard, so after one failure later cancel clicks stop
    ''' before the prompt.
    ''' </summary>
    Dim misErrors As VariantType
    Dim mQuery As String            'Stores SQL for current DB Operation
    Dim mErrMessage As String       'Stores Error Message If Any
    ''' <summary>
    ''' Captured once at load and used as the date of every new voucher shown in RefrForm, so a form
    ''' left open past midnight still proposes the load day.
    ''' </summary>
    Dim mCurrDate As Date
    'Role Rights
    Dim AlowAdd As Boolean
    Dim AlowEdt As Boolean
    Dim AlowDel As Boolean
    Dim AlowPrnt As Boolean

#Region "Load"
    ''' <summary>
    ''' Fixes the voucher type to PUR and the branch to the session branch, loads this user's rights
    ''' for this form, then calls InitReco to show the first state. The rights must be loaded before
    ''' InitReco, because ButtRefr at the end of that chain reads them.
    ''' </summary>
    Private Sub POUpdtPUR_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim mtable As DataTable
        vochtype.Text = "PUR"
        brancode.Text = sBranCode
        mtable = GetADBranches(brancode.Text)
        ' Val drops leading zeros and any text, so a branch code of "003" shows as "3 - " followed
        ' by the branch description when one is found.
        cmdSwBranch.Text = Val(brancode.Text) & " - "
        If mtable.Rows.Count > 0 Then
            cmdSwBranch.Text = cmdSwBranch.Text & Trim(IIf(IsDBNull(mtable.Rows(0).Item("brandesc")), "", mtable.Rows(0).Item("brandesc")))
        End If
        mCurrDate = Today

        ' The form's own Name is the key into the rights table, so renaming the form class changes
        ' which rights row applies.
        mQuery = "Select * from aduserrights where userid=@p0 and formname=@p1"
        mtable = getdata(dsnCompType, dsnCompStr, mQuery, sUserId, Me.Name)
        If mtable.Rows.Count > 0 Then
            ' Each flag is true when its column holds 1 or more; 0 or a negative value leaves the
            ' action disabled.
            AlowAdd = mtable.Rows(0).Item("alowadd") >= 1
            AlowEdt = mtable.Rows(0).Item("alowedt") >= 1
            AlowDel = mtable.Rows(0).Item("alowdel") >= 1
            AlowPrnt = mtable.Rows(0).Item("alowprnt") >= 1
        End If

        pickPONO.Visible = True
        txtpono.Visible = True
        porno.Visible = True
        ' Runs last so that brancode, vochtype and the rights flags are already set when the
        ' record is looked up and the buttons are enabled.
        InitReco()
    End Sub
#End Region

#Region "InitReco"
    ''' <summary>
    ''' Decides whether the current vochno is an existing voucher, then fills the fields (RefrForm)
    ''' and sets what may be edited (ActiForm). RefrForm must come first, because ActiForm and
    ''' ButtRefr read porno, isCancel and ReturnsExist as RefrForm leaves them.
    ''' </summary>
    Private Sub InitReco()
        ' Only in browse mode is the record state looked up again; in add mode the caller has
        ' already set CurRec to Empty, and that value is kept.
        If AddMode = VariantType.Empty Then
            ' The table name is glmast with sYearTag appended, and the same suffix is used for
            ' every table in this form. A match needs type, number and branch together.
            mQuery = "Select vochno from glmast" & sYearTag & " where vochtype=@p0 and vochno=@p1 and brancode=@p2"
            If getdata(dsnCompType, dsnCompStr, mQuery, vochtype.Text, vochno.Text, Val(brancode.Text)).Rows.Count >= 1 Then
                CurRec = VariantType.Null
            Else
                CurRec = VariantType.Empty
            End If
        End If
        RefrForm()
        ActiForm()
    End Sub
#End Region

#Region "RefrForm"
    ''' <summary>
    ''' Fills the header fields from glmast, then the party and carrier names from glaccts. Because
    ''' And binds tighter than Or, the clear-and-load block runs when browsing, or when adding a
    ''' record with no current voucher. In edit mode on an existing voucher the fields keep what is
    ''' on screen, and only the account lookups, the grid and the totals are refreshed.
    ''' </summary>
    Private Sub RefrForm()
        Dim mRefr As DataTable
        Dim mRefr1 As DataTable
        If AddMode = VariantType.Empty Or AddMode = VariantType.Null And CurRec = VariantType.Empty Then
            Me.isCancel.Visible = False
            Me.txtMessage.Text = ""
            Me.porno.Text = ""
            Me.corrcode.Text = ""
            Me.prtyname.Text = ""
            Me.address.Text = ""
            Me.telno.Text = ""
            ' Amount fields are reset to 0 rather than blank, so later numeric reads of these
            ' boxes see a number.
            Me.tamount.Text = 0
            Me.tdiscamnt.Text = 0
            Me.nnetamnt.Text = 0
            Me.cartcode.Text = ""
            Me.cartdesc.Text = ""
            Me.cartamnt.Text = 0
            Me.remarks.Text = ""
            Me.invdiscp.Text = 0
            Me.invdisca.Text = 0
            Me.refno.Text = ""
            Me.vatno.Text = ""
            ' With no current record, only add mode gets the "**NEW**" placeholder and today's
            ' date; browse mode with no record simply shows the cleared fields.
            If CurRec <= 0 Then
                If AddMode = VariantType.Null Then
                    Me.vochno.Text = "**NEW**"
                    Me.vochdate.Value = Format(mCurrDate, sDTDefaultFMT)
                End If
            Else
                ' A blank number skips the query, leaving the cleared fields as they are.
                If Len(Trim(vochno.Text)) <> 0 Then
                    ' Only the first matching row is used. The fields are taken from it with
                    ' DBNull mapped to empty text or 0.
                    mQuery = "Select * from glmast" & sYearTag & " where vochtype='" & vochtype.Text & "' and vochno='" & vochno.Text & "' and brancode=" & Val(brancode.Text) & " "
                    mRefr = getdata(dsnCompType, dsnCompStr, mQuery)
                    If mRefr.Rows.Count >= 1 Then
                        ' The cancelled label is shown only when iscancel is 1 or more; DBNull or
                        ' 0 hides it. ButtRefr later reads this label to block Edit, Delete and
                        ' Print.
                        Me.isCancel.Visible = IIf(IsDBNull((mRefr.Rows(0).Item("iscancel"))), False, IIf(mRefr.Rows(0).Item("iscancel") <= 0, False, True))
                        Me.vochno.Text = IIf(IsDBNull(mRefr.Rows(0).Item("vochno")), "", mRefr.Rows(0).Item("vochno"))
                        Me.vochdate.Value = Format(mRefr.Rows(0).Item("vochdate"), sDTDefaultFMT)
                        ' The porno box holds the purchase order number for PUR and IMP vouchers,
                        ' and the squoteno column for any other type.
                        If vochtype.Text = "PUR" Or vochtype.Text = "IMP" Then
                            Me.porno.Text = IIf(IsDBNull(mRefr.Rows(0).Item("porno")), "", mRefr.Rows(0).Item("porno"))
                        Else
                            Me.porno.Text = IIf(IsDBNull(mRefr.Rows(0).Item("squoteno")), "", mRefr.Rows(0).Item("squoteno"))
                        End If
                        Me.corrcode.Text = IIf(IsDBNull(mRefr.Rows(0).Item("corrcode")), "", mRefr.Rows(0).Item("corrcode"))
                        Me.prtyname.Text = IIf(IsDBNull(mRefr.Rows(0).Item("prtyname")), "", mRefr.Rows(0).Item("prtyname"))
                        Me.address.Text = IIf(IsDBNull(mRefr.Rows(0).Item("address")), "", mRefr.Rows(0).Item("address"))
                        Me.telno.Text = IIf(IsDBNull(mRefr.Rows(0).Item("telno")), "", mRefr.Rows(0).Item("telno"))
                        If IsDBNull(mRefr.Rows(0).Item("cartcode")) Then
                            Me.cartcode.Text = ""
                        Else
                            Me.cartcode.Text = mRefr.Rows(0).Item("cartcode")
                        End If
                        If IsDBNull(mRefr.Rows(0).Item("cartamnt")) Then
                            Me.cartamnt.Text = 0
                        Else
                            Me.cartamnt.Text = mRefr.Rows(0).Item("cartamnt")
                        End If
                        If IsDBNull(mRefr.Rows(0).Item("remarks")) Then
                            Me.remarks.Text = ""
                        Else
                            Me.remarks.Text = mRefr.Rows(0).Item("remarks")
                        End If

                        ' When invdisca or invdiscp is DBNull, the box keeps the 0 set at the top
                        ' of this block. Otherwise Val keeps only the leading numeric part of the
                        ' stored value.
                        If IsDBNull(mRefr.Rows(0).Item("invdisca")) Then
                        Else
                            Me.invdisca.Text = Val((mRefr.Rows(0).Item("invdisca")))
                        End If

                        If IsDBNull(mRefr.Rows(0).Item("invdiscp")) Then
                        Else
                            Me.invdiscp.Text = Val((mRefr.Rows(0).Item("invdiscp")))
                        End If

                        If IsDBNull(mRefr.Rows(0).Item("refno")) Then
                            Me.refno.Text = ""
                        Else
                            Me.refno.Text = mRefr.Rows(0).Item("refno")
                        End If

                        If IsDBNull(mRefr.Rows(0).Item("vatno")) Then
                            Me.vatno.Text = ""
                        Else
                            Me.vatno.Text = mRefr.Rows(0).Item("vatno")
                        End If
                    End If
                End If
            End If
        End If
        ' The supplier name, address and phone from the account master overwrite the values stored
        ' on the voucher whenever corrcode matches an account in this branch. If nothing matches,
        ' the voucher's own stored values remain.
        mQuery = "Select * from glaccts" & sYearTag & " where brancode=" & Val(brancode.Text) & " and acctcode=@p0"
        mRefr = getdata(dsnCompType, dsnCompStr, mQuery, Me.corrcode.Text)
        If mRefr.Rows.Count >= 1 Then
            Me.prtyname.Text = IIf(IsDBNull(mRefr.Rows(0).Item("acctdesc")), "", mRefr.Rows(0).Item("acctdesc"))
            Me.address.Text = IIf(IsDBNull(mRefr.Rows(0).Item("address")), "", mRefr.Rows(0).Item("address"))
            Me.telno.Text = IIf(IsDBNull(mRefr.Rows(0).Item("telno")), "", mRefr.Rows(0).Item("telno"))
        End If

        ' Gives the carrier description for cartcode in the same way; a blank or unknown code
        ' leaves cartdesc as it was.
        mQuery = "Select * from glaccts" & sYearTag & " where brancode=" & Val(brancode.Text) & " and acctcode=@p0"
        mRefr1 = getdata(dsnCompType, dsnCompStr, mQuery, Me.cartcode.Text)
        If mRefr1.Rows.Count >= 1 Then
            Me.cartdesc.Text = IIf(IsDBNull(mRefr1.Rows(0).Item("acctdesc")), "", mRefr1.Rows(0).Item("acctdesc"))
        End If

        ' Always hidden here. ButtRefr's Edit and Delete conditions depend on this label staying
        ' hidden.
        Me.ReturnsExist.Visible = False

        ' Called after the header is filled, so it sees the current vochno and branch.
        PopulateDataGridView()

        RefrTotal()
    End Sub
#End Region

#Region "ActiForm"
    ''' <summary>
    ''' Sets which controls are editable from AddMode: add or edit unlocks the header, the grid and
    ''' the stock panel, and browse locks them. Near the end it copies the selected grid row into
    ''' the stock panel and calls ButtRefr.
    ''' </summary>
    Private Sub ActiForm()
        Me.TabControl1.SelectedTab = Me.TabPage1
        ' The date can be changed only in add or edit mode, and only when the global sEdtdateAlow
        ' is 1 or more.
        If AddMode >= 1 And sEdtdateAlow >= 1 Then
            Me.vochdate.Enabled = True
        Else
            Me.vochdate.Enabled = False
        End If
        ' porno is never typed into directly, in any mode.
        Me.porno.ReadOnly = True


        Me.corrcode.ReadOnly = IIf(AddMode >= 1, False, True)
        Me.h_corrcode.Enabled = IIf(AddMode >= 1, True, False)
        Me.refno.ReadOnly = IIf(AddMode >= 1, False, True)

        ' Once an order number is present during add or edit, the supplier code and its lookup
        ' button are locked, overriding the unlock just above.
        If AddMode >= 1 And Len(Trim(porno.Text)) > 0 Then
            Me.corrcode.ReadOnly = True
            Me.h_corrcode.Enabled = False
        End If


        ' Picking an order is allowed only while adding a new voucher (CurRec <= 0), not while
        ' editing an existing one.
        Me.pickPONO.Enabled = (AddMode >= 1 And CurRec <= 0)

        Me.cartcode.ReadOnly = IIf(AddMode >= 1, False, True)
        Me.h_cartcode.Enabled = IIf(AddMode >= 1, True, False)
        Me.cartamnt.ReadOnly = IIf(AddMode >= 1, False, True)
        Me.txtlocacode.Visible = IIf(AddMode >= 1, True, False)
        Me.locacode.Visible = IIf(AddMode >= 1, True, False)
        Me.itemdesc.Visible = IIf(AddMode >= 1, True, False)
        Me.itemcode.Visible = IIf(AddMode >= 1, True, False)
        Me.GridStock.Visible = IIf(AddMode >= 1, True, False)
        Me.txtstockqty.Visible = IIf(AddMode >= 1, True, False)
        Me.stockqty.Visible = IIf(AddMode >= 1, True, False)
        Me.remarks.ReadOnly = IIf(AddMode >= 1, False, True)
        Me.txtlocacode.Visible = IIf(AddMode >= 1, True, False)
        Me.locacode.Visible = IIf(AddMode >= 1, True, False)
        Me.itemdesc.Visible = IIf(AddMode >= 1, True, False)
        Me.itemcode.Visible = IIf(AddMode >= 1, True, False)
        Me.txtstockqty.Visible = IIf(AddMode >= 1, True, False)
        Me.stockqty.Visible = IIf(AddMode >= 1, True, False)

        Me.txtpacksize.Visible = IIf(AddMode >= 1, True, False)
        Me.txtwtpunit.Visible = IIf(AddMode >= 1, True, False)
        Me.pkngunit.Visible = IIf(AddMode >= 1, True, False)
        Me.packsize.Visible = IIf(AddMode >= 1, True, False)
        Me.txtlocacode.Visible = IIf(AddMode >= 1, True, False)
        Me.locacode.Visible = IIf(AddMode >= 1, True, False)
        Me.itemdesc.Visible = IIf(AddMode >= 1, True, False)
        Me.itemcode.Visible = IIf(AddMode >= 1, True, False)
        Me.GridStock.Visible = IIf(AddMode >= 1, True, False)
        Me.txtstockqty.Visible = IIf(AddMode >= 1, True, False)
        Me.stockqty.Visible = IIf(AddMode >= 1, True, False)
        Me.remarks.ReadOnly = IIf(AddMode >= 1, False, True)
        Me.txtlocacode.Visible = IIf(AddMode >= 1, True, False)
        Me.locacode.Visible = IIf(AddMode >= 1, True, False)
        Me.itemdesc.Visible = IIf(AddMode >= 1, True, False)
        Me.itemcode.Visible = IIf(AddMode >= 1, True, False)
        Me.txtstockqty.Visible = IIf(AddMode >= 1, True, False)
        Me.stockqty.Visible = IIf(AddMode >= 1, True, False)

        Me.txtpkngunit.Visible = IIf(AddMode >= 1, True, False)
        Me.txtpacksize.Visible = IIf(AddMode >= 1, True, False)
        Me.txtwtpunit.Visible = IIf(AddMode >= 1, True, False)
        Me.pkngunit.Visible = IIf(AddMode >= 1, True, False)
        Me.packsize.Visible = IIf(AddMode >= 1, True, False)
        Me.wtpunit.Visible = IIf(AddMode >= 1, True, False)

        Me.txtpacksize.Visible = IIf(AddMode >= 1, True, False)
        Me.txtwtpunit.Visible = IIf(AddMode >= 1, True, False)

        Me.txtpkngunit.Visible = IIf(AddMode >= 1, True, False)


        Me.txtpacksize.Visible = IIf(AddMode >= 1, True, False)
        Me.txtwtpunit.Visible = IIf(AddMode >= 1, True, False)

        Me.txtpkngunit.Visible = IIf(AddMode >= 1, True, False)

        Me.packsize.Visible = IIf(AddMode >= 1, True, False)
        Me.wtpunit.Visible = IIf(AddMode >= 1, True, False)
        Me.pkngunit.Visible = IIf(AddMode >= 1, True, False)

        Me.DataGridView1.ReadOnly = IIf(AddMode >= 1, False, True)
        Me.BAdd1.Enabled = IIf(AddMode >= 1, True, False)
        Me.BDel1.Enabled = IIf(AddMode >= 1, True, False)

        Me.vatno.ReadOnly = IIf(AddMode >= 1, False, True)
        Me.invdisca.ReadOnly = IIf(AddMode >= 1, False, True)
        Me.invdiscp.ReadOnly = IIf(AddMode >= 1, False, True)


        ' Errors are skipped while the stock panel is filled from the current grid row, for
        ' example when the grid has no current row. Any failing assignment is passed over, and the
        ' remaining ones still run.
        On Error Resume Next
        If AddMode >= 1 Then
            Me.locacode.Text = Me.DataGridView1.CurrentRow.Cells("locacode").Value
            Me.itemcode.Text = Me.DataGridView1.CurrentRow.Cells("itemcode").Value
            Me.itemdesc.Text = Me.DataGridView1.CurrentRow.Cells("itemdesc").Value
            ShowStock()
        End If

        ' Turns normal error handling back on before the buttons are refreshed.
        On Error GoTo 0
        ButtRefr()
        ' Focus moves to the date only in add or edit mode, and only when the date is enabled.
        If AddMode = VariantType.Empty Then Exit Sub
        If vochdate.Enabled Then
            vochdate.Focus()
        End If
    End Sub
#End Region

#Region "ButtRefr - Refresh menu buttons"
    ''' <summary>
    ''' Disables every toolbar button, then enables a set based on mode. Only Exit is enabled in
    ''' both modes; in add or edit mode the only others are Save and Revert.
    ''' </summary>
    Private Sub ButtRefr()
        cmdNew.Enabled = False
        cmdEdt.Enabled = False
        cmdDel.Enabled = False
        cmdSav.Enabled = False
        cmdRev.Enabled = False
        cmdExt.Enabled = True
        cmdPrint.Enabled = False
        cmdPrev.Enabled = False
        cmdNext.Enabled = False
        cmdCopy.Enabled = False
        cmdSwBranch.Enabled = False
        If AddMode = VariantType.Empty Then
            cmdSwBranch.Enabled = True
            cmdNew.Enabled = AlowAdd
            ' Edit and Delete need the right flag, an existing record, no cancelled label and no
            ' returns label. Example: with AlowEdt True, CurRec Null (1) and isCancel visible,
            ' Edit stays off while Copy stays on.
            cmdEdt.Enabled = (AlowEdt And CurRec > 0 And isCancel.Visible = False And Me.ReturnsExist.Visible = False)
            cmdDel.Enabled = (AlowDel And CurRec > 0 And isCancel.Visible = False And Me.ReturnsExist.Visible = False)
            cmdCopy.Enabled = (CurRec > 0)
            ' Print needs the print right and an existing, uncancelled record; the returns label
            ' does not block it.
            cmdPrint.Enabled = (AlowPrnt And (CurRec > 0 And isCancel.Visible = False))
            cmdSav.Enabled = False
            cmdRev.Enabled = False
            cmdExt.Enabled = True
            cmdPrev.Enabled = True
            cmdNext.Enabled = True
        Else
            cmdSav.Enabled = True
            cmdRev.Enabled = True
        End If
    End Sub
#End Region

#Region "ADD"
    ''' <summary>
    ''' Starts a new voucher from browse mode: AddMode Null with CurRec Empty makes InitReco skip
    ''' the lookup and RefrForm show the "**NEW**" placeholder with cleared fields. Clicks while
    ''' already adding or editing do nothing.
    ''' </summary>
    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
        TabControl1.SelectedTab = TabPage1
        If AddMode = VariantType.Empty Then
            AddMode = VariantType.Null
            CurRec = VariantType.Empty
            InitReco()
        Else
        End If
    End Sub
#End Region

#Region "Edit"
    ''' <summary>
    ''' Switches to edit mode and keeps CurRec, so the voucher on screen stays current. It calls
    ''' ActiForm only, not InitReco, so the fields are not reloaded.
    ''' </summary>
    Private Sub cmdEdt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdt.Click
        Me.TabControl1.SelectedTab = Me.TabPage1
        If AddMode = VariantType.Empty Then
            AddMode = VariantType.Null
        End If
        ActiForm()
    End Sub
#End Region

#Region "Cancel"
    ''' <summary>
    ''' Marks the voucher cancelled rather than deleting rows. It sets iscancel to 1 in ictran,
    ''' gltran and glmast in that order, then calls RemoveGLLink. Each step runs only if the
    ''' previous exec_sql call returned blank text, which this code treats as success.
    ''' </summary>
    Private Sub cmdDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDel.Click
        TabControl1.SelectedTab = TabPage1
        Dim mConf As Object
        Dim mPurgDate As Date
        If AddMode = VariantType.Empty Then
            mPurgDate = vochdate.Value
            ' A failed cancellation earlier in this session leaves misErrors above 0, so the
            ' method returns here without asking.
            If misErrors > 0 Then Exit Sub

            mConf = MsgBox("Are You Sure, Cancel this document ?", MsgBoxStyle.YesNo, "Question")
            If mConf = MsgBoxResult.Yes Then
                misErrors = VariantType.Empty
                mErrMessage = ""
                mQuery = "Update ictran" & sYearTag & " set "
                mQuery = mQuery & "iscancel=1 "
                mQuery = mQuery & "Where vochtype='" & vochtype.Text & "' and vochno='" & vochno.Text & "' and brancode=" & Val(brancode.Text) & " "
                mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
                If Len(Trim(mErrMessage)) <= 0 Then
                    mQuery = "Update gltran" & sYearTag & " set "
                    mQuery = mQuery & "iscancel=1 "
                    mQuery = mQuery & "Where vochtype='" & vochtype.Text & "' and vochno='" & vochno.Text & "' and brancode=" & Val(brancode.Text) & " "
                    mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
                End If
                If Len(Trim(mErrMessage)) <= 0 Then
                    mQuery = "Update glmast" & sYearTag & " set "
                    mQuery = mQuery & "iscancel=1,"
                    mQuery += "cancuser='" & sUserId & "',"
                    ' The header also records who cancelled it and when, as text in yyyy/MM/dd
                    ' HH:mm format.
                    mQuery += "cancdttm='" & Format(Now, "yyyy/MM/dd HH:mm") & "' "
                    mQuery = mQuery & "Where vochtype='" & vochtype.Text & "' and vochno='" & vochno.Text & "' and brancode=" & Val(brancode.Text) & " "
                    mErrMessage = exec_sql(dsnCompType, dsnCompStr, mQuery)
                End If
                ' The link removal runs only after all three updates report no error; its own
                ' outcome is not checked here.
                If Len(Trim(mErrMessage)) <= 0 Then RemoveGLLink(brancode.Text, vochtype.Text, vochno.Text)

                ' On failure the error text goes both to the status bar and to a message box, and
                ' the form stays on the same voucher.
                If Len(Trim(mErrMessage)) > 0 Then
                    misErrors = misErrors + 1
                    txtMessage.Text = mErrMessage
                    MsgBox("Cancellation Failed ...... " & Trim(mErrMessage))
                    Exit Sub
                Else
                    MsgBox("Document Cancelled Seccessfully!")
                    ' Clearing the number before InitReco makes the lookup run on a blank number,
                    ' and RefrForm's number check then leaves the header fields cleared rather
                    ' than reloading the cancelled voucher.
                    Me.vochno.Text = ""
                    AddMode = VariantType.Empty 'Cancel Add Mode
                    CurRec = VariantType.Empty 'Cancel Edit Mode
                    InitReco()
                End If

            End If
        End If
    End Sub
#End Region

End Class
