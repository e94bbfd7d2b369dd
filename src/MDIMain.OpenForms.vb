' Handles the main window's menu clicks, opens the chosen forms and keeps the inbox drop-down
' current. MenuItem_Click splits the clicked item's semicolon-separated Tag. A numeric form field
' goes to OpenMenuItem; otherwise a form is loaded by name and project and passed to OpenForm or
' OpenFormByGroup. Both look up the menu code in dtMenu and use MENU_OPENTYPE to pick a pop-up,
' full-screen or separate window, or else embed the form in a tab through AddTab. RefreshInBox
' rebuilds the inbox submenus from a stored procedure, and the remaining handlers cover closing
' tabs, logout, favorites and the tree.
Imports RightCLS
Imports RightCLS.mdlDBAccess
Imports RightCLS.MdlGeneral
Imports RightCLS.mdlDirectMenuItems

Partial Public Class MDIMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sender is typed Object, so Tag, Name and Text are resolved late-bound at run time. For
    ''' example, a tag whose form field is "42" opens the direct menu item 42 with that tag's type
    ''' field, and no form is loaded.
    ''' </summary>
    Private Sub MenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If sender.Tag Is Nothing Then Exit Sub
            ' The flag stays True for the whole open. Because the reset sits after the Try block,
            ' it runs even after an error has been shown.
            blnMenuClick = True
            Dim strAction() As String
            ' If the tag holds fewer fields than the largest index constant, indexing throws, and
            ' the message box reports it.
            strAction = sender.tag.ToString.Split(";"c)

            If IsNumeric(strAction(conMnuFormName)) Then
                'Open Direct Menu
                OpenMenuItem(CInt(strAction(conMnuFormName)), strAction(conMnuTTType))
            Else
                'Open Form
                Dim frm As Form = RightCLS.MdlGeneral.GetDLLForm(strAction(conMnuFormName), strAction(conMnuProject))
                If Not (frm Is Nothing) Then

                    ' A non-empty type field takes priority over the group field. When both are
                    ' empty, the form opens with an empty type.
                    If strAction(conMnuTTType) <> "" Then
                        OpenForm(frm, sender.name, strAction(conMnuTTType), sender.Text)
                    ElseIf strAction(conMnuTTGroup) <> "" Then
                        ' MENU DIRECT TO TYPE
                        OpenFormByGroup(frm, strAction(conMnuTTGroup), sender.name, sender.text)
                    Else
                        OpenForm(frm, sender.name, "", sender.Text)
                    End If

                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        blnMenuClick = False
    End Sub

    ''' <summary>
    ''' Settles on one document type from the group before opening. If the group has exactly one
    ''' intt row, its tt_cd is used; otherwise frmDocType is shown and the choice is read back from
    ''' wsgFind.
    ''' </summary>
    Private Sub OpenFormByGroup(ByVal frm As Form, ByVal TTGroup As String, ByVal MenuID As String, ByVal MenuName As String)
        Dim dr As SqlClient.SqlDataReader = Nothing
        Try
            frm.Text = MenuName

            Dim frmDocType As New frmDocType
            Dim DocType As String = ""

            'CHECK IF TYPE ONLY ONE THEN OPEN 
            dr = RDB_GetDataReader("select recnos=count(*) from intt where tt_group='" & Replace(TTGroup, "'", "''") & "'")
            dr.Read()
            ' The count query returns a single row. Only a count of exactly 1 skips the dialog, so
            ' 0 rows or 2 or more rows both lead to the picker.
            If NZ(dr("recnos")) = 1 Then
                ' The count reader is closed before the same variable is reused. The close below
                ' handles both the count-not-1 path and the second reader.
                dr.Close()
                dr = RDB_GetDataReader("select tt_cd from intt where tt_group='" & Replace(TTGroup, "'", "''") & "'")
                dr.Read()
                DocType = dr("tt_cd")
            End If

            dr.Close() : dr = Nothing

            If DocType = "" Then
                frmDocType.TTGroup = TTGroup
                ' wsgFind is cleared before the dialog. If the dialog leaves it empty, DocType
                ' stays empty and nothing is opened.
                wsgFind = ""
                frmDocType.ShowDialog()
                DocType = wsgFind
            End If

            If DocType <> "" Then
                ' The menu code must match exactly one row. With no match or with duplicates, the
                ' open type is ignored and the form goes to a tab.
                Dim dr2() As DataRow = dtMenu.Select("MENU_CD='" & MenuID & "'")
                'CHECK MENU EXIST
                If dr2.Count = 1 Then

                    ' The Tag is set only when the menu row is found, so a tab opened without a
                    ' row keeps whatever Tag the form already had.
                    frm.Tag = "DRAFT" & ";" & DocType & ";" & MenuID

                    If dr2(0)("MENU_OPENTYPE").ToString = "PopUp" Then
                        OpenPopUp(frm)
                        Exit Sub
                    ElseIf dr2(0)("MENU_OPENTYPE").ToString = "FullScreen" Then
                        OpenFullScreen(frm)
                        Exit Sub
                    ElseIf dr2(0)("MENU_OPENTYPE").ToString = "Window" Then
                        OpenWindow(frm)
                        Exit Sub
                    End If
                End If

                'ELSE OPEN IN TAB
                frm.Text = DocType
                ' No MdiParent: Mono refuses a form with an MDI parent inside a tab page.
                ' A form must stop being top-level before it can be hosted as a child control
                ' inside a tab page.
                frm.TopLevel = False
                ' Unlike OpenForm, this path titles the tab form with the document type, replacing
                ' the menu name set earlier.
                frm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
                frm.BringToFront()
                frm.WindowState = FormWindowState.Maximized

                ' When AddTab reports False, the form is closed and disposed rather than left
                ' unshown.
                If AddTab(frm, "DRAFT", DocType, MenuID, MenuName) = False Then
                    frm.Close()
                    frm.Dispose()
                End If
            End If

        Catch ex As Exception
            ' An error can occur while either reader is open, or after dr was set to Nothing. The
            ' same cleanup call is used in both cases.
            CloseDataReader(dr)
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same open-type dispatch as OpenFormByGroup, minus the type lookup. A tabbed form
    ''' here keeps MenuName as its title.
    ''' </summary>
    Private Sub OpenForm(ByVal frm As Form, ByVal MenuID As String, ByVal TTType As String, ByVal MenuName As String)
        Try
            frm.Text = MenuName

            Dim dr() As DataRow = dtMenu.Select("MENU_CD='" & MenuID & "'")
            If dr.Count = 1 Then
                frm.Tag = "DRAFT" & ";" & TTType & ";" & MenuID

                If dr(0)("MENU_OPENTYPE").ToString = "PopUp" Then
                    OpenPopUp(frm)
                    Exit Sub
                ElseIf dr(0)("MENU_OPENTYPE").ToString = "FullScreen" Then
                    OpenFullScreen(frm)
                    Exit Sub
                ElseIf dr(0)("MENU_OPENTYPE").ToString = "Window" Then
                    OpenWindow(frm)
                    Exit Sub
                End If
            End If

            frm.TopLevel = False
            frm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            frm.BringToFront()
            frm.WindowState = FormWindowState.Maximized

            If AddTab(frm, "DRAFT", TTType, MenuID, MenuName) = False Then
                frm.Close()
                frm.Dispose()
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Show(Me) makes the main window the owner, so the pop-up stays above it without being modal.
    ''' Any error is swallowed.
    ''' </summary>
    Private Sub OpenPopUp(ByVal frm As Form)
        Try
            frm.TopLevel = True
            frm.BringToFront()
            frm.WindowState = FormWindowState.Normal
            frm.StartPosition = FormStartPosition.CenterScreen
            frm.Show(Me)
            frm.BringToFront()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Opens the form maximized and borderless, with its own taskbar button and the main window's
    ''' icon.
    ''' </summary>
    Private Sub OpenFullScreen(ByVal frm As Form)
        Try
            frm.StartPosition = FormStartPosition.CenterScreen
            frm.WindowState = FormWindowState.Maximized
            frm.FormBorderStyle = FormBorderStyle.None
            frm.Icon = Me.Icon
            frm.ShowInTaskbar = True
            frm.BringToFront()
            frm.Show()
            frm.BringToFront()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Opens the form as a normal, resizable top-level window centred on screen, with its own
    ''' taskbar entry.
    ''' </summary>
    Private Sub OpenWindow(ByVal frm As Form)
        Try
            frm.TopLevel = True
            frm.StartPosition = FormStartPosition.CenterScreen
            frm.WindowState = FormWindowState.Normal
            frm.FormBorderStyle = FormBorderStyle.Sizable
            frm.Icon = Me.Icon
            frm.ShowInTaskbar = True
            frm.BringToFront()
            frm.Show()
            frm.BringToFront()
        Catch ex As Exception

        End Try
    End Sub

    Sub RefreshInBoxAll()
        Try
            RefreshInBox()
            ' The tree is re-run through btnInBox_Click only when it currently shows the inbox,
            ' which is its first node named "InBox". An empty tree throws here, and the error is
            ' swallowed.
            If TVW.Nodes(0).Name = "InBox" Then
                btnInBox_Click(Nothing, Nothing)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub RefreshInBox()
        ' The caption is reset before the query, so it reads plain "Inbox" when there are no rows
        ' or the query fails.
        tsInBox.Text = "Inbox"
        Dim dr As SqlClient.SqlDataReader = Nothing
        Try

            Dim intApp As Integer = 0
            Dim intNotify As Integer = 0
            Dim intTaskNumbers As Integer = 0
            tsInBox.DropDownItems.Clear()

            ' The stored procedure receives the current user, with single quotes doubled.
            dr = RDB_GetDataReader("rtsp_DMSMyInbox '" & Replace(g_User, "'", "''") & "'")

            ' The three group items are built up front but added to the drop-down only if their
            ' total is above zero.
            If dr.HasRows Then
                Dim tsNotify As New ToolStripMenuItem
                tsNotify.Name = "ForNotifications"
                Dim tsApprove As New ToolStripMenuItem
                tsApprove.Name = "ForApproval"
                Dim tsJobTasks As New ToolStripMenuItem
                tsJobTasks.Name = "ForJobTask"
                While dr.Read
                    Dim ts As New ToolStripMenuItem

                    ts.Text = dr("tt_desc")
                    ts.Name = dr("th_doc_type")
                    AddHandler ts.Click, AddressOf MenuItemInBox_Click

                    ' DOCFOR decides the group. A row with any other value still gets an item and
                    ' a handler, but the item is never added.
                    If dr("DOCFOR") = "For Approval" Then
                        ' The Tag is "doctype,category", with a comma separator, for the inbox
                        ' click handler to split.
                        ts.Tag = dr("th_doc_type") & ",Approval"
                        tsApprove.DropDownItems.Add(ts)
                        intApp += NZ(dr("docnos"))
                    ElseIf dr("DOCFOR") = "Notifications" Then
                        ts.Tag = dr("th_doc_type") & ",Notifications"
                        tsNotify.DropDownItems.Add(ts)
                        intNotify += NZ(dr("docnos"))
                    ElseIf dr("DOCFOR") = "Job Tasks" Then
                        Dim tasktype As String = ""
                        ' The task kind is taken from the description text. "Pending-Not Due" does
                        ' not contain "Pending-Due", so the two tests cannot both match. If none
                        ' matches, the Tag ends in a bare comma.
                        If dr("TT_DESC").ToString.Contains("Pending-Due") Then
                            tasktype = "Pending-Due"
                        ElseIf dr("TT_DESC").ToString.Contains("Pending-Not Due") Then
                            tasktype = "Pending-Not Due"
                        ElseIf dr("TT_DESC").ToString.Contains("Completed") Then
                            tasktype = "Completed"
                        End If
                        ts.Tag = dr("th_doc_type") & "," & tasktype
                        tsJobTasks.DropDownItems.Add(ts)
                        intTaskNumbers += NZ(dr("docnos"))
                    End If
                End While

                ' Counts are sums of docnos, not row counts. For example, approval rows of 3 and 4
                ' give "For Approval (7)", and with no other rows the caption is "Inbox (7)".
                If intApp > 0 Then
                    tsApprove.Text = "For Approval (" & intApp & ")"
                    tsInBox.DropDownItems.Add(tsApprove)
                End If

                If intNotify > 0 Then
                    tsNotify.Text = "Notifications (" & intNotify & ")"
                    tsInBox.DropDownItems.Add(tsNotify)
                End If

                If intTaskNumbers > 0 Then
                    tsJobTasks.Text = "Job Tasks (" & intTaskNumbers & ")"
                    tsInBox.DropDownItems.Add(tsJobTasks)
                End If

                tsInBox.Text = "Inbox (" & (intApp + intNotify + intTaskNumbers) & ")"
            End If
        Catch ex As Exception

        End Try
        ' Runs after the Try block, so the reader is released whether the loop finished or failed.
        CloseDataReader(dr)
    End Sub

    Private Sub mnuCloseAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCloseAll.Click
        Try
            ' Over copies: Mono's collections refuse a change while they are enumerated.
            For Each t As TabPage In TabControl1.TabPages.Cast(Of TabPage).ToArray
                For Each c As Control In t.Controls.Cast(Of Control).ToArray
                    TabControl1.SelectedTab = t
                    If TypeOf c Is Form Then
                        CType(c, Form).Close()
                    End If
                Next
                ' A page is removed only if no controls remain after the closes, so a page whose
                ' form is still present keeps its tab.
                If t.Controls.Count = 0 Then
                    TabControl1.TabPages.Remove(t)
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    Private Sub mnuLogOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLogOut.Click
        Try
            ' The flag is set before Me.Close, so it is already True while the window closes.
            blnLogOut = True
            Me.Close()
            ' The existing login form is shown again and brought forward, with focus in the
            ' password box.
            wsgfrmLogIn.Show()
            wsgfrmLogIn.TopLevel = True
            wsgfrmLogIn.BringToFront()
            wsgfrmLogIn.txtPwd.Focus()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub mnuChangeFinancial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangeFinancial.Click
        ' GetDLLForm yields Nothing when the form cannot be created, and the handler then does
        ' nothing.
        Dim frm As Form = RightCLS.MdlGeneral.GetDLLForm("frmChangeFinanctialYear", "RightUTL")
        If frm Is Nothing Then Exit Sub
        OpenPopUp(frm)
    End Sub

    Private Sub mnuChangePwd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangePwd.Click
        Dim frm As Form = RightCLS.MdlGeneral.GetDLLForm("frmChangePassword", "RightUTL")
        If frm Is Nothing Then Exit Sub
        OpenPopUp(frm)
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    Private Sub cmdHome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHome.Click
        Try
            ' Toggles the left panel and reloads favorites only when the panel becomes visible.
            ' The inbox is refreshed in both cases.
            SplitContainer1.Panel1Collapsed = Not SplitContainer1.Panel1Collapsed
            If SplitContainer1.Panel1Collapsed = False Then
                btnFavorites.PerformClick()
            End If
            RefreshInBox()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub cmdAddToFav_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddToFav.Click
        Try
            ' Only tagged nodes can be added. The node name is stored as the menu code for the
            ' current user, and the favorites list is reloaded.
            If TVW.SelectedNode.Tag Is Nothing Then Exit Sub
            RDB_ExecuteNonQuery("insert into rtMenuFavorite values('" & Replace(TVW.SelectedNode.Name, "'", "''") & "','" & Replace(g_User, "'", "''") & "')")
            LoadFavorite()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmdRemoveFav_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveFav.Click
        Try
            If TVW.SelectedNode.Tag Is Nothing Then Exit Sub
            ' Replace removes every "tv" in the name; for example, "tvM010" becomes "M010" for the
            ' delete.
            Dim MenuID As String = TVW.SelectedNode.Name.Replace("tv", "")
            RDB_ExecuteNonQuery("delete from rtMenuFavorite where MENU_CD='" & Replace(MenuID, "'", "''") & "' and MENU_USER='" & Replace(g_User, "'", "''") & "'")
            LoadFavorite()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TVW_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TVW.NodeMouseClick
        Try
            ' The wait cursor covers the node handling. It is reset after the Try block, so it
            ' returns to normal even after an error.
            Me.Cursor = Cursors.WaitCursor
            NodeMouseClick(sender, e)
        Catch ex As Exception

        End Try
        Me.Cursor = Cursors.Default
    End Sub

End Class
