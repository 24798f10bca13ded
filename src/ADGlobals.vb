Imports System.Configuration

Public Module ADGlobals

    'Login and company settings
    Public sYearTag As String = ""              'Table suffix, empty for the current year
    Public sUserId As String = ""
    Public sBranCode As String = ""             'Branch the program starts in
    Public sDTDefaultFMT As String = "yyyy/MM/dd"
    Public sDtQuery As String = "yyyy-MM-dd"    'Date format inside SQL
    Public sEdtdateAlow As Integer
    Public sReportLimitDays As Integer
    Public sQtyAlow As Integer
    Public sQtyCAlow As Integer
    Public sQtyPAlow As Integer
    Public sStaxAlow As Integer
    Public Inv_Itembase As String = ""
    Public scompnameprint As String = ""
    Public sPerdFrom As Date                    'Open period
    Public sPerdTo As Date
    Public sPurAcct As String = ""              'Purchase account of the ledger posting
    'Date picker
    Public SelectPickDate As Boolean
    Public sPickDate As Date

    Public Sub Main()
        dsnCompType = ConfigurationManager.AppSettings("dsnCompType")
        dsnCompStr = ConfigurationManager.AppSettings("dsnCompStr")
        sUserId = ConfigurationManager.AppSettings("UserId")
        sBranCode = ConfigurationManager.AppSettings("BranCode")
        GetCompSettings()
        Application.EnableVisualStyles()
        Application.Run(New POUpdtPUR)
    End Sub

    Public Sub GetCompSettings()
        Dim mtable As DataTable = getdata(dsnCompType, dsnCompStr, "select * from adcompany")
        With mtable.Rows(0)
            scompnameprint = .Item("compname")
            sQtyAlow = .Item("qtyalow")
            sQtyCAlow = .Item("qtycalow")
            sQtyPAlow = .Item("qtypalow")
            sStaxAlow = .Item("staxalow")
            sEdtdateAlow = .Item("edtdatealow")
            sReportLimitDays = .Item("reportlimitdays")
            Inv_Itembase = .Item("itembase")
            sPerdFrom = .Item("perdfrom")
            sPerdTo = .Item("perdto")
            sPurAcct = .Item("puracct")
        End With
    End Sub

    Public Function calcDiv(ByVal mNum As Double, ByVal mDen As Double) As Double
        calcDiv = IIf(mDen = 0, 0, mNum / mDen)
    End Function

    Public Function Calc_Divide(ByVal mNum As Double, ByVal mDen As Double) As Double
        Calc_Divide = calcDiv(mNum, mDen)
    End Function

    ''' <summary>
    ''' Opens the lookup dialog on the list of mKind and returns the key of the picked row. On
    ''' cancel, the code kinds return mValue and the voucher kinds (whose mValue is a voucher type)
    ''' return "". mField is the column the list is ordered by.
    ''' </summary>
    Public Function HelpShow(ByVal mKind As String, ByVal mFormName As String, ByVal mValue As String, ByVal mField As String, ByVal mBranCode As Integer, ByVal mFilter As String) As String
        Dim mQuery As String
        Dim mParams() As Object = {mBranCode}
        Dim mActive As String = "(iscancel is null or iscancel<=0) and (inactive is null or inactive<=0)"
        HelpShow = mValue
        Select Case LCase(mKind)
            Case "vochno"
                mQuery = "select vochno,vochdate,prtyname,salesamnt from glmast" & sYearTag & " where brancode=@p0 and vochtype=@p1"
                mParams = {mBranCode, mValue} : HelpShow = ""
            Case "pordno", "squoteno"
                mQuery = "select vochno,vochdate,refno,prtyname from glmast" & sYearTag & " where brancode=@p0 and vochtype=@p1 and (iscancel is null or iscancel<=0)"
                mParams = {mBranCode, IIf(LCase(mKind) = "pordno", "POR", "SQT")} : HelpShow = ""
            Case "acctcode"
                mQuery = "select acctcode,acctdesc from glaccts" & sYearTag & " where brancode=@p0"
            Case "brancode"
                mQuery = "select brancode,brandesc from adbranches"
            Case "locacode"
                mQuery = "select locacode,locadesc from icloca" & sYearTag & " where brancode=@p0 and " & mActive
            Case "itemcode"
                mQuery = "select itemcode,refitemcode,itemdesc,pkngunit from icitems" & sYearTag & " where " & mActive
            Case "refitemcode"
                mQuery = "select refitemcode,itemcode,itemdesc,pkngunit from icitems" & sYearTag & " where " & mActive
            Case "unitcode"
                mQuery = "select unitcode,unitdesc from icunits"
            Case Else
                Return ""
        End Select
        mQuery = mQuery & " order by " & mField
        Using mHelp As New ADHelp(getdata(dsnCompType, dsnCompStr, mQuery, mParams))
            If mHelp.ShowDialog() = DialogResult.OK Then HelpShow = mHelp.mPicked
        End Using
    End Function

    Public Function GetADBranches(ByVal mBranCode As String) As DataTable
        GetADBranches = getdata(dsnCompType, dsnCompStr, "select * from adbranches where brancode=@p0", Val(mBranCode))
    End Function

    'True when the date lies in the company's open period
    Public Function ChckPerd(ByVal mDate As Date) As Boolean
        ChckPerd = mDate.Date >= sPerdFrom And mDate.Date <= sPerdTo
    End Function

    'Next voucher number of the type in the branch, six digits
    Public Function ChckGLVno(ByVal mDate As Date, ByVal mVochType As String, ByVal mBranCode As String) As String
        Dim mtable As DataTable
        mtable = getdata(dsnCompType, dsnCompStr, "select max(vochno) as vochno from glmast" & sYearTag & " where vochtype=@p0 and brancode=@p1", mVochType, Val(mBranCode))
        ChckGLVno = Format(Val(IIf(IsDBNull(mtable.Rows(0).Item("vochno")), 0, mtable.Rows(0).Item("vochno"))) + 1, "000000")
    End Function

    ''' <summary>
    ''' Posts the voucher's ledger lines from its saved header and lines, replacing any it had.
    ''' PUR and IMP debit the purchase account (lines' net less invoice discount) and the cartage
    ''' account, and credit the party with the header's salesamnt; other types the other way round.
    ''' </summary>
    Public Sub GenrGLLink(ByVal mBranCode As String, ByVal mVochType As String, ByVal mVochNo As String)
        Dim mHead, mLines As DataTable
        Dim mSign As Integer = IIf(mVochType = "PUR" Or mVochType = "IMP", 1, -1)
        Dim mKey As String = "brancode=@p0 and vochtype=@p1 and vochno=@p2"
        RemoveGLLink(mBranCode, mVochType, mVochNo)
        mHead = getdata(dsnCompType, dsnCompStr, "select * from glmast" & sYearTag & " where " & mKey, Val(mBranCode), mVochType, mVochNo)
        If mHead.Rows.Count <= 0 Then Exit Sub
        mLines = getdata(dsnCompType, dsnCompStr, "select sum(netamnt) as netamnt from ictran" & sYearTag & " where (iscancel is null or iscancel<=0) and " & mKey, Val(mBranCode), mVochType, mVochNo)
        With mHead.Rows(0)
            Dim mAccts() As Object = {sPurAcct, .Item("cartcode"), .Item("corrcode")}
            Dim mAmnts() As Double = {mSign * (Val(IIf(IsDBNull(mLines.Rows(0).Item("netamnt")), 0, mLines.Rows(0).Item("netamnt"))) - Val(.Item("invdisca"))),
                                      mSign * Val(.Item("cartamnt")), -mSign * Val(.Item("salesamnt"))}
            Dim mtranno As Integer = 0
            For i As Integer = 0 To mAccts.Length - 1
                If mAmnts(i) = 0 Then Continue For
                mtranno = mtranno + 1
                exec_sql(dsnCompType, dsnCompStr, "insert into gltran" & sYearTag & "(brancode,vochtype,vochno,tranno,vochdate,acctcode,dramount,cramount,iscancel) values(@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,0)",
                         Val(mBranCode), mVochType, mVochNo, mtranno, .Item("vochdate"), mAccts(i), Math.Max(mAmnts(i), 0), Math.Max(-mAmnts(i), 0))
            Next
        End With
    End Sub

    Public Sub RemoveGLLink(ByVal mBranCode As String, ByVal mVochType As String, ByVal mVochNo As String)
        exec_sql(dsnCompType, dsnCompStr, "delete from gltran" & sYearTag & " where brancode=@p0 and vochtype=@p1 and vochno=@p2", Val(mBranCode), mVochType, mVochNo)
    End Sub

End Module
