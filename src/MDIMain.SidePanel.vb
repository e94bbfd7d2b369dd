' Builds the side panel's navigation tree TVW and acts on clicks in it. Each panel button rebuilds
' TVW from a different source: section menus from dtMenu, the user's favorites, or the inbox
' followed by an Alerts root. NodeMouseClick then reads the clicked node's Tag to decide what
' opens. Tags are the shared contract between builders and the click handler. Menu and favorite
' leaves carry "project;form;group;type", master-listing leaves ";999;;type", alert leaves
' "Notifications;type;subject", and inbox leaves comma-joined text.
Imports RightCLS.MdlGeneral
Imports RightCLS.mdlDBAccess
Imports RightCLS.mdlDirectMenuItems
Imports RightUTL

Partial Public Class MDIMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the action for a node clicked with the left button. The Tag is split on ";" and its
    ''' first part picks the branch: "Notifications" opens the alerts form, "FS" or "DF" go to the
    ''' documents view, and anything else opens a task, a menu form or an inbox item. Errors are
    ''' shown in a message box.
    ''' </summary>
    Private Sub NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)
        Try
            Dim m

            Dim s() As String
            ' Selection is set before the button test, so a right click still moves the selected
            ' node.
            TVW.SelectedNode = TVW.GetNodeAt(e.X, e.Y)

            If e.Button = Windows.Forms.MouseButtons.Left Then
            Else
                Exit Sub
            End If

            ' Roots, folders and group nodes made by the tree builders here carry no Tag, so
            ' clicking them does nothing.
            If TVW.SelectedNode.Tag Is Nothing Then
                Exit Sub
            End If

            s = TVW.SelectedNode.Tag.ToString().Split(";")
            If s(0) = "Notifications" Then
                ' The alerts form is loaded by name from the RightUTL library; when AddForm
                ' returns False the filter is never applied.
                m = GetDLLForm("frmNotificationEntry", "RightUTL")
                m.Text = "Alerts"
                If AddForm(m, m.Text) = False Then
                    Exit Sub
                End If
                ' The whole tag, such as "Notifications;PO;Subject", is passed as the filter, not
                ' just its parts.
                m.SetFilter(TVW.SelectedNode.Tag)
                Exit Sub
            ElseIf s(0) = "FS" Or s(0) = "DF" Then
                ' When no documents form exists yet, the documents button handler is run first;
                ' frmDoc.Parent is then treated as its tab page.
                If frmDoc Is Nothing Then
                    btnDocuments_Click(Nothing, Nothing)
                End If
                ' This reads as (SelectedTab Is frmDoc.Parent) = False, so the documents tab is
                ' selected only when another tab is active.
                If TabControl1.SelectedTab Is frmDoc.Parent = False Then
                    TabControl1.SelectedTab = frmDoc.Parent
                End If
                ' Passes the tag kind ("FS" or "DF") and its second part; a one-part tag raises an
                ' index error that the Catch reports.
                frmDoc.DisplayDMS(s(0), s(1))
                Exit Sub
            Else
                ' The flag is set before any form opens here and cleared after the Try block.
                blnMenuClick = True
                If s.Count > 1 Then
                    ' Three-part tags count as task documents only while wsgTaskExist is set;
                    ' four-part menu tags fall through to the menu branch.
                    If NB(wsgTaskExist) AndAlso s.Count = 3 Then 'To Select Documents in My Tasks tree 
                        'Need to Open Task Updation Form and Load the document to display the status of the task
                        Dim tskMenuID As String = ReadParam("TSKMENU")
                        Dim tDT As New DataTable
                        Dim TaskF As New frmTaskUpdation
                        TaskF.PnlColspd = False
                        With TaskF
                            If e.Button = Windows.Forms.MouseButtons.Left Then
                            Else
                                Exit Sub
                            End If

                            If TVW.SelectedNode.Tag Is Nothing Then
                                .displaydoc("")
                                Exit Sub
                            End If

                            ' A third tag part of "OPEN" opens the task read-only; any other value
                            ' allows editing.
                            If s(2) = "OPEN" Then
                                .InEditMode = False
                            Else
                                .InEditMode = True
                            End If

                            ' The stored procedure gets the user, the three tag parts and the
                            ' current date; single quotes in each value are doubled so they stay
                            ' inside the SQL literals.
                            tDT = RDB_GetDataTable("dbo.rtsp_MyTaskDocuments  '" & Replace(g_User, "'", "''") & "','" & Replace(s(0), "'", "''") & "','" & Replace(s(1), "'", "''") & "','" & Replace(s(2), "'", "''") & "','" & SD(Now) & "' ", "")
                            ' Only rows with a non-empty taskID count. The loop fills the form
                            ' from the first such row and exits, so other rows reach the form only
                            ' through TaskDocs_Dt.
                            Dim drArr() = tDT.Select("taskID <>''")
                            If drArr.Length > 0 Then
                                For Each dr As DataRow In drArr
                                    .txt_DocType = NS(dr("DocType"))
                                    .txt_Type = NS(dr("Type"))
                                    .txt_DocNo = NS(dr("Doc No"))
                                    .dtp_TaskDt = DD(dr("Date"))
                                    .txt_Particulars = NS(dr("Particulars"))
                                    .TaskDocs_Dt = tDT
                                    OpenTaskForm(TaskF, tskMenuID, "", "Tasks")
                                    .displaydoc(NS(dr("taskID")))
                                    Exit For
                                Next
                            Else
                                .displaydoc("")
                            End If
                        End With
                        Exit Sub
                    Else
                        ' A numeric form field opens a menu item by number. Master-listing leaves
                        ' carry ";999;;TYPE": form field "999", then the transaction type.
                        If IsNumeric(s(conMnuFormName)) Then
                            OpenMenuItem(s(conMnuFormName), s(conMnuTTType))
                        Else
                            ' For other tags, the project and form parts load the form. A type
                            ' part picks OpenForm with that type; otherwise a group part picks
                            ' OpenFormByGroup; otherwise the form opens with no type. Example:
                            ' "INV;frmItem;;IT" opens frmItem with type "IT". A form that fails to
                            ' load opens nothing.
                            m = GetDLLForm(s(conMnuFormName), s(conMnuProject))
                            If m Is Nothing = False Then
                                If s(conMnuTTType) <> "" Then
                                    OpenForm(m, TVW.SelectedNode.Name, s(conMnuTTType), TVW.SelectedNode.Text)
                                Else
                                    If s(conMnuTTGroup) <> "" Then
                                        OpenFormByGroup(m, s(conMnuTTGroup), TVW.SelectedNode.Name, TVW.SelectedNode.Text)
                                    Else
                                        OpenForm(m, TVW.SelectedNode.Name, "", TVW.SelectedNode.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If
                Else
                    ' Single-part tags go to the inbox opener with the node's name and text. Inbox
                    ' leaves land here because their tags are comma-joined, e.g. "DOC,Approval".
                    OpenFormInBox(s(0), TVW.SelectedNode.Name, TVW.SelectedNode.Text)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        blnMenuClick = False
    End Sub

    Private Sub btnMasters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMasters.Click
        MenuButtonClick("MAS", 1)

    End Sub

    Private Sub btnMasters_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMasters.MouseEnter _
    , btnTransactions.MouseEnter, btnReports.MouseEnter, btnUtilities.MouseEnter, btnInBox.MouseEnter,
    btnMasterListing.MouseEnter,
    btnFavorites.MouseEnter, btnTasks.MouseEnter
        ' A new bold font marks the hovered button; the MouseLeave handler sets it back to
        ' regular. The replaced font is disposed.
        Dim oldFont As Font = CType(sender, System.Windows.Forms.Button).Font
        CType(sender, System.Windows.Forms.Button).Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        oldFont.Dispose()
    End Sub

    Private Sub btnMasters_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMasters.MouseLeave _
        , btnTransactions.MouseLeave, btnReports.MouseLeave, btnUtilities.MouseLeave, btnInBox.MouseLeave,
    btnMasterListing.MouseLeave,
    btnFavorites.MouseLeave, btnTasks.MouseLeave
        Dim oldFont As Font = CType(sender, System.Windows.Forms.Button).Font
        ' Same family and size as the hover font, so only the weight changes back.
        CType(sender, System.Windows.Forms.Button).Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        oldFont.Dispose()
    End Sub
    ''' <summary>
    ''' Rebuilds the tree under one root for the given key. ImgIndex is the image used for the root
    ''' and its folders.
    ''' </summary>
    Private Sub MenuButtonClick(ByVal pKey As String, ByVal ImgIndex As Integer)
        Try
            ' Clearing first makes each section button replace whatever tree was shown.
            TVW.Nodes.Clear()
            Dim rootNode As New TreeNode
            rootNode.Name = pKey
            ' Keys other than these four leave the root text empty.
            Select Case pKey
                Case "MAS"
                    rootNode.Text = "Masters"
                Case "TRN"
                    rootNode.Text = "Transactions"
                Case "UTL"
                    rootNode.Text = "Utilities"
                Case "RPT"
                    rootNode.Text = "Reports"
            End Select
            rootNode.ImageIndex = ImgIndex
            rootNode.SelectedImageIndex = ImgIndex
            TVW.Nodes.Add(rootNode)
            Dim dr As DataRow
            For Each dr In dtMenu.Select("MENU_ParentMenu='" & pKey & "'")
                Dim mnuItem As New TreeNode
                mnuItem.Name = dr("MENU_CD").ToString()
                mnuItem.Text = dr("MENU_Name").ToString()
                ' A row with child rows becomes a folder, filled by ChildItem and shown with the
                ' section image. A row without children becomes a leaf whose Tag packs
                ' project;form;group;type for NodeMouseClick. Example: project "INV", form
                ' "frmItem", no group and type "IT" give "INV;frmItem;;IT".
                If dtMenu.Select("MENU_ParentMenu='" & dr("MENU_CD").ToString() & "'").Count > 0 Then
                    ChildItem(mnuItem, dr("MENU_CD").ToString())
                    mnuItem.ImageIndex = ImgIndex
                    mnuItem.SelectedImageIndex = ImgIndex
                Else
                    mnuItem.Tag = dr("MENU_ERPProject").ToString() & ";" & dr("MENU_FormName").ToString & ";" & dr("MENU_TTGroup").ToString & ";" & dr("MENU_TTType").ToString()
                    mnuItem.ImageIndex = 7
                    mnuItem.SelectedImageIndex = 8
                End If
                ' A node is kept only if it has children or a form name, so empty folders and
                ' form-less leaves are dropped.
                If mnuItem.Nodes.Count > 0 Or dr("MENU_FormName").ToString() <> "" Then
                    rootNode.Nodes.Add(mnuItem)
                End If

            Next
            ' Only the root is expanded. Any error is swallowed, leaving a partly built tree with
            ' no message.
            rootNode.Expand()
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Recursively adds to mnuItem the menu rows under ParentKey, keeping only leaves whose
    ''' transaction type matches exactly one TT_CD row in dtM. Folders copy the images of the node
    ''' they go under. Leaves get tag ";999;;type", which splits into an empty project, form "999",
    ''' an empty group and the type. Example: type "PO" with one TT_CD='PO' row gives ";999;;PO";
    ''' zero or two matches drop the leaf. Errors are swallowed.
    ''' </summary>
    Private Sub MasterListingItem(ByVal mnuItem As TreeNode, ByVal ParentKey As String, ByVal dtM As DataTable)
        Try
            Dim dr As DataRow
            Dim drM() As DataRow
            For Each dr In dtMenu.Select("MENU_ParentMenu='" & ParentKey & "'")
                Dim SubMnu As New TreeNode
                SubMnu.Name = dr("MENU_CD").ToString()
                SubMnu.Text = dr("MENU_Name").ToString()
                If dtMenu.Select("MENU_ParentMenu='" & dr("MENU_CD").ToString() & "'").Count > 0 Then
                    MasterListingItem(SubMnu, dr("MENU_CD").ToString(), dtM)
                    SubMnu.ImageIndex = mnuItem.ImageIndex
                    SubMnu.SelectedImageIndex = mnuItem.SelectedImageIndex
                Else
                    ' An empty tag marks the leaf as unmatched so the test below drops it.
                    SubMnu.Tag = ""
                    drM = dtM.Select("TT_CD='" & dr("MENU_TTType").ToString() & "'")
                    If drM.Count = 1 Then
                        SubMnu.Tag = ";999;;" & dr("MENU_TTType").ToString()
                        SubMnu.ImageIndex = 7
                        SubMnu.SelectedImageIndex = 8
                    End If
                End If
                ' A folder survives only if the recursion kept at least one child under it.
                If SubMnu.Nodes.Count > 0 Or SubMnu.Tag <> "" Then
                    mnuItem.Nodes.Add(SubMnu)
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnTransactions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTransactions.Click
        ' Each section button passes its menu key and root image index: Masters 1, Transactions 2,
        ' Reports 3, Utilities 5.
        MenuButtonClick("TRN", 2)
    End Sub

    Private Sub btnReports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReports.Click
        MenuButtonClick("RPT", 3)
    End Sub

    Private Sub btnUtilities_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUtilities.Click
        MenuButtonClick("UTL", 5)
    End Sub


    ''' <summary>
    ''' Refreshes the inbox, then rebuilds TVW from rtsp_DMSMyInbox. Rows are grouped by DOCFOR into
    ''' For Approval, Notifications and Job Tasks. NotificationTree then appends the Alerts root and
    ''' the whole tree is expanded.
    ''' </summary>
    Private Sub btnInBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInBox.Click
        RefreshInBox()
        ' CloseDataReader is called after reading and again after the Try block, so an error while
        ' reading still reaches the second call.
        Dim dr As SqlClient.SqlDataReader = Nothing
        TVW.Nodes.Clear()
        Try
            Dim rootNode As New TreeNode
            rootNode.Name = "InBox"
            rootNode.Text = "Inbox"
            rootNode.ImageIndex = 6
            rootNode.SelectedImageIndex = 8
            TVW.Nodes.Add(rootNode)
            Dim NotificationCnt As Integer = 0
            Dim AppCnt As Integer = 0
            Dim JobtasksCnt As Integer = 0
            tsInBox.DropDownItems.Clear()
            dr = RDB_GetDataReader("rtsp_DMSMyInbox'" & Replace(g_User, "'", "''") & "'")
            If dr.HasRows Then
                Dim mnuItemN As New TreeNode
                mnuItemN.Name = "ForNotifications"
                Dim mnuItemApp As New TreeNode
                mnuItemApp.Name = "ForApproval"
                Dim mnuItemJTask As New TreeNode
                mnuItemJTask.Name = "Job Tasks"
                Dim SubMnu As TreeNode
                ' Each row becomes one leaf. Its Tag is reset below to "type,kind" with a comma,
                ' so NodeMouseClick's semicolon split yields one part and sends it to
                ' OpenFormInBox. Rows with any other DOCFOR value are read but not added.
                While dr.Read
                    SubMnu = New TreeNode()
                    SubMnu.Text = dr("tt_desc")
                    SubMnu.Name = dr("th_doc_type")
                    SubMnu.Tag = dr("th_doc_type")
                    SubMnu.ImageIndex = 7
                    SubMnu.SelectedImageIndex = 8


                    If dr("DOCFOR") = "For Approval" Then
                        SubMnu.Tag = dr("th_doc_type") & ",Approval"
                        mnuItemApp.Nodes.Add(SubMnu)
                        AppCnt += NZ(dr("docnos"))
                    ElseIf dr("DOCFOR") = "Notifications" Then
                        SubMnu.Tag = dr("th_doc_type") & ",Notifications"
                        mnuItemN.Nodes.Add(SubMnu)
                        NotificationCnt += NZ(dr("docnos"))
                    ElseIf dr("DOCFOR") = "Job Tasks" Then
                        Dim task As String = ""
                        ' The status is taken from the description text in this order; a
                        ' description matching none gives a tag ending in a bare comma, e.g.
                        ' "DOC,".
                        If dr("TT_DESC").ToString().Contains("Pending-Due") Then
                            task = "Pending-Due"
                        ElseIf dr("TT_DESC").ToString().Contains("Pending-Not Due") Then
                            task = "Pending-Not Due"
                        ElseIf dr("TT_DESC").ToString().Contains("Completed") Then
                            task = "Completed"
                        End If
                        SubMnu.Tag = dr("th_doc_type") & "," & task
                        mnuItemJTask.Nodes.Add(SubMnu)
                        JobtasksCnt += NZ(dr("docnos"))
                    End If
                End While
                CloseDataReader(dr)
                ' A group node is added only when its summed docnos is above zero, so a group with
                ' leaves but a zero total stays hidden. Example: approval rows with docnos 3 and 2
                ' show "For Approval (5)".
                If AppCnt > 0 Then
                    mnuItemApp.Text = "For Approval (" & AppCnt & ")"
                    rootNode.Nodes.Add(mnuItemApp)
                End If

                If NotificationCnt > 0 Then
                    mnuItemN.Text = "Notifications (" & NotificationCnt & ")"
                    rootNode.Nodes.Add(mnuItemN)
                End If
                If JobtasksCnt > 0 Then
                    mnuItemJTask.Text = "Job Tasks (" & JobtasksCnt & ")"
                    rootNode.Nodes.Add(mnuItemJTask)
                End If
            End If
            rootNode.Expand()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        CloseDataReader(dr)
        ' The Alerts root goes into the same tree after the inbox root, even when the inbox query
        ' failed.
        NotificationTree()
        TVW.ExpandAll()

    End Sub
    ''' <summary>
    ''' Greedy word wrap at 31 characters, counting word lengths but not the spaces between them, so
    ''' a line can run a few characters longer. A break is written as a space then vbCrLf. Example:
    ''' "Purchase order pending approval from manager" sums 8+5+7+8=28; "from" would make 32, so it
    ''' starts a new line. A word over 31 characters stands on its own line. On error, the text
    ''' built so far is returned.
    ''' </summary>
    Private Function WrapText(ByVal Value As String) As String
        Dim RetVal As String = ""

        Try
            Dim txt() As String = Value.Split(" ")
            Dim txt1 As String
            Dim LstLen As Integer = 0
            For Each txt1 In txt

                If LstLen + txt1.Length > 31 Then
                    RetVal = RetVal & IIf(RetVal = "", "", " " & vbCrLf) & txt1
                    LstLen = txt1.Length
                Else
                    RetVal = RetVal & IIf(RetVal = "", "", " ") & txt1
                    LstLen = LstLen + txt1.Length
                End If
            Next
        Catch ex As Exception
        End Try
        Return RetVal
    End Function

    ''' <summary>
    ''' Appends an Alerts root without clearing TVW, so it sits beside whatever the caller built.
    ''' Unflagged notifications addressed to the current user are grouped by subject, then by
    ''' document type within each subject. Each type leaf's tag, "Notifications;type;subject", sends
    ''' NodeMouseClick to the alerts form.
    ''' </summary>
    Private Sub NotificationTree()
        Try
            Dim rootNode As New TreeNode
            rootNode.Name = "Alerts"
            rootNode.Text = "Alerts"
            rootNode.ImageIndex = 6
            rootNode.SelectedImageIndex = 8
            rootNode.ForeColor = Drawing.Color.Navy
            TVW.Nodes.Add(rootNode)
            Dim sql As String
            ' Dates come back in SQL style 103 (dd/mm/yyyy), and only rows whose TH_FLAG is null
            ' or empty are read.
            sql = "SELECT TT_DESC,TH_DOC_TY,TH_DOC_NO,TH_DATETIME=CONVERT(VARCHAR,TH_DATETIME,103),TH_REMARKS,TH_FROM_USER,TH_SUBJECT "
            sql = sql & "FROM DMSNOTIFYH JOIN INTT ON TT_CD=TH_DOC_TY WHERE TH_TO_USER='" & Replace(g_User, "'", "''") & "' AND ISNULL(TH_FLAG,'')=''"
            Dim dt As DataTable
            dt = RDB_GetDataTable(sql, "")
            ' Rows.Count is used as a Boolean, so any nonzero count is True.
            If dt.Rows.Count Then
                With dt.DefaultView
                    ' ToTable(True, ...) keeps distinct combinations: dt1 holds each
                    ' subject/description/type once, dtSubj each subject once.
                    Dim dt1 As DataTable = .ToTable(True, "TH_SUBJECT", "TT_DESC", "TH_DOC_TY")
                    Dim dtSubj As DataTable = .ToTable(True, "TH_SUBJECT")
                    Dim dr, dr1 As DataRow
                    Dim TVNrec As TreeNode

                    For Each dr In dtSubj.Rows
                        TVNrec = New TreeNode
                        TVNrec.Text = dr("TH_SUBJECT")
                        TVNrec.Name = dr("TH_SUBJECT")
                        TVNrec.ImageIndex = 0
                        TVNrec.SelectedImageIndex = 8
                        TVNrec.ForeColor = Drawing.Color.Navy
                        ' Apostrophes in the subject are doubled for the DataTable filter.
                        For Each dr1 In dt1.Select("TH_SUBJECT='" & Replace(dr("TH_SUBJECT").ToString(), "'", "''") & "'")
                            Dim TVNdtl As New TreeNode
                            ' The bracketed count selects on TH_DOC_TY over all fetched rows,
                            ' across every subject. Example: three "PO" rows, two under subject A
                            ' and one under B, show "(3)" under both subjects.
                            TVNdtl.Text = dr1("TT_DESC") & "(" & dt.Select("TH_DOC_TY='" & dr1("TH_DOC_TY").ToString() & "'").Length & ")"
                            TVNdtl.Name = dr1("TH_DOC_TY")
                            TVNdtl.Tag = "Notifications" & ";" & dr1("TH_DOC_TY") & ";" & dr1("TH_SUBJECT")
                            TVNdtl.ImageIndex = 7
                            TVNdtl.SelectedImageIndex = 8
                            TVNdtl.ForeColor = Drawing.Color.Navy
                            TVNrec.Nodes.Add(TVNdtl)
                        Next
                        rootNode.Nodes.Add(TVNrec)
                    Next
                End With
            End If
            rootNode.Expand()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnFavorites_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFavorites.Click
        Try
            ' Clears the tree and lists the current user's favorite menu rows as flat leaves under
            ' one root, using the same project;form;group;type tag as the section trees. Unlike
            ' those trees, rows are neither nested nor filtered on form name. Errors are
            ' swallowed.
            TVW.Nodes.Clear()
            Dim rootNode As New TreeNode
            rootNode.Name = "Favorites"
            rootNode.Text = "Favorites"
            rootNode.ImageIndex = 8
            rootNode.SelectedImageIndex = 8
            TVW.Nodes.Add(rootNode)
            Dim dt As DataTable
            dt = RDB_GetDataTable("SELECT a.* FROM rtMenuMaster a join rtMenuFavorite b on a.MENU_CD=b.MENU_CD WHERE MENU_USER='" & Replace(g_User, "'", "''") & "'", "")
            For Each dr As DataRow In dt.Rows
                Dim mnuItem As New TreeNode
                mnuItem.Name = dr("MENU_CD").ToString()
                mnuItem.Text = dr("MENU_Name").ToString()
                mnuItem.Tag = dr("MENU_ERPProject").ToString() & ";" & dr("MENU_FormName").ToString & ";" & dr("MENU_TTGroup").ToString & ";" & dr("MENU_TTType").ToString()
                mnuItem.ImageIndex = 7
                mnuItem.SelectedImageIndex = 8
                rootNode.Nodes.Add(mnuItem)
            Next
            TVW.ExpandAll()
            rootNode.Expand()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        Try
            Dim HelpF As New RightCLS.frmDocHelp
            Dim s() As String
            ' The active tab's Tag must hold at least two semicolon parts, which go to DisplayHelp
            ' with the tab text. A missing tab, tag or second part throws, and the empty Catch
            ' ignores it.
            Dim tabPage As TabPage = TabControl1.SelectedTab
            s = tabPage.Tag.ToString().Split(";")
            ' The help form is shown only when DisplayHelp returns True; it is disposed either way.
            If HelpF.DisplayHelp(s(0), tabPage.Text, s(1)) Then
                HelpF.ShowDialog()
                HelpF.Dispose()
            Else
                HelpF.Dispose()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub RegisterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegisterToolStripMenuItem.Click
        Try
            Dim cf As New frmRegistration
            ' Shows registration as a modal dialog owned by this form; errors are ignored.
            cf.ShowDialog(Me)
        Catch ex As Exception

        End Try
    End Sub
End Class
