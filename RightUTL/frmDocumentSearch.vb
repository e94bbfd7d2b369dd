''' <summary>The documents (DMSDOCS) by attachment class and document type.</summary>
Public Class frmDocumentSearch
    Inherits Form

    Friend dgvDocs As New CustomDGV

    Public Sub New()
        Me.Name = "frmDocumentSearch"
        dgvDocs.Dock = DockStyle.Fill
        dgvDocs.ReadOnly = True
        dgvDocs.AllowUserToAddRows = False
        dgvDocs.RowHeadersVisible = False
        Me.Controls.Add(dgvDocs)
    End Sub

    ''' <summary>attClass "FS" or "DF"; docType a type code or "%" for all.</summary>
    Public Sub DisplayDMS(ByVal attClass As String, ByVal docType As String)
        dgvDocs.DataSource = RDB_GetDataTable("select DOC_TYPE, DOC_NO, DOC_NAME, DOC_DATE, DOC_USER from DMSDOCS where ATT_CLASS=@p0 and DOC_TYPE like @p1 order by DOC_TYPE, DOC_NO", "", attClass, docType)
        ArrengeDgv(dgvDocs, {"Type", "Doc No", "Document", "Date", "By"}, {15, 15, 40, 15, 15}, {"L", "L", "L", "C", "L"}, {"", "", "", "dd/MM/yyyy", ""})
    End Sub
End Class
