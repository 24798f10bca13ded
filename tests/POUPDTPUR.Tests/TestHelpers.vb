Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The tests' own database (filled from schema.sql and TestData.sql before each test), the form
''' opened as the start opens it, and the answers given to the dialogs a step opens.
''' </summary>
Friend Module TestHelpers

    Private Const mServer As String = "server=127.0.0.1;port=3306;uid=poupdtpur;pwd=poupdtpur;"
    Private ReadOnly mDir As String = AppDomain.CurrentDomain.BaseDirectory

    ' The database made anew, then the form as Sub Main opens it for the user.
    Public Function OpenForm(Optional ByVal mUser As String = "ADMIN") As POUpdtPUR
        dsnCompType = "MYSQL"
        dsnCompStr = mServer
        Assert.Equal("", exec_sql(dsnCompType, dsnCompStr, "drop database if exists poupdtpur_test; create database poupdtpur_test; use poupdtpur_test;" &
                                  File.ReadAllText(Path.Combine(mDir, "schema.sql")) & File.ReadAllText(Path.Combine(mDir, "TestData.sql"))))
        dsnCompStr = mServer & "database=poupdtpur_test;"
        sUserId = mUser
        sBranCode = "1"
        GetCompSettings()
        OpenForm = New POUpdtPUR
        OpenForm.Show()
        Application.DoEvents()
    End Function

    ' A new voucher: party S001, cartage C001 8, invoice discount 5%, two lines.
    Public Function EnterVoucher() As POUpdtPUR
        Dim f = OpenForm()
        f.cmdNew.PerformClick()
        f.corrcode.Text = "S001"
        f.cartcode.Text = "C001"
        f.cartamnt.Text = "8"
        f.BAdd1.PerformClick()
        TypeCell(f, 0, "locacode", "1")
        TypeCell(f, 0, "itemcode", "102")
        TypeCell(f, 0, "qty", "300")
        TypeCell(f, 0, "discpct", "10")
        f.BAdd1.PerformClick()
        TypeCell(f, 1, "itemcode", "101")
        TypeCell(f, 1, "qty", "25")
        f.invdiscp.Text = "5"
        Return f
    End Function

    Public Function Scalar(ByVal mSQL As String) As Object
        Dim mtable As DataTable = getdata(dsnCompType, dsnCompStr, mSQL)
        Return If(mtable.Rows.Count = 0, Nothing, mtable.Rows(0).Item(0))
    End Function

    ' Runs mStep; each dialog it opens goes, in turn, to the next answer, which closes it.
    ' Returns the texts of the dialogs (a message box's message, else the title).
    Public Function WithDialogs(ByVal mStep As Action, ByVal ParamArray mAnswers() As Action(Of Form)) As List(Of String)
        Dim mTexts As New List(Of String)
        Dim mSeen As New List(Of Form)
        Dim mTimer As New Timer With {.Interval = 50}
        AddHandler mTimer.Tick, Sub()
                                    For Each mForm As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If mForm.Modal And mForm.Visible And Not mSeen.Contains(mForm) Then
                                            mSeen.Add(mForm)
                                            Dim mField = mForm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                            mTexts.Add(If(mField Is Nothing, mForm.Text, CStr(mField.GetValue(mForm))))
                                            If mTexts.Count > mAnswers.Length Then mForm.Close() : Exit Sub
                                            mAnswers(mTexts.Count - 1)(mForm)
                                            Exit Sub
                                        End If
                                    Next
                                End Sub
        mTimer.Start()
        Try
            mStep()
            Application.DoEvents()
        Finally
            mTimer.Stop()
        End Try
        Return mTexts
    End Function

    ' Answers: press a message box's button, or pick the row of the lookup whose key is given.
    Public Function Press(ByVal mButton As String) As Action(Of Form)
        Return Sub(mForm) mForm.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = mButton).PerformClick()
    End Function

    Public Function Pick(ByVal mKey As String) As Action(Of Form)
        Return Sub(mForm)
                   Dim mHelp As ADHelp = mForm
                   mHelp.txtSearch.Text = mKey
                   mHelp.DataGridView1.CurrentCell = mHelp.DataGridView1.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = mKey).Cells(0)
                   mHelp.cmdOK.PerformClick()
               End Sub
    End Function

    ' Pick, after noting the keys the lookup offered in mList.
    Public Function PickListed(ByVal mKey As String, ByVal mList As List(Of String)) As Action(Of Form)
        Return Sub(mForm)
                   mList.AddRange(CType(mForm, ADHelp).DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)))
                   Pick(mKey)(mForm)
               End Sub
    End Function

    Public ReadOnly Ok As Action(Of Form) = Press("OK")
    Public ReadOnly Yes As Action(Of Form) = Press("Yes")
    Public ReadOnly Cancel As Action(Of Form) = Sub(mForm) CType(mForm, ADHelp).cmdCancel.PerformClick()

    ' Calls one of the form's own members that a test cannot reach otherwise (events it raises).
    Public Function CallPrivate(ByVal mObj As Object, ByVal mName As String, ByVal ParamArray mArgs() As Object) As Object
        Return mObj.GetType().GetMethod(mName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(mObj, mArgs)
    End Function

    ' Types mValue into a grid cell as a user does: edit, text, end of edit.
    Public Sub TypeCell(ByVal mForm As POUpdtPUR, ByVal mRow As Integer, ByVal mColumn As String, ByVal mValue As String)
        With mForm.DataGridView1
            .CurrentCell = .Rows(mRow).Cells(mColumn)
            .BeginEdit(True)
            .EditingControl.Text = mValue
            .EndEdit()
        End With
        Application.DoEvents()
    End Sub

    Public Function Cell(ByVal mForm As POUpdtPUR, ByVal mRow As Integer, ByVal mColumn As String) As Object
        Return mForm.DataGridView1.Rows(mRow).Cells(mColumn).Value
    End Function

End Module
