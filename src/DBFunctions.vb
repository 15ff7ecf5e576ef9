''' <summary>
''' Database access of the program over MySQL/MariaDB. dsnCompType names the kind of database,
''' dsnCompStr is the connection string. Values given after the SQL are sent as parameters
''' @p0, @p1, ...
''' </summary>
Public Module DBFunctions
    Public dsnCompType As String = "MYSQL"
    Public dsnCompStr As String = ""

    Private Function NewCommand(ByVal conn As MySqlConnection, ByVal sql As String, ByVal args() As Object) As MySqlCommand
        Dim cmd As New MySqlCommand(sql, conn)
        For i As Integer = 0 To args.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, args(i))
        Next
        Return cmd
    End Function

    ''' <summary>
    ''' Returns the rows of the query; on an error shows it and returns an empty table.
    ''' </summary>
    Public Function getdata(ByVal sType As String, ByVal sConn As String, ByVal sql As String, ByVal ParamArray args() As Object) As DataTable
        Dim dt As New DataTable
        Try
            Using conn As New MySqlConnection(sConn), da As New MySqlDataAdapter(NewCommand(conn, sql, args))
                da.Fill(dt)
            End Using
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Database")
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Runs a statement; returns "" on success, else the error text.
    ''' </summary>
    Public Function exec_sql(ByVal sType As String, ByVal sConn As String, ByVal sql As String) As String
        Try
            Using conn As New MySqlConnection(sConn)
                conn.Open()
                NewCommand(conn, sql, New Object() {}).ExecuteNonQuery()
            End Using
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' First column of the first row as text, "" for none or NULL; a date in sDtQuery format.
    ''' </summary>
    Public Function getitem(ByVal sType As String, ByVal sConn As String, ByVal sql As String, ByVal ParamArray args() As Object) As String
        Dim dt As DataTable = getdata(sType, sConn, sql, args)
        If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)(0)) Then Return ""
        If TypeOf dt.Rows(0)(0) Is Date Then Return Format(dt.Rows(0)(0), sDtQuery)
        Return CStr(dt.Rows(0)(0))
    End Function

    Public Function check_tranexist(ByVal sType As String, ByVal sConn As String, ByVal sTable As String, ByVal sWhere As String) As Boolean
        Return Val(getitem(sType, sConn, "select count(*) from " & sTable & " where " & sWhere)) > 0
    End Function

    Public Function GetStockTypes() As DataTable
        Return getdata(dsnCompType, dsnCompStr, "select stocktypecode,stocktypedesc from icstocktypes order by stocktypecode")
    End Function

    Public Function GetADBranches(ByVal brancode As String) As DataTable
        Return getdata(dsnCompType, dsnCompStr, "select brancode,brandesc from adbranches where brancode=@p0", Val(brancode))
    End Function

    ''' <summary>
    ''' False when the date falls on or before the latest posted date of adsetup.
    ''' </summary>
    Public Function ChckPerd(ByVal dDate As Date) As Boolean
        Dim maxpd As String = getitem(dsnCompType, dsnCompStr, "select max(postdate) from adsetup")
        Return Len(maxpd) = 0 OrElse Format(dDate, sDtQuery) > maxpd
    End Function

    ''' <summary>
    ''' Next voucher number of the branch and type: the highest plus one, six digits wide so that
    ''' text order is number order.
    ''' </summary>
    Public Function ChckGLVno(ByVal dDate As Date, ByVal vochtype As String, ByVal brancode As String) As String
        Dim maxno As String = getitem(dsnCompType, dsnCompStr, "select max(vochno) from glmast" & sYearTag & " where brancode=@p0 and vochtype=@p1", Val(brancode), vochtype)
        Return Format(Val(maxno) + 1, "000000")
    End Function
End Module
