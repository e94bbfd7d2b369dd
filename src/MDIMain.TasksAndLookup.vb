' Hosts other forms as borderless pages in the main window's tab control, builds the Tasks
' drop-down from the current user's task inbox, and runs a pop-up lookup grid tied to a text box.
' AddTaskTab reads the blnMenuClick flag to decide where a new page goes, and MenuItemTask_Click
' sets that flag to True only while it opens a task form. The lookup uses one shared DGV. Class
' fields hold its target text box, that box's prior text and MaxLength, the Enter flag and the
' optional CustomDGV from ShowHelpDgv until CloseDgv. ShowHelpDgv attaches the text-box handlers
' that CloseDgv later removes. CloseDgv then writes back or restores the text and resets every
' shared field, so the next lookup starts from nothing.
Imports System.Threading
Imports RightCLS
Imports RightCLS.MdlGeneral
Imports System.Data.SqlClient
Imports RightCLS.mdlDBAccess
Imports System.Drawing.Printing
Imports RightUTL

Partial Public Class MDIMain
    Inherits System.Windows.Forms.Form

#Region "USER DEFINED FUNCTIONS"

#Region "ADD TASK TAB"

    ''' <summary>
    ''' Embeds frm as a borderless, non-top-level child that fills a new page, replacing any page
    ''' already keyed to the same MenuID and TTType pair. The key is the page Name MenuID &amp;
    ''' TTType, so MenuID "M10" with TTType "SI" keys as "M10SI". It returns False when too many
    ''' pages are open or anything throws, and True only if the form is still alive after being
    ''' shown.
    ''' </summary>
    Function AddTaskTab(ByVal frm As Form, ByVal FormMode As String, ByVal TTType As String, ByVal MenuID As String, ByVal Title As String)
        Try
            ' Reopening the same menu with the same task type replaces the page rather than adding
            ' a second one.
            If Me.TabControl1.TabPages.ContainsKey(MenuID & TTType) Then
                Dim oldTab As TabPage = Me.TabControl1.TabPages(MenuID & TTType)
                Me.TabControl1.TabPages.Remove(oldTab)
                ' The replaced tab's form goes with it.
                oldTab.Dispose()
            End If
            ' The limit is checked after any replaced page is removed, so a replacement never
            ' trips it. A new page is refused once 21 are open, so the control holds at most 21.
            If Me.TabControl1.TabCount > 20 Then
                MsgBox("Maximum Tab count reached. Please close some of the tabs before opening more.")
                Return False
            End If

            Dim tb As New TabPage
            ' No MdiParent: Mono refuses a form with an MDI parent inside a tab page.
            frm.TopLevel = False
            ' frm.Tag records the caller's TTType before the lookup below overwrites the variable,
            ' while the page Tag holds MenuID and TTType only.
            frm.Tag = FormMode + ";" + TTType + ";" + MenuID
            tb.Tag = MenuID + ";" + TTType
            frm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            frm.WindowState = FormWindowState.Normal
            frm.Height = 500
            frm.Width = 980
            frm.BackColor = g_color
            tb.Name = MenuID & TTType

            ' TTType is reused here for the INTT code used in the titles below. The title shows it
            ' in brackets only when this lookup yields a non-empty code, so Title "Invoice" with
            ' code "SI" gives "Invoice(SI)    ".
            TTType = RDB_ReturnText("SELECT TT_CD FROM INTT WHERE TT_CD='" & Replace(TTType, "'", "''") & "' AND TT_GROUP<>'MAS'")

            '4 spaces are added after the text to create a gap for the mousepointer so that the close button could be clicked easily
            tb.Text = Title & IIf(TTType = "", "    ", "(" & TTType & ")    ")
            frm.Text = Title & IIf(TTType = "", "    ", "(" & TTType & ")    ")

            frm.TopLevel = False
            frm.WindowState = FormWindowState.Normal
            frm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            frm.Top = 0
            frm.Left = 0
            ' The form takes the page's current size, and the four-side anchor keeps it filling
            ' the page as the tab control resizes.
            frm.Width = tb.Width
            frm.Height = tb.Height
            frm.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
            tb.Controls.Add(frm)
            frm.BringToFront()
            frm.Show()
            Dim indx As Integer

            ' blnMenuClick True appends the page at the end. False inserts it directly after the
            ' currently selected page.
            If blnMenuClick = True Then
                Me.TabControl1.TabPages.Add(tb)
                indx = Me.TabControl1.TabPages.Count - 1
            Else
                indx = Me.TabControl1.SelectedIndex + 1
                Me.TabControl1.TabPages.Insert(indx, tb)
            End If

            ' No BringToFront on the page: under Mono it moves the page to the first tab.
            Me.TabControl1.SelectedTab = tb
            ' indx is where the page was just placed, so selecting by index lands on the same
            ' page.
            Me.TabControl1.SelectedTab = Me.TabControl1.TabPages(indx)
            Me.TabControl1.TabPages(indx).AutoScroll = True

            AddHandler frm.Closed, AddressOf MdiChild_Closed

            'Reduce flickering during window resize
            Me.SetStyle(ControlStyles.UserPaint, True)

            ' A form that closed itself while being shown is disposed by now, so the caller gets
            ' False.
            If frm.IsDisposed = False Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try

    End Function

#End Region

#Region "REFRESH MENU"


    ''' <summary>
    ''' Sets only the Tasks caption, from the database function's count for the current user and
    ''' today's date. The drop-down items are left untouched.
    ''' </summary>
    Private Sub RefreshTaskMenu()
        tsTasks.Text = "Tasks (" & RDB_ReturnVal("select dbo.rtfn_MyTasksCount ('" & Replace(g_User, "'", "''") & "'," & SqlDate(Today) & ")") & ")"
    End Sub

#End Region

#Region "REFRESH TASK"


    ''' <summary>
    ''' Rebuilds the Tasks drop-down from rtsp_MyTasksInbox. Each row becomes an item under one of
    ''' six buckets chosen by taskTy, and each bucket's count is the sum of its rows' taskCount.
    ''' Buckets appear in the fixed order Open, Over Due, Today, Tomorrow, This Week, Later. An
    ''' error before the final caption line leaves the caption as plain "Tasks".
    ''' </summary>
    Private Sub RefreshTask()
        Me.tsTasks.Text = "Tasks"
        Dim dr As SqlDataReader = Nothing
        Try
            Dim opentcount As Integer = 0
            Dim ODTCount As Integer = 0
            Dim tdycount As Integer = 0
            Dim tmorwcount As Integer = 0
            Dim thiswkcount As Integer = 0
            Dim latercount As Integer = 0

            ' Cleared before the query, so a failed or empty read leaves an empty drop-down rather
            ' than stale items.
            tsTasks.DropDownItems.Clear()

            dr = RDB_GetDataReader("rtsp_MyTasksInbox '" & Replace(g_User, "'", "''") & "','" & SD(Now()) & "'")
            If dr.HasRows Then
                Dim m_MenuItem1 As New ToolStripMenuItem() 'OPEN MENU
                m_MenuItem1.Name = "OPEN"
                Dim m_MenuItem2 As New ToolStripMenuItem() 'overdue MENU
                m_MenuItem2.Name = "OVERDUE"
                Dim m_MenuItem3 As New ToolStripMenuItem() 'today MENU
                m_MenuItem3.Name = "TODAY"
                Dim m_MenuItem4 As New ToolStripMenuItem() 'tomorrow MENU
                m_MenuItem4.Name = "TOMORROW"
                Dim m_MenuItem5 As New ToolStripMenuItem() 'thisweek MENU
                m_MenuItem5.Name = "THISWEEK"
                Dim m_MenuItem6 As New ToolStripMenuItem() 'later MENU
                m_MenuItem6.Name = "LATER"

                While (dr.Read())
                    Dim itm As New ToolStripMenuItem
                    itm.Text = dr("taskName")
                    ' The Tag set below is what MenuItemTask_Click splits into TT_CD, OPENTASKS or
                    ' TASKSTODO, and the bucket name, so it must keep exactly three semicolon
                    ' parts.
                    itm.Name = dr("TT_CD")
                    AddHandler itm.Click, AddressOf MenuItemTask_Click
                    ' A row whose taskTy matches none of the six values still gets an item, but
                    ' that item is never added to any menu.
                    If dr("taskTy") = "OPEN" Then
                        itm.Tag = dr("TT_CD") & ";OPENTASKS;OPEN"
                        m_MenuItem1.DropDownItems.Add(itm)
                        opentcount += NZ(dr("taskCount"))
                    ElseIf dr("taskTy") = "OVERDUE" Then
                        itm.Tag = dr("TT_CD") & ";TASKSTODO;" & dr("taskTy")
                        m_MenuItem2.DropDownItems.Add(itm)
                        ODTCount += NZ(dr("taskCount"))
                    ElseIf dr("taskTy") = "TODAY" Then
                        itm.Tag = dr("TT_CD") & ";TASKSTODO;" & dr("taskTy")
                        m_MenuItem3.DropDownItems.Add(itm)
                        tdycount += NZ(dr("taskCount"))
                    ElseIf dr("taskTy") = "TOMORROW" Then
                        itm.Tag = dr("TT_CD") & ";TASKSTODO;" & dr("taskTy")
                        m_MenuItem4.DropDownItems.Add(itm)
                        tmorwcount += NZ(dr("taskCount"))
                    ElseIf dr("taskTy") = "THISWEEK" Then
                        itm.Tag = dr("TT_CD") & ";TASKSTODO;" & dr("taskTy")
                        m_MenuItem5.DropDownItems.Add(itm)
                        thiswkcount += NZ(dr("taskCount"))
                    ElseIf dr("taskTy") = "LATER" Then
                        itm.Tag = dr("TT_CD") & ";TASKSTODO;" & dr("taskTy")
                        m_MenuItem6.DropDownItems.Add(itm)
                        latercount += NZ(dr("taskCount"))
                    End If
                End While
                ' A bucket is shown only when its summed count is above zero, so a bucket whose
                ' rows all count zero is dropped even though it holds items.
                If opentcount > 0 Then
                    m_MenuItem1.Text = "Open Tasks (" & opentcount & ")"
                    tsTasks.DropDownItems.Add(m_MenuItem1)
                End If
                If ODTCount > 0 Then
                    m_MenuItem2.Text = "Over Due (" & ODTCount & ")"
                    tsTasks.DropDownItems.Add(m_MenuItem2)
                End If
                If tdycount > 0 Then
                    m_MenuItem3.Text = "Today (" & tdycount & ")"
                    tsTasks.DropDownItems.Add(m_MenuItem3)
                End If
                If tmorwcount > 0 Then
                    m_MenuItem4.Text = "Tomorrow (" & tmorwcount & ")"
                    tsTasks.DropDownItems.Add(m_MenuItem4)
                End If
                If thiswkcount > 0 Then
                    m_MenuItem5.Text = "This Week (" & thiswkcount & ")"
                    tsTasks.DropDownItems.Add(m_MenuItem5)
                End If
                If latercount > 0 Then
                    m_MenuItem6.Text = "Later (" & latercount & ")"
                    tsTasks.DropDownItems.Add(m_MenuItem6)
                End If
                ' The caption total adds only Over Due, This Week and Later. For example, Open 2,
                ' Over Due 1, Today 3, This Week 4 and Later 0 give "Tasks (5)", while Today's and
                ' Open's counts appear only in their submenus.
                tsTasks.Text = "Tasks (" & latercount + thiswkcount + ODTCount & ")"
            End If
        Catch ex As Exception
        End Try
        CloseDataReader(dr)
    End Sub

#End Region

#End Region

#Region "TOOLSTRIP GENERAL EVENTS"

    ''' <summary>
    ''' The drop-down is rebuilt on every click before it is shown, so its counts are read from the
    ''' database at click time.
    ''' </summary>
    Private Sub tsTasks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsTasks.Click
        Try
            RefreshTask()
            tsTasks.ShowDropDown()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Handles clicks on task items built by RefreshTask. It loads the matching documents, fills
    ''' frmTaskUpdation from the first row with a non-empty taskID, opens it through OpenTaskForm
    ''' and then shows that task. blnMenuClick is set to True just before the work and reset to
    ''' False on every exit path after that.
    ''' </summary>
    Private Sub MenuItemTask_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If sender.Tag Is Nothing Then Exit Sub
            Dim v() As String = sender.Tag.ToString.Split(";")
            blnMenuClick = True
            If v.Length = 3 Then '(TT_CD,open tasks/tasks to do,Open/Overdue..)
                Dim tskMenuID As String = ReadParam("TSKMENU") 'Forms which has to be opened as modaul form(forceClose) should be set into params_master(PARM_DES='TSKMENU')..

                Dim Taskdt As New DataTable
                Dim WF As New frmTaskUpdation

                WF.PnlColspd = False
                ' Items from the Open bucket open with InEditMode False, and items from every
                ' other bucket open with it True.
                If v(2) = "OPEN" Then WF.InEditMode = False Else WF.InEditMode = True
                Taskdt = RDB_GetDataTable("dbo.rtsp_MyTaskDocuments  '" & Replace(g_User, "'", "''") & "','" & Replace(v(0), "'", "''") & "','" & Replace(v(1), "'", "''") & "','" & Replace(v(2), "'", "''") & "','" & SD(Now) & "' ", "")
                ' Only the first matching row is used, because the loop exits on its first pass.
                ' With no such row the form is never opened, and displaydoc gets an empty ID.
                Dim r() As DataRow = Taskdt.Select("taskID <>''")
                If r.Length > 0 Then
                    For Each row As DataRow In r
                        WF.txt_DocType = NS(row("DocType"))
                        WF.txt_Type = NS(row("Type"))
                        WF.txt_DocNo = NS(row("Doc No"))
                        WF.dtp_TaskDt = DD(row("Date"))
                        WF.txt_Particulars = NS(row("Particulars"))
                        ' The whole documents table is handed over, not just the chosen row.
                        WF.TaskDocs_Dt = Taskdt
                        OpenTaskForm(WF, tskMenuID, "", "Tasks")
                        WF.displaydoc(NS(row("taskID")))
                        blnMenuClick = False
                        Exit Sub
                    Next
                Else : WF.displaydoc("")
                End If
                blnMenuClick = False
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        blnMenuClick = False
    End Sub

    Private Sub cmdBIDisplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBIDisplay.Click

    End Sub
#End Region

#Region "DGV"

#Region "VARIABLES"

#End Region

#Region "SHOW"
    ''' <summary>
    ''' Shows the shared lookup grid at txtBox, bound to dt's default view, and attaches handlers
    ''' that filter, navigate and close it. The call is ignored while the grid is visible or already
    ''' tagged with the same HelpCD. CloseDgv resets the Tag, so the same lookup can open again
    ''' after a close. Titles, widths and alignments are comma lists with one entry per column,
    ''' handed to ArrengeDgv. On an error, a visible grid is closed, which restores the text box.
    ''' </summary>
    Public Sub ShowHelpDgv(ByVal HelpCD As String, ByVal txtBox As TextBox, ByVal dt As DataTable, ByVal arTitle As String, ByVal arWidth As String, ByVal arAlign As String, Optional ByVal dgv1 As CustomDGV = Nothing)
        Dim X As Integer, Y As Integer, W As Integer, L As Integer
        Try
            If DGV.Visible Then Exit Sub
            If DGV.Tag = HelpCD Then Exit Sub
            DGV.Tag = HelpCD
            '...MAX LENGTH CLS TO TEXT
            TXT = txtBox
            ' The text and MaxLength are saved for CloseDgv. MaxLength is raised to 200 in the
            ' meantime, so typed filter text is not cut short.
            oldVal = TXT.Text
            oldLen = TXT.MaxLength
            TXT.MaxLength = 200
            ' False means "cancel" until Enter or a double-click sets it.
            blnEnter = False
            dgvM = dgv1
            DGV.RowHeadersVisible = False
            DGV.BorderStyle = BorderStyle.Fixed3D
            DGV.DataSource = dt.DefaultView
            DGV.Height = 246
            DGV.TabStop = False
            ' Validation on the text box is suspended while the grid is open, and CloseDgv turns
            ' it back on.
            TXT.CausesValidation = False
            X = TXT.Parent.RectangleToScreen(TXT.Bounds).X
            Y = TXT.Parent.RectangleToScreen(TXT.Bounds).Y
            ' Width is a share of the primary screen's working area that grows with the column
            ' count: 45% for 2 columns up to 75% for Case Else, which also covers 1 column. For
            ' example, a 1920-pixel area with 4 columns gives 1920 - 45*1920/100 = 1056.
            Select Case dt.Columns.Count
                Case 2
                    W = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width - 55 * System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width / 100
                Case 3
                    W = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width - 50 * System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width / 100
                Case 4
                    W = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width - 45 * System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width / 100
                Case 5
                    W = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width - 40 * System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width / 100
                Case 6
                    W = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width - 35 * System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width / 100
                Case 7
                    W = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width - 30 * System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width / 100
                Case Else
                    W = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width - 25 * System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width / 100
            End Select
            ' A grid that would run past the form's right edge is pulled left to end 25 pixels
            ' short of it. For example, form width 1280, W 1056 and X 400 give L = 1280 - 1056 -
            ' 25 = 199.
            If W + X > Me.Width Then
                L = Me.Width - W - 25
            Else
                L = X
            End If
            DGV.Left = L
            DGV.Width = W

            ' With under 270 pixels of room below Y, the grid is placed 275 pixels above Y
            ' instead, which is a little more than its 246-pixel height.
            If Y + 270 > Me.Height Then
                DGV.Top = Y - 275
            Else
                DGV.Top = Y
            End If

            ' Shown first: under Mono the grid makes its columns anew when it becomes visible.
            DGV.Show()
            ArrengeDgv(DGV, arTitle.Split(","), wsWidth(arWidth), arAlign.Split(","), Nothing)

            ' The Visible check at the top keeps these four handlers from being attached twice to
            ' one open lookup.
            AddHandler TXT.Leave, AddressOf txtDGCD_Leave
            AddHandler TXT.KeyDown, AddressOf txtDGCD_KeyDown
            AddHandler TXT.TextChanged, AddressOf txtDGCD_TextChanged
            AddHandler TXT.ReadOnlyChanged, AddressOf txtDGCD_ReadOnlyChanged
            If Not dgvM Is Nothing Then dgvM.HelpMode = True
            TXT.SelectAll()

        Catch ex As Exception
            If DGV.Visible Then CloseDgv()
        End Try
    End Sub

    'Convert the comma separated setting for the column width into a decimal array
    Private Function wsWidth(ByVal value As String) As Decimal()
        ' Each comma-separated entry is trimmed and passed through NZ into its own slot, so "100,
        ' 300" gives a two-element array.
        Dim x As String() = value.Split(",")
        Dim xD(x.Length - 1) As Decimal
        Dim i As Integer
        For i = 0 To x.Length - 1
            xD(i) = NZ(x(i).Trim)
        Next
        Return xD
    End Function

