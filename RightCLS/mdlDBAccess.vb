Imports System.Data.SqlClient
Imports System.IO

Public Module mdlDBAccess
    Public SqlConn As New SqlConnection
    Public SqlCMD As New SqlCommand
    Public wsgConnString As String = ""
    Public wsgCompanyDB As String = ""
    Public wsgConnSERVER As String = ""
    Public wsgConnDB As String = ""

    ' Callers read one reader at a time; the last one is closed before the next command runs.
    Private LastReader As SqlDataReader

    ''' <summary>
    ''' Builds the connection string, when it is empty, from RTSETTINGS.txt's SERVER= line and
    ''' wsgCompanyDB (the first DB= line when empty), and opens SqlConn.
    ''' </summary>
    Public Sub OpenConn()
        If wsgConnString = "" Then
            For Each sLine As String In File.ReadAllLines(Path.Combine(Application.StartupPath, "RTSETTINGS.txt"))
                If sLine.StartsWith("SERVER=", StringComparison.OrdinalIgnoreCase) Then
                    wsgConnSERVER = sLine.Substring(7).Trim
                ElseIf sLine.StartsWith("DB=", StringComparison.OrdinalIgnoreCase) AndAlso wsgCompanyDB = "" Then
                    wsgCompanyDB = sLine.Substring(3).Split(";"c)(0).Trim
                End If
            Next
            wsgConnDB = wsgCompanyDB
            wsgConnString = "Data Source=" & wsgConnSERVER & ";Initial Catalog=" & wsgCompanyDB & ";User ID=ObbeTor;Password=ObbeTor"
        End If
        If SqlConn.State <> ConnectionState.Closed Then SqlConn.Close()
        SqlConn.ConnectionString = wsgConnString
        SqlConn.Open()
    End Sub

    ' A command on the shared connection, opened when closed; values go in as @p0, @p1, ...
    Private Function NewCommand(ByVal sql As String, ByVal Values() As Object) As SqlCommand
        CloseDataReader(LastReader)
        If SqlConn.State <> ConnectionState.Open Then OpenConn()
        SqlCMD = New SqlCommand(sql, SqlConn)
        For i As Integer = 0 To Values.Length - 1
            SqlCMD.Parameters.AddWithValue("@p" & i, If(Values(i), DBNull.Value))
        Next
        Return SqlCMD
    End Function

    Public Function RDB_GetDataTable(ByVal sql As String, ByVal tableName As String, ByVal ParamArray Values() As Object) As DataTable
        Dim dt As New DataTable(tableName)
        Using da As New SqlDataAdapter(NewCommand(sql, Values))
            da.Fill(dt)
        End Using
        Return dt
    End Function

    Public Function RDB_GetDataReader(ByVal sql As String, ByVal ParamArray Values() As Object) As SqlDataReader
        LastReader = NewCommand(sql, Values).ExecuteReader()
        Return LastReader
    End Function

    Public Function RDB_ExecuteScalar(ByVal sql As String, ByVal ParamArray Values() As Object) As Object
        Return NewCommand(sql, Values).ExecuteScalar()
    End Function

    Public Function RDB_ReturnVal(ByVal sql As String, ByVal ParamArray Values() As Object) As Object
        Return RDB_ExecuteScalar(sql, Values)
    End Function

    ''' <summary>The first column of the first row as text; "" for no row or NULL.</summary>
    Public Function RDB_ReturnText(ByVal sql As String, ByVal ParamArray Values() As Object) As String
        Return NS(RDB_ExecuteScalar(sql, Values))
    End Function

    Public Function RDB_ExecuteNonQuery(ByVal sql As String, ByVal ParamArray Values() As Object) As Integer
        Return NewCommand(sql, Values).ExecuteNonQuery()
    End Function

    Public Sub CloseDataReader(ByVal dr As SqlDataReader)
        If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
    End Sub
End Module
