''' <summary>The installation's registration: set by ValidateCompany and frmRegistration.</summary>
Public Module TormeVan
    Public wsgCompanyName As String = ""
    Public wsgCompanyKey As String = ""
    Public wsgCompanyDemo As Boolean
    Public wsgCompanyExpDate As Date

    ''' <summary>Stores an acparam value, adding the key when it is missing.</summary>
    Public Sub UpdateAcParam(ByVal key As String, ByVal value As String)
        If RDB_ExecuteNonQuery("update acparam set PARAM_VALUE=@p1 where PARAM_KEY=@p0", key, value) = 0 Then
            RDB_ExecuteNonQuery("insert into acparam (PARAM_KEY, PARAM_VALUE) values (@p0, @p1)", key, value)
        End If
    End Sub
End Module
