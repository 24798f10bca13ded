Imports MySql.Data.MySqlClient
Imports System.Text.RegularExpressions

Public Module DBFunctions

    Public dsnCompType As String    'Database type, "MYSQL" for MariaDB
    Public dsnCompStr As String     'Connection string

    ' SQL Server's two-argument isnull(x, y) is ifnull(x, y) for MySQL. Values of new SQL go as
    ' @p0, @p1 ... in the order given.
    Private Function PrepCommand(ByVal mType As String, ByVal mConn As MySqlConnection, ByVal mSQL As String, ByVal mParams() As Object) As MySqlCommand
        If UCase(mType) = "MYSQL" Then mSQL = Regex.Replace(mSQL, "\bisnull\s*\(", "ifnull(", RegexOptions.IgnoreCase)
        PrepCommand = New MySqlCommand(mSQL, mConn)
        For i As Integer = 0 To mParams.Length - 1
            PrepCommand.Parameters.AddWithValue("@p" & i, mParams(i))
        Next
    End Function

    ' A failing query gives an empty table, which the callers read as "no data".
    Public Function getdata(ByVal mType As String, ByVal mConnStr As String, ByVal mSQL As String, ByVal ParamArray mParams() As Object) As DataTable
        getdata = New DataTable
        Try
            Using mConn As New MySqlConnection(mConnStr)
                mConn.Open()
                Using mAdpt As New MySqlDataAdapter(PrepCommand(mType, mConn, mSQL, mParams))
                    mAdpt.Fill(getdata)
                End Using
            End Using
        Catch ex As MySqlException
            getdata = New DataTable
        End Try
    End Function

    ' Returns the error text, empty when the SQL (one statement or many separated by ;) ran.
    Public Function exec_sql(ByVal mType As String, ByVal mConnStr As String, ByVal mSQL As String, ByVal ParamArray mParams() As Object) As String
        exec_sql = ""
        Try
            Using mConn As New MySqlConnection(mConnStr)
                mConn.Open()
                PrepCommand(mType, mConn, mSQL, mParams).ExecuteNonQuery()
            End Using
        Catch ex As Exception
            exec_sql = ex.Message
        End Try
    End Function

    Public Function check_tranexist(ByVal mType As String, ByVal mConnStr As String, ByVal mTable As String, ByVal mWhere As String) As Boolean
        check_tranexist = getdata(mType, mConnStr, "select 1 from " & mTable & " where " & mWhere & " limit 1").Rows.Count > 0
    End Function

End Module
