''' <summary>rits_HELP's dialog: a filter box over a read-only grid.</summary>
Public Class frmHelp
    Inherits Form

    Friend WithEvents txtFilter As New TextBox
    Friend WithEvents dgvHelp As New CustomDGV

    Public Sub New()
        Me.Name = "frmHelp"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Size = New Size(600, 400)
        ' KeyPreview lets the form's KeyDown see Enter and Esc even while the filter box or the
        ' grid has focus.
        Me.KeyPreview = True
        Me.BackColor = g_color
        txtFilter.Dock = DockStyle.Top
        dgvHelp.Dock = DockStyle.Fill
        dgvHelp.ReadOnly = True
        dgvHelp.AllowUserToAddRows = False
        dgvHelp.RowHeadersVisible = False
        dgvHelp.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgvHelp.MultiSelect = False
        Me.Controls.Add(dgvHelp)
        Me.Controls.Add(txtFilter)
    End Sub

    Private Sub txtFilter_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtFilter.TextChanged
        ' The source must be a DataView, as rits_HELP sets it from dt.DefaultView.
        Dim dv As DataView = dgvHelp.DataSource
        Dim rf As New List(Of String)
        For Each c As DataColumn In dv.Table.Columns
            ' Only string columns are searched, and quotes are doubled. Typing ab over string
            ' columns Code and Name gives "[Code] LIKE '%ab%' OR [Name] LIKE '%ab%'".
            If c.DataType Is GetType(String) Then rf.Add("[" & c.ColumnName & "] LIKE '%" & txtFilter.Text.Replace("'", "''") & "%'")
        Next
        ' With no string columns the filter is empty, and every row shows.
        dv.RowFilter = String.Join(" OR ", rf)
    End Sub

    Private Sub frmHelp_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                ' Setting DialogResult ends the modal loop, and rits_HELP then reads the grid's
                ' current row.
                Me.DialogResult = DialogResult.OK
            Case Keys.Escape
                Me.DialogResult = DialogResult.Cancel
        End Select
    End Sub

    Private Sub dgvHelp_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvHelp.CellDoubleClick
        ' RowIndex -1 is the header row, so double-clicking a header does nothing.
        If e.RowIndex >= 0 Then Me.DialogResult = DialogResult.OK
    End Sub
End Class