#End Region

#Region "EVENTS "

    ''' <summary>
    ''' Leaving the text box closes the lookup unless focus went into the grid, so the user can
    ''' click inside it.
    ''' </summary>
    Private Sub txtDGCD_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Not DGV.Focused Then CloseDgv()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub txtDGCD_ReadOnlyChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            CloseDgv()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Ends a lookup. When blnEnter is set, the current row's first cell goes into the text box,
    ''' unless that cell is empty. Otherwise the saved text is put back. MaxLength is restored, the
    ''' shared fields are cleared and the grid is hidden with an empty Tag. With no lookup open, the
    ''' text-box part is skipped because TXT is Nothing.
    ''' </summary>
    Private Sub CloseDgv()
        Try
            If Not TXT Is Nothing Then
                TXT.CausesValidation = True
                ' The handlers come off before the text is written back, so that write neither
                ' re-filters the grid nor re-enters this method.
                RemoveHandler TXT.Leave, AddressOf txtDGCD_Leave
                RemoveHandler TXT.KeyDown, AddressOf txtDGCD_KeyDown
                RemoveHandler TXT.TextChanged, AddressOf txtDGCD_TextChanged
                RemoveHandler TXT.ReadOnlyChanged, AddressOf txtDGCD_ReadOnlyChanged
                If blnEnter = True Then
                    If Not DGV.CurrentCell Is Nothing Then
                        ' The accepted value always comes from column 0, so the code column has to
                        ' come first in dt.
                        If Not DGV.CurrentRow.Cells(0).Value.ToString = "" Then
                            TXT.Text = DGV.CurrentRow.Cells(0).Value.ToString
                        End If
                    End If
                Else
                    ' Escape, leaving the box, a deactivation or a tab change all land here and
                    ' undo the text typed as a filter.
                    TXT.Text = oldVal
                End If
                TXT.MaxLength = oldLen
            End If
            If Not dgvM Is Nothing Then dgvM.HelpMode = False
            dgvM = Nothing
            TXT = Nothing
            DGV.DataSource = Nothing
            DGV.Visible = False
            DGV.Tag = ""

        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' A double-click accepts the row: blnEnter is set before CloseDgv copies the value, focus
    ''' returns to the text box, and a queued Tab then moves on to the next control.
    ''' </summary>
    Private Sub DGV_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV.CellDoubleClick
        Try
            blnEnter = True
            TXT.Focus()
            CloseDgv()
            SendKeys.Send("{Tab}")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub DGV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DGV.KeyDown
        Try
            ' Enter in the grid takes the same accept path as a double-click.
            If e.KeyData = Keys.Enter Then
                blnEnter = True
                e.Handled = True
                TXT.Focus()
                CloseDgv()
                SendKeys.Send("{Tab}")
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub DGV_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV.Leave
        Try
            ' This mirrors the text box's Leave handler: the lookup stays open while focus moves
            ' between the grid and its text box.
            If Not TXT.Focused Then CloseDgv()
        Catch ex As Exception
        End Try
    End Sub


    Private Sub txtDGCD_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Try
            ' Up and Down move the grid's current row while focus stays in the box. Stepping past
            ' the first or last row throws, and the swallowed exception leaves the row unchanged.
            If e.KeyData = Keys.Down Then
                DGV.CurrentCell = DGV.Item(0, DGV.CurrentRow.Index + 1)
            ElseIf e.KeyData = Keys.Up Then
                DGV.CurrentCell = DGV.Item(0, DGV.CurrentRow.Index - 1)
            ElseIf e.KeyData = Keys.Enter Then
                blnEnter = True
                CloseDgv()
            ElseIf e.KeyData = Keys.Escape Then
                CloseDgv()
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub txtDGCD_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Typing filters the grid live by matching each string-typed column with LIKE '%text%'
            ' and ORing the terms. For example, "ab" on columns Code and Name gives Code LIKE
            ' '%ab%' OR Name LIKE '%ab%'. An empty box clears the filter, and non-string columns
            ' are never searched.
            Dim dv As DataView = DGV.DataSource
            If TXT.Text = "" Then
                dv.RowFilter = Nothing
                Exit Sub
            End If
            Dim rf As String = ""
            For Each c As DataGridViewColumn In DGV.Columns
                If c.ValueType.ToString = "System.String" Then
                    If rf = "" Then
                        rf = c.Name & " LIKE '%" & TXT.Text.Replace("'", "''") & "%'"
                    Else
                        rf = rf & " OR " & c.Name & " LIKE '%" & TXT.Text.Replace("'", "''") & "%'"
                    End If
                End If
            Next
            dv.RowFilter = rf

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Deactivating the main window closes any open lookup.
    ''' </summary>
    Private Sub MDIMain_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        Try
            CloseDgv()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Switching tabs closes the lookup, so the grid never stays over a different page.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Try
            CloseDgv()
        Catch ex As Exception
        End Try
    End Sub

#End Region

#End Region


End Class
