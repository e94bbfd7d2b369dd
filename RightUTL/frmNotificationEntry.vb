''' <summary>The user's unread notifications (DMSNOTIFYH) of one document type and subject.</summary>
Public Class frmNotificationEntry
    Inherits Form

    Friend dgvNotify As New CustomDGV
    Friend WithEvents cmdMarkRead As New Button
    ''' <summary>
    ''' DocType and Subject are kept from the last SetFilter so that marking a row can rebuild the
    ''' same tag and requery.
    ''' </summary>
    Private DocType As String
    Private Subject As String

    Public Sub New()
        Me.Name = "frmNotificationEntry"
        dgvNotify.Dock = DockStyle.Fill
        dgvNotify.ReadOnly = True
        dgvNotify.AllowUserToAddRows = False
        dgvNotify.RowHeadersVisible = False
        dgvNotify.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        cmdMarkRead.Text = "Mark as Read"
        cmdMarkRead.Dock = DockStyle.Bottom
        Me.Controls.Add(dgvNotify)
        Me.Controls.Add(cmdMarkRead)
    End Sub

    ''' <summary>Tag of an Alerts node: "Notifications;doc type;subject".</summary>
    Public Sub SetFilter(ByVal tag As String)
        ' The tag needs at least three parts; the first is not read.
        Dim s() As String = tag.Split(";"c)
        DocType = s(1)
        Subject = s(2)
        ' Only unread rows, where TH_FLAG is NULL or empty, for the current user are listed,
        ' oldest first.
        dgvNotify.DataSource = RDB_GetDataTable("select TH_ID, TH_DOC_NO, TH_DATETIME, TH_FROM_USER, TH_REMARKS from DMSNOTIFYH where TH_TO_USER=@p0 and TH_DOC_TY=@p1 and TH_SUBJECT=@p2 and isnull(TH_FLAG,'')='' order by TH_DATETIME", "", g_User, DocType, Subject)
        ' Width 0 hides the ID column, but it stays in the bound rows for marking.
        ArrengeDgv(dgvNotify, {"ID", "Doc No", "Date", "From", "Remarks"}, {0, 20, 20, 20, 40}, {"L", "L", "L", "L", "L"}, Nothing)
    End Sub

    Private Sub cmdMarkRead_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdMarkRead.Click
        If dgvNotify.CurrentRow Is Nothing Then Exit Sub
        ' TH_ID comes from the bound row rather than a cell, since its column is hidden.
        RDB_ExecuteNonQuery("update DMSNOTIFYH set TH_FLAG='Y' where TH_ID=@p0", CType(dgvNotify.CurrentRow.DataBoundItem, DataRowView)("TH_ID"))
        ' The requery drops the row just flagged 'Y'.
        SetFilter("Notifications;" & DocType & ";" & Subject)
        ' The main window's inbox counts are refreshed after the change.
        wsgMDIMain.RefreshInBoxAll()
    End Sub
End Class
