''' <summary>Picks a document type (INTT) of TTGroup: its TT_CD goes to wsgFind; cancel leaves "".</summary>
Public Class frmDocType
    Inherits Form

    Public TTGroup As String
    Friend WithEvents lstType As New ListBox
    Friend WithEvents cmdOK As New Button
    Friend cmdCancel As New Button

    Public Sub New()
        Me.Name = "frmDocType"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Size = New Size(360, 300)
        Me.Text = "Document Type"
        Me.BackColor = g_color
        ' Enter runs cmdOK's click, and Esc presses cmdCancel, whose DialogResult closes the
        ' dialog as Cancel.
        Me.AcceptButton = cmdOK
        Me.CancelButton = cmdCancel
        lstType.Dock = DockStyle.Fill
        Dim pnlButtons As New FlowLayoutPanel
        pnlButtons.Dock = DockStyle.Bottom
        pnlButtons.Height = 32
        pnlButtons.FlowDirection = FlowDirection.RightToLeft
        cmdOK.Text = "OK"
        cmdCancel.Text = "Cancel"
        cmdCancel.DialogResult = DialogResult.Cancel
        ' The flow runs right to left, so Cancel sits at the right edge with OK to its left.
        pnlButtons.Controls.AddRange(New Control() {cmdCancel, cmdOK})
        Me.Controls.Add(lstType)
        Me.Controls.Add(pnlButtons)
    End Sub

    Private Sub frmDocType_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' DisplayMember and ValueMember are set before DataSource, so the list binds with them at
        ' once.
        lstType.DisplayMember = "TT_DESC"
        lstType.ValueMember = "TT_CD"
        lstType.DataSource = RDB_GetDataTable("select TT_CD, TT_DESC from INTT where TT_GROUP=@p0 order by TT_CD", "", TTGroup)
    End Sub

    ''' <summary>
    ''' Double-clicking the list accepts the same way as OK.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click, lstType.DoubleClick
        ' This is Nothing when the group has no types; the dialog then stays open.
        If lstType.SelectedValue Is Nothing Then Exit Sub
        wsgFind = NS(lstType.SelectedValue)
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
