''' <summary>
''' One task of the user's task list (JBTASKD) with its document; in edit mode the task can be
''' marked done.
''' </summary>
Public Class frmTaskUpdation
    Inherits Form

    ''' <summary>
    ''' The caller sets these fields before calling displaydoc. PnlColspd True hides the document
    ''' grid.
    ''' </summary>
    Public PnlColspd As Boolean
    Public InEditMode As Boolean
    Public txt_DocType As String = ""
    Public txt_Type As String = ""
    Public txt_DocNo As String = ""
    Public dtp_TaskDt As Date
    Public txt_Particulars As String = ""
    ''' <summary>
    ''' The table is bound as given on each displaydoc.
    ''' </summary>
    Public TaskDocs_Dt As DataTable

    Friend lblTask As New Label
    Friend dgvTasks As New CustomDGV
    Friend WithEvents cmdDone As New Button
    ''' <summary>
    ''' Kept as text so cmdDone can update and redisplay the same task.
    ''' </summary>
    Private TaskID As String = ""

    Public Sub New()
        Me.Name = "frmTaskUpdation"
        lblTask.Dock = DockStyle.Top
        lblTask.Height = 110
        dgvTasks.Dock = DockStyle.Fill
        dgvTasks.ReadOnly = True
        dgvTasks.AllowUserToAddRows = False
        dgvTasks.RowHeadersVisible = False
        cmdDone.Text = "Mark as Done"
        cmdDone.Dock = DockStyle.Bottom
        Me.Controls.Add(dgvTasks)
        Me.Controls.Add(cmdDone)
        Me.Controls.Add(lblTask)
    End Sub

    ''' <summary>Shows the task; "" shows none.</summary>
    Public Sub displaydoc(ByVal taskID As String)
        Me.TaskID = taskID
        dgvTasks.Visible = Not PnlColspd
        dgvTasks.DataSource = TaskDocs_Dt
        ' The button and label are reset before the early exits, so an empty ID or a missing task
        ' leaves a blank label and a disabled button.
        cmdDone.Enabled = False
        lblTask.Text = ""
        If taskID = "" Then Exit Sub
        ' The ID must be numeric text, or CInt throws.
        Dim dt As DataTable = RDB_GetDataTable("select TD_TASK, TD_DUEDT, TD_DONE from JBTASKD where TD_ID=@p0", "", CInt(taskID))
        If dt.Rows.Count = 0 Then Exit Sub
        ' A NULL due date shows "Open". TD_DONE that is NULL or not a number counts as 0 through
        ' NZ and shows "Pending".
        lblTask.Text = "Document : " & txt_DocType & " " & txt_Type & " " & txt_DocNo & " of " & Format(dtp_TaskDt, "dd/MM/yyyy") & vbCrLf &
            "Particulars : " & txt_Particulars & vbCrLf &
            "Task : " & NS(dt.Rows(0)("TD_TASK")) & vbCrLf &
            "Due : " & If(NS(dt.Rows(0)("TD_DUEDT")) = "", "Open", Format(dt.Rows(0)("TD_DUEDT"), "dd/MM/yyyy")) & vbCrLf &
            "Status : " & If(NZ(dt.Rows(0)("TD_DONE")) = 0, "Pending", "Done")
        ' The button is enabled only in edit mode for a pending task, so cmdDone always has a
        ' loaded TaskID.
        cmdDone.Enabled = InEditMode AndAlso NZ(dt.Rows(0)("TD_DONE")) = 0
    End Sub

    Private Sub cmdDone_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDone.Click
        RDB_ExecuteNonQuery("update JBTASKD set TD_DONE=1 where TD_ID=@p0", CInt(TaskID))
        ' Redisplaying shows the task as Done and disables the button again.
        displaydoc(TaskID)
        wsgMDIMain.RefreshInBoxAll()
    End Sub
End Class
