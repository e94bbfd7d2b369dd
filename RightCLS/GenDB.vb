''' <summary>
''' A dashboard: the user's dashboards (rtdbmast through rtdbuser) by caption, index 0 for none;
''' choosing one runs its query and shows the rows.
''' </summary>
Public Class GenDB
    Inherits UserControl

    ' A tool strip: its items click even while the dashboards are hidden, as MDIMain's load does.
    Public WithEvents cmbGDBList As New ToolStripComboBox
    Public WithEvents cmbType As New ToolStripComboBox
    Public WithEvents cmdMaxRestore As New ToolStripButton
    ''' <summary>
    ''' The grid is read-only and has no new-row line, and its DataSource is replaced each time a
    ''' dashboard is picked.
    ''' </summary>
    Private dgvGDB As New CustomDGV
    ''' <summary>
    ''' True while this dashboard is maximised in its parent layout; each click of cmdMaxRestore
    ''' flips it.
    ''' </summary>
    Private blnMax As Boolean

    Public Sub New()
        Dim tsTop As New ToolStrip
        tsTop.GripStyle = ToolStripGripStyle.Hidden
        cmbGDBList.DropDownStyle = ComboBoxStyle.DropDownList
        cmbGDBList.Width = 200
        cmbType.DropDownStyle = ComboBoxStyle.DropDownList
        cmbType.Width = 80
        cmdMaxRestore.Text = "Maximise"
        tsTop.Items.AddRange(New ToolStripItem() {cmbGDBList, cmbType, cmdMaxRestore})
        dgvGDB.Dock = DockStyle.Fill
        dgvGDB.ReadOnly = True
        dgvGDB.AllowUserToAddRows = False
        dgvGDB.RowHeadersVisible = False
        dgvGDB.BackgroundColor = Color.AliceBlue
        ' The fill grid is added before the tool strip, which docks to the top by default, so the
        ' strip keeps the top edge and the grid takes the rest.
        Me.Controls.Add(dgvGDB)
        Me.Controls.Add(tsTop)
    End Sub

    Public Sub InitGDB()
        cmbGDBList.Items.Clear()
        ' Index 0 is the blank entry that means no dashboard.
        cmbGDBList.Items.Add("")
        ' Only dashboards linked to g_User through rtdbuser are listed, sorted by caption.
        For Each r As DataRow In RDB_GetDataTable("select db_Caption from rtdbmast join rtdbuser on rtdbmast.db_Code=rtdbuser.db_Code where db_user=@p0 order by db_Caption", "", g_User).Rows
            cmbGDBList.Items.Add(NS(r(0)))
        Next
        cmbType.Items.Clear()
        cmbType.Items.Add("Grid")
        cmbType.SelectedIndex = 0
        ' Items.Clear left no selection, so this assignment raises SelectedIndexChanged, which
        ' empties the grid.
        cmbGDBList.SelectedIndex = 0
    End Sub

    Public ReadOnly Property RowCount As Integer
        Get
            Return dgvGDB.Rows.Count
        End Get
    End Property

    Private Sub cmbGDBList_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbGDBList.SelectedIndexChanged
        Try
            ' The grid is cleared first, so a blank pick or a failed query leaves it empty rather
            ' than showing the previous dashboard's rows.
            dgvGDB.DataSource = Nothing
            If cmbGDBList.SelectedIndex <= 0 Then Exit Sub
            ' The dashboard's SQL is read from rtdbmast by its caption and then run with no
            ' parameters. An error from either query goes to the message box below.
            dgvGDB.DataSource = RDB_GetDataTable(RDB_ReturnText("select db_Query from rtdbmast where db_Caption=@p0", cmbGDBList.SelectedItem), "")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>Makes this dashboard fill its table layout, and restores the layout.</summary>
    Private Sub cmdMaxRestore_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdMaxRestore.Click
        ' Outside a TableLayoutPanel nothing happens, and blnMax is not flipped.
        Dim tlp As TableLayoutPanel = TryCast(Parent, TableLayoutPanel)
        If tlp Is Nothing Then Exit Sub
        blnMax = Not blnMax
        Dim pos As TableLayoutPanelCellPosition = tlp.GetPositionFromControl(Me)
        For i As Integer = 0 To tlp.ColumnStyles.Count - 1
            ' For a 2x2 layout with this control at column 1: maximising gives column widths 0 and
            ' 100, and restoring gives 50 and 50, whatever the widths were before.
            tlp.ColumnStyles(i).Width = If(Not blnMax, 50, If(i = pos.Column, 100, 0))
        Next
        For i As Integer = 0 To tlp.RowStyles.Count - 1
            tlp.RowStyles(i).Height = If(Not blnMax, 50, If(i = pos.Row, 100, 0))
        Next
        For Each c As Control In tlp.Controls
            ' While maximised only this control stays visible; restoring shows every control in
            ' the layout.
            c.Visible = Not blnMax OrElse c Is Me
        Next
        cmdMaxRestore.Text = If(blnMax, "Restore", "Maximise")
    End Sub
End Class
