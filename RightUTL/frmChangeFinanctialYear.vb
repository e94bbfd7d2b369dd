''' <summary>Picks an open financial year (rtyear): it becomes wsgFinYear and shows in the status bar.</summary>
Public Class frmChangeFinanctialYear
    Inherits Form

    Friend cmbFinYear As New ComboBox
    Friend WithEvents cmdOK As New Button

    Public Sub New()
        Me.Name = "frmChangeFinanctialYear"
        Me.Text = "Change Financial Year"
        Me.Size = New Size(380, 120)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.AcceptButton = cmdOK
        cmbFinYear.DropDownStyle = ComboBoxStyle.DropDownList
        cmbFinYear.SetBounds(10, 12, 340, 21)
        cmdOK.Text = "OK"
        cmdOK.SetBounds(275, 45, 75, 25)
        Me.Controls.Add(cmbFinYear)
        Me.Controls.Add(cmdOK)
    End Sub

    Private Sub frmChangeFinanctialYear_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        cmbFinYear.DisplayMember = "YR_TEXT"
        cmbFinYear.ValueMember = "YR_CD"
        ' The <> 'N' test also leaves out rows whose status is NULL. The newest start date comes
        ' first.
        Dim dt As DataTable = RDB_GetDataTable("select YR_CD, YR_ST, YR_END from rtyear where yr_status <> 'N' order by yr_st desc", "")
        ' The display column is added after filling and set row by row below.
        dt.Columns.Add("YR_TEXT")
        For Each r As DataRow In dt.Rows
            ' Each entry reads "(code) start - end", with both dates in dd/MMM/yyyy form.
            r("YR_TEXT") = "(" & r("YR_CD") & ") " & Format(r("YR_ST"), "dd/MMM/yyyy") & " - " & Format(r("YR_END"), "dd/MMM/yyyy")
        Next
        cmbFinYear.DataSource = dt
        ' The current year is preselected when it is among the open years.
        cmbFinYear.SelectedValue = wsgFinYear
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        ' There is no value when no open year exists, and the form stays open.
        If cmbFinYear.SelectedValue Is Nothing Then Exit Sub
        wsgFinYear = NS(cmbFinYear.SelectedValue)
        ' The status bar is rebuilt after wsgFinYear changes, so it shows the new year.
        wsgMDIMain.AddStatusLabels()
        Me.Close()
    End Sub
End Class
