' Builds the main window's menus, favourites toolbar, status bar and inbox counter from menu rows
' read from the database for the user in g_User. LoadUserMenu loads the user's rows into dtMenu
' once. childMenu and MasterListingMenu then walk dtMenu recursively through MENU_ParentMenu to
' fill the top-level dropdowns, and ChildItem makes the same walk into TreeView nodes. Most leaf
' items carry a Tag laid out as "project;form;group;type", which cmdFav_Click splits to load and
' open the form. Menu click handlers set blnMenuClick to True while a form is being opened and
' reset it afterwards, and Timer1 polls for documents awaiting the user and shows a tray balloon.
Imports System.Data.SqlClient
Imports RightCLS.mdlDBAccess
Imports RightCLS
Imports RightCLS.MdlGeneral
Imports RightCLS.mdlDirectMenuItems


Partial Public Class MDIMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the cmdBIDisplay dropdown in two passes: first the single tables-master entry and a
    ''' separator, if that row exists, then every non-master BI row the user may see. If the second
    ''' query returns no rows, the button is hidden even when the master entry was already added.
    ''' Any exception is swallowed, leaving whatever items were added before it.
    ''' </summary>
    Private Sub BIMenu()
        Dim dtBIMenu As DataTable
        Dim MenuItem As ToolStripMenuItem
        Dim menuSeprator As ToolStripSeparator
        Try
            ' Only row 0 is used; any further matching rows are ignored.
            dtBIMenu = RightCLS.mdlDBAccess.RDB_GetDataTable("select * from rtmenumaster where MENU_ERPProject='RTBITool' and menu_formname='frmBITablesMaster'", "")
            If dtBIMenu.Rows.Count > 0 Then
                MenuItem = New ToolStripMenuItem()
                MenuItem.Text = dtBIMenu.Rows(0)("Menu_Name").ToString
                MenuItem.Name = dtBIMenu.Rows(0)("Menu_CD").ToString
                ' Same four-field layout as every other menu Tag, so cmdFav_Click can split it on
                ' ";".
                MenuItem.Tag = dtBIMenu.Rows(0)("MENU_ERPProject").ToString + ";" + dtBIMenu.Rows(0)("MENU_FormName").ToString + ";" + dtBIMenu.Rows(0)("MENU_TTGroup").ToString + ";" + dtBIMenu.Rows(0)("MENU_TTType").ToString
                AddHandler MenuItem.Click, AddressOf cmdFav_Click
                Me.cmdBIDisplay.DropDownItems.Add(MenuItem)
                menuSeprator = New ToolStripSeparator
                Me.cmdBIDisplay.DropDownItems.Add(menuSeprator)
            End If

            ' Single quotes in the user name are doubled so it stays one SQL string literal, e.g.
            ' O'Neil becomes O''Neil; rows come grouped by MENU_TTGroup descending, then by name.
            dtBIMenu = RightCLS.mdlDBAccess.RDB_GetDataTable("select * from dbo.rtfn_userMenu('" & Replace(RightCLS.MdlGeneral.g_User, "'", "''") & "') where MENU_TTGroup<>'MAS' and MENU_ERPProject='RTBITool' order by MENU_TTGroup DESC,MENU_NAME ASC", "")
            If dtBIMenu.Rows.Count = 0 Then
                Me.cmdBIDisplay.Visible = False
                Exit Sub
            End If
            Me.cmdBIDisplay.Visible = True
            For Each dr As DataRow In dtBIMenu.Rows
                MenuItem = New ToolStripMenuItem()
                ' Text and Name are assigned straight from the row objects; a DBNull here throws,
                ' and the Catch then stops the loop, so later rows are not added.
                MenuItem.Text = dr("Menu_Name")
                MenuItem.Name = dr("Menu_CD")
                MenuItem.Tag = dr("MENU_ERPProject").ToString + ";" + dr("MENU_FormName").ToString + ";" + dr("MENU_TTGroup").ToString + ";" + dr("MENU_TTType").ToString
                AddHandler MenuItem.Click, AddressOf cmdFav_Click
                Me.cmdBIDisplay.DropDownItems.Add(MenuItem)
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides the task toolstrip and button from NB(wsgTaskExist). In the hidden branch it
    ''' also removes whatever row style sits at index 9 of TableLayoutPanel1 at that moment, so
    ''' every call in that state removes one more style, and the call throws (swallowed) once fewer
    ''' than ten remain.
    ''' </summary>
    Private Sub TaskAdd()
        Try
            If RightCLS.MdlGeneral.NB(wsgTaskExist) = False Then
                tsTasks.Visible = False
                btnTasks.Visible = False
                Me.TableLayoutPanel1.RowStyles.RemoveAt(9)
            Else
                tsTasks.Visible = True
                btnTasks.Visible = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Sub AddStatusLabels()
        ' Rebuilds the status bar from scratch; every label after the first starts with "|  " so
        ' the labels read as one separated line.
        Me.StatusBar.Font = New Font("Calibri", 7.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        'This code will clear any existing status bar panels.
        Me.StatusBar.Items.Clear()

        'Add status bar panels.
        Me.StatusBar.Items.Add("Server : " + RightCLS.mdlDBAccess.wsgConnSERVER)

        Me.StatusBar.Items.Add("|  Database : " + RightCLS.mdlDBAccess.wsgConnDB)

        Me.StatusBar.Items.Add("|  Reg. Key : " + wsgCompanyKey)

        ' The expiry label appears only when the expiry is at most one month ahead or already
        ' past, e.g. 26 days away is shown and 40 days away is not.
        If wsgCompanyExpDate <= Now.Date.AddMonths(1) Then
            Me.StatusBar.Items.Add("|  Exp. Date : " + DD(wsgCompanyExpDate))
        End If

        Me.StatusBar.Items.Add("|  Financial Year : " + wsgFinYear)

        Me.StatusBar.Items.Add("|  User : " + g_User)

        Me.StatusBar.Items.Add("|  Version : " & wsgVersion)

        Me.StatusBar.Items.Add("|  Dll Path : " & wsgDLLPath)

        Me.StatusBar.Items.Add("|  New version available : ")


    End Sub

    ''' <summary>
    ''' Sums two counts, DMS inbox submissions and undone JBTASKD tasks for the user, and writes the
    ''' total as "Inbox (n)", even when n is 0. Each count has its own Try, so if one query fails
    ''' that count stays 0 while the other is still added, e.g. 3 and 2 give "Inbox (5)", but a
    ''' failed first query with 2 tasks gives "Inbox (2)".
    ''' </summary>
    Private Sub RefreshInboxMenu()
        Dim DMSCount As Integer = 0
        Dim BTCount As Integer = 0
        Try
            DMSCount = Convert.ToInt32(RDB_ReturnVal("SELECT count(SubmitNo) FROM .dbo.rtfn_DMSMyInBox('" & Replace(g_User, "'", "''") & "')"))
        Catch ex As Exception
        End Try
        Try
            BTCount = Convert.ToInt32(RDB_ReturnVal("SELECT count(*) FROM JBTASKD WHERE TD_DONE=0 AND TD_USER='" & Replace(g_User, "'", "''") & "'"))
        Catch ex As Exception
        End Try
        DMSCount = DMSCount + BTCount

        tsInBox.Text = "Inbox (" & DMSCount.ToString & ")"
    End Sub

    ''' <summary>
    ''' Runs on every timer tick. It calls RefreshInBox, hides the tray icon, then counts documents
    ''' awaiting the user. Because the icon is hidden first and shown again only for a nonzero
    ''' count, the balloon is shown again on each tick while documents remain, and the icon
    ''' disappears as soon as the count drops to 0. tsInBox is written last in the tick, so the
    ''' label ends up showing this count or plain "Inbox".
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Dim NoOfDocs As Integer
        Dim strCmd As String

        Try
            RefreshInBox()
            If Me.NotifyIcon1.Visible = True Then Me.NotifyIcon1.Visible = False

            ' With no user set, the icon stays hidden and the inbox label keeps whatever text it
            ' had.
            If g_User Is Nothing Then Exit Sub
            NoOfDocs = 0
            strCmd = "SELECT COUNT(*) FROM rtfn_DMSMyInboxDocs('" & Replace(g_User, "'", "''") & "')"
            NoOfDocs = RDB_ExecuteScalar(strCmd)
            If NoOfDocs <> 0 Then
                Me.NotifyIcon1.Visible = True
                ' The balloon timeout is given in milliseconds, so 10000 asks for ten seconds.
                Me.NotifyIcon1.ShowBalloonTip(10000, "ObbeTor Inbox", NoOfDocs & " documents waiting for your approval.", ToolTipIcon.Info)
                Me.NotifyIcon1.Text = NoOfDocs & " documents waiting for your approval."

                Me.tsInBox.Text = "Inbox (" & NoOfDocs & ")"
            Else
                Me.tsInBox.Text = "Inbox"
                Me.NotifyIcon1.Visible = False
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Reads Tag, name and Text late-bound from whatever sender raised the click. blnMenuClick is
    ''' reset after the Try block, so it is cleared even when opening the form throws and the error
    ''' is shown in a message box.
    ''' </summary>
    Private Sub MenuItemInBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            If sender.Tag Is Nothing Then Exit Sub
            blnMenuClick = True
            OpenFormInBox(sender.tag.ToString, sender.name, sender.Text)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        blnMenuClick = False

    End Sub

    ''' <summary>
    ''' Opens the form for an inbox entry. STag is split on commas: part 0 is a transaction type
    ''' code and part 1 is passed on to AddTab. The form is found by mapping the type's TT_GROUP to
    ''' an active rtMenuMaster row, and only the first returned row is read. The reader is closed on
    ''' every path, including the exception path. If AddTab returns False, the form is closed and
    ''' disposed.
    ''' </summary>
    Private Sub OpenFormInBox(ByVal STag As String, ByVal MenuID As String, ByVal MenuName As String)

        Dim dr As SqlDataReader = Nothing
        Dim frm As System.Windows.Forms.Form
        Dim ERPProject As String
        Dim FormName As String
        Dim Cmd As String
        Dim Parameter() As String
        Dim TransactionType As String

        Try
            ' STag needs at least one comma; otherwise reading Parameter(1) throws, and the Catch
            ' shows the message.
            Parameter = STag.Split(",")
            TransactionType = Parameter(0)
            frm = Nothing

            Cmd = Nothing
            ' UCase makes the check case-insensitive. For ADMIN the left join with no user filter
            ' accepts any active menu in the group; other users need their own rtMenuUser row.
            If UCase(g_User) = "ADMIN" Then
                Cmd = "SELECT MENU_FormName,MENU_ERPProject FROM rtMenuMaster a left join rtMenuUser b on a.MENU_CD=b.MENU_CD WHERE isnull(MENU_INACTIVE,0)=0 and MENU_TTGroup=(select TT_GROUP from INTT where TT_CD='" & Replace(TransactionType, "'", "''") & "')"
            Else
                Cmd = "SELECT MENU_FormName,MENU_ERPProject FROM rtMenuMaster a join rtMenuUser b on a.MENU_CD=b.MENU_CD WHERE isnull(MENU_INACTIVE,0)=0 and MENU_USER='" & Replace(g_User, "'", "''") & "' and MENU_TTGroup=(select TT_GROUP from INTT where TT_CD='" & Replace(TransactionType, "'", "''") & "')"
            End If
            dr = RightCLS.mdlDBAccess.RDB_GetDataReader(Cmd) 'FIND FORM NAME & OPEN FORM.
            If dr.HasRows = True Then
                dr.Read()
                ERPProject = dr.Item("MENU_ERPProject").ToString
                FormName = dr.Item("MENU_FormName").ToString
                CloseDataReader(dr)
            Else
                ' No matching row means the user has no rights for this group, so nothing is
                ' opened.
                CloseDataReader(dr)
                MsgBox("You have no User Rights")
                Exit Sub
            End If

            frm = GetDLLForm(FormName, ERPProject)

            If frm Is Nothing Then Exit Sub

            frm.Text = MenuName

            ' No MdiParent: Mono refuses a form with an MDI parent inside a tab page.
            ' TopLevel must be False for the form to be hosted as a borderless maximised child.
            frm.TopLevel = False
            frm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            frm.BringToFront()
            frm.WindowState = FormWindowState.Maximized

            If AddTab(frm, Parameter(1), TransactionType, MenuID, MenuName) = False Then
                frm.Close()
                frm.Dispose()
            End If

        Catch ex As Exception
            CloseDataReader(dr)
            MsgBox(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Builds the whole menu for the current user. Non-admin users lose the Register item. Each of
    ''' the four top menus is filled only when dtMenu has rows with its parent key, and is hidden
    ''' otherwise. Any exception is shown in a message box and skips all the later steps, including
    ''' favourites and search.
    ''' </summary>
    Private Sub LoadUserMenu()
        Dim dtMasterTT As DataTable

        Try
            If UCase(g_User) <> "ADMIN" Then
                RegisterToolStripMenuItem.Visible = False
            End If

            ' dtMenu must be loaded before childMenu, MasterListingMenu or ChildItem run, because
            ' they all filter it.
            dtMenu = RDB_GetDataTable("select * from dbo.rtfn_UserMenu('" & Replace(g_User, "'", "''") & "')", "")
            If dtMenu.Select("MENU_ParentMenu='MAS'").Count > 0 Then
                childMenu(Me.MenuStrip.Items("mnuMasters"), "MAS")
            Else
                Me.MenuStrip.Items("mnuMasters").Visible = False
            End If

            If dtMenu.Select("MENU_ParentMenu='TRN'").Count > 0 Then
                childMenu(Me.MenuStrip.Items("mnuTransactions"), "TRN")
            Else
                Me.MenuStrip.Items("mnuTransactions").Visible = False
            End If

            If dtMenu.Select("MENU_ParentMenu='RPT'").Count > 0 Then
                childMenu(Me.MenuStrip.Items("mnuReports"), "RPT")
            Else
                Me.MenuStrip.Items("mnuReports").Visible = False
            End If

            If dtMenu.Select("MENU_ParentMenu='UTL'").Count > 0 Then
                childMenu(Me.MenuStrip.Items("mnuUtility"), "UTL")
            Else
                Me.MenuStrip.Items("mnuUtility").Visible = False
            End If

            ' Master transaction types that have a report stored-procedure name; MasterListingMenu
            ' only offers listings for these.
            dtMasterTT = RDB_GetDataTable("select TT_CD from INTT where TT_GROUP='mas' and isnull(TT_RPTSPNAME,'')<>''", "")

            ' The Listing menu uses the same MAS rows as the Masters menu, but keeps only the
            ' leaves found in dtMasterTT.
            If dtMenu.Select("MENU_ParentMenu='MAS'").Count > 0 Then
                MasterListingMenu(Me.MenuStrip.Items("mnuListing"), "MAS", dtMasterTT)
            Else
                Me.MenuStrip.Items("mnuListing").Visible = False
            End If

            LoadFavorite()

            CreateSearchMenu()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Recursive walk of dtMenu under ParentKey, building listing entries for master types.
    ''' MENU_ParentMenu links must form a tree, because a row that is its own ancestor would recurse
    ''' without end. Names get an "R" prefix, so they differ from the Masters items that childMenu
    ''' names after the same MENU_CD.
    ''' </summary>
    Private Sub MasterListingMenu(ByVal mnuItem As ToolStripMenuItem, ByVal ParentKey As String, ByVal dtM As DataTable)
        Dim dtCMenuItem As DataRow()
        Dim drCMenuItem As DataRow
        Dim treeCMenuItem As ToolStripMenuItem
        Dim dtMTT As DataRow()
        Try
            dtCMenuItem = dtMenu.Select("MENU_ParentMenu='" & ParentKey & "'")
            If dtCMenuItem.Count > 0 Then
                For Each drCMenuItem In dtCMenuItem
                    treeCMenuItem = New ToolStripMenuItem
                    treeCMenuItem.Name = "R" & drCMenuItem("MENU_CD").ToString
                    treeCMenuItem.Text = drCMenuItem("MENU_Name").ToString
                    If dtMenu.Select("MENU_ParentMenu='" & drCMenuItem("MENU_CD").ToString & "'").Count > 0 Then
                        MasterListingMenu(treeCMenuItem, drCMenuItem("MENU_CD").ToString, dtM)
                    Else
                        ' An empty Tag marks a leaf with no listing; it changes below only when
                        ' exactly one dtM row matches the leaf's type.
                        treeCMenuItem.Tag = ""
                        dtMTT = dtM.Select("TT_CD='" & drCMenuItem("MENU_TTType").ToString & "'")
                        If dtMTT.Count = 1 Then
                            ' Listing tags keep the four-field layout, but project and group are
                            ' empty and the form field holds 999.
                            treeCMenuItem.Tag = ";999;;" + drCMenuItem("MENU_TTType").ToString
                            AddHandler treeCMenuItem.Click, AddressOf MenuItem_Click
                        End If
                    End If
                    ' A branch has a Nothing Tag, which compares equal to "" here, so a branch
                    ' whose leaves were all dropped has no items and is dropped too.
                    If treeCMenuItem.DropDownItems.Count > 0 Or treeCMenuItem.Tag <> "" Then
                        mnuItem.DropDownItems.Add(treeCMenuItem)
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds tsFav from scratch: the fixed items first, then one button and one separator for
    ''' each favourite. Because the toolstrip is cleared first, calling this again does not
    ''' duplicate buttons. Favourite buttons use the same Tag layout as the menus, so cmdFav_Click
    ''' opens them the same way.
    ''' </summary>
    Private Sub LoadFavorite()
        Dim dtMenuItem As DataTable
        Dim treeCMenuItem As ToolStripButton
        Dim MenuSeprator As ToolStripSeparator
        Dim seprator As ToolStripSeparator

        Try
            'Load all Menu Favorite Items
            ' Removed on its own first: under Mono, Clear drops the search box's text box from tsFav
            ' and adding the item back does not restore it.
            tsFav.Items.Remove(txtSearchMenu)
            tsFav.Items.Clear()
            tsFav.Items.Add(cmdHome)
            tsFav.Items.Add(cmdHelp)
            tsFav.Items.Add(cmdBIDisplay)

            tsFav.Items.Add(txtSearchMenu)
            tsFav.Items.Add(lblSearchMenu)

            seprator = New ToolStripSeparator
            ' Separators get names, "TSssss" for the fixed one and "TSs" plus MENU_CD for each
            ' favourite, so a favourite's separator can be found by its code.
            seprator.Name = "TSssss"
            tsFav.Items.Add(seprator)

            dtMenuItem = RDB_GetDataTable("SELECT a.* FROM rtMenuMaster a join rtMenuFavorite b on a.MENU_CD=b.MENU_CD WHERE MENU_USER='" & Replace(g_User, "'", "''") & "'", "")
            For Each dr As DataRow In dtMenuItem.Rows
                treeCMenuItem = New ToolStripButton
                treeCMenuItem.Name = dr("MENU_CD").ToString
                ' The spaces around the name pad the button text.
                treeCMenuItem.Text = " " + dr("MENU_Name").ToString + " "
                treeCMenuItem.Tag = dr("MENU_ERPProject").ToString + ";" + dr("MENU_FormName").ToString + ";" + dr("MENU_TTGroup").ToString + ";" + dr("MENU_TTType").ToString
                treeCMenuItem.Font = New Font("Arial Narrow", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                treeCMenuItem.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
                AddHandler treeCMenuItem.MouseDown, AddressOf ToolStripButton1_MouseDown
                AddHandler treeCMenuItem.Click, AddressOf cmdFav_Click
                tsFav.Items.Add(treeCMenuItem)
                MenuSeprator = New ToolStripSeparator
                MenuSeprator.Name = "TSs" & dr("MENU_CD").ToString
                tsFav.Items.Add(MenuSeprator)
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shared click handler for favourites, BI items and any sender with a four-field Tag. A
    ''' numeric form field goes to OpenMenuItem together with the type. Otherwise the form is loaded
    ''' from its project DLL and opened in this order of preference: by transaction type, then by
    ''' group, then with no type. If the form can't be loaded, nothing happens.
    ''' </summary>
    Private Sub cmdFav_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim arrParam() As String
        Dim frm As System.Windows.Forms.Form

        Try
            If sender.Tag Is Nothing Then Exit Sub
            blnMenuClick = True
            ' Tags use the four-field layout "project;form;group;type", so indexes 1 to 3 must
            ' exist.
            arrParam = sender.Tag.ToString.Split(";")
            If IsNumeric(arrParam(conMnuFormName)) Then
                OpenMenuItem(CInt(arrParam(conMnuFormName)), arrParam(conMnuTTType))
            ElseIf arrParam.Count > 1 Then
                frm = GetDLLForm(arrParam(conMnuFormName), arrParam(conMnuProject))
                If frm IsNot Nothing Then
                    If arrParam(conMnuTTType) <> "" Then
                        OpenForm(frm, sender.name, arrParam(conMnuTTType), sender.Text)
                    ElseIf arrParam(conMnuTTGroup) <> "" Then
                        OpenFormByGroup(frm, arrParam(conMnuTTGroup), sender.name, sender.text)
                    Else
                        OpenForm(frm, sender.name, "", sender.text)
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        blnMenuClick = False
    End Sub

    ''' <summary>
    ''' TreeView version of childMenu. Branch nodes copy the parent's image indexes, and leaves use
    ''' fixed indexes 7 and 8 and carry the four-field Tag.
    ''' </summary>
    Private Sub ChildItem(ByVal mnuItem As TreeNode, ByVal ParentKey As String)
        Dim dtCMenuItem As DataRow()
        Dim drCMenuItem As DataRow
        Dim treeCMenuItem As TreeNode

        Try
            dtCMenuItem = dtMenu.Select("MENU_ParentMenu='" & ParentKey & "'")
            If dtCMenuItem.Count > 0 Then
                For Each drCMenuItem In dtCMenuItem
                    treeCMenuItem = New TreeNode
                    treeCMenuItem.Name = drCMenuItem("MENU_CD").ToString
                    treeCMenuItem.Text = drCMenuItem("MENU_Name").ToString
                    If dtMenu.Select("MENU_ParentMenu='" & drCMenuItem("MENU_CD").ToString & "'").Count > 0 Then
                        ChildItem(treeCMenuItem, drCMenuItem("MENU_CD").ToString)
                        treeCMenuItem.ImageIndex = mnuItem.ImageIndex
                        treeCMenuItem.SelectedImageIndex = mnuItem.SelectedImageIndex
                    Else
                        treeCMenuItem.Tag = drCMenuItem("MENU_ERPProject").ToString + ";" + drCMenuItem("MENU_FormName").ToString + ";" + drCMenuItem("MENU_TTGroup").ToString + ";" + drCMenuItem("MENU_TTType").ToString
                        treeCMenuItem.ImageIndex = 7
                        treeCMenuItem.SelectedImageIndex = 8
                    End If
                    ' A node is kept if it has child nodes or its row has a form name. A branch
                    ' row with a form name therefore stays even when none of its children were
                    ' kept, and a leaf with an empty form name is dropped.
                    If treeCMenuItem.Nodes.Count > 0 Or drCMenuItem("MENU_FormName").ToString <> "" Then
                        mnuItem.Nodes.Add(treeCMenuItem)
                    End If

                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Recursive walk of dtMenu under ParentKey into ToolStrip dropdowns. Only leaves get a Tag,
    ''' the MenuItem_Click handler and the shortcut keys read from MENU_CTRLKEY and MENU_SHCUTKEY.
    ''' An exception part-way through is swallowed and ends the walk at that level, keeping the
    ''' items already added.
    ''' </summary>
    Private Sub childMenu(ByVal mnuItem As ToolStripMenuItem, ByVal ParentKey As String)
        Dim dtCMenuItem As DataRow()
        Dim drCMenuItem As DataRow
        Dim treeCMenuItem As ToolStripMenuItem

        Try
            dtCMenuItem = dtMenu.Select("MENU_ParentMenu='" & ParentKey & "'")
            If dtCMenuItem.Count > 0 Then
                For Each drCMenuItem In dtCMenuItem
                    treeCMenuItem = New ToolStripMenuItem
                    treeCMenuItem.Name = drCMenuItem("MENU_CD").ToString
                    treeCMenuItem.Text = drCMenuItem("MENU_Name").ToString
                    If dtMenu.Select("MENU_ParentMenu='" & drCMenuItem("MENU_CD").ToString & "'").Count > 0 Then
                        childMenu(treeCMenuItem, drCMenuItem("MENU_CD").ToString)
                    Else
                        treeCMenuItem.Tag = drCMenuItem("MENU_ERPProject").ToString + ";" + drCMenuItem("MENU_FormName").ToString + ";" + drCMenuItem("MENU_TTGroup").ToString + ";" + drCMenuItem("MENU_TTType").ToString
                        AddHandler treeCMenuItem.Click, AddressOf MenuItem_Click
                        AssignShortCutKey(treeCMenuItem, drCMenuItem("MENU_CTRLKEY").ToString, drCMenuItem("MENU_SHCUTKEY").ToString)
                    End If
                    ' Kept under the same rule as ChildItem: the item has child items or its row
                    ' names a form.
                    If treeCMenuItem.DropDownItems.Count > 0 Or drCMenuItem("MENU_FormName").ToString <> "" Then
                        mnuItem.DropDownItems.Add(treeCMenuItem)
                    End If

                Next
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
