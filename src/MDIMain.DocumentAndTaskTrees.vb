' This partial MDIMain form fills the shared tree view TVW with one of three navigation trees,
' each chosen by a toolbar button: a master listing built from the menu table, a document-type
' tree built from a per-user document query, and a "My Tasks" tree built from a task result set.
' Each tree builder clears TVW first, so only one tree is shown at a time. Leaf nodes carry
' semicolon-separated Tag strings that record the task type and grouping keys of what they stand
' for. The file also holds helpers for menu shortcut keys, removing favourites, propagating
' checkbox states through a tree, and hosting a form inside a task tab.
Imports RightCLS.mdlDBAccess
Imports RightCLS.MdlGeneral


Partial Public Class MDIMain
    Inherits System.Windows.Forms.Form

    Dim blnMenuClick As Boolean = False

    Dim tagFont As Font = New System.Drawing.Font("Helvetica", 8, FontStyle.Bold)
    Dim dtSMenu As New DataTable

    ''' <summary>
    ''' Builds a "Listing" root with one child per menu row whose parent is 'MAS'. A child that has
    ''' sub-menus is filled by MasterListingItem. A leaf is kept only when its task type has a
    ''' report procedure.
    ''' </summary>
    Private Sub btnMasterListing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMasterListing.Click

        Try
            Dim dt As DataTable
            Dim objTN As TreeNode
            Dim objTN1 As TreeNode
            Dim [oR] As DataRow

            TVW.Nodes.Clear()
            objTN = New TreeNode
            objTN.Name = "Listing"
            objTN.Text = "Listing"
            objTN.ImageIndex = 9
            objTN.SelectedImageIndex = 9

            TVW.Nodes.Add(objTN)

            ' dt holds only master-group task types with a non-empty report procedure name, so it
            ' is the filter that decides which leaf menus appear.
            dt = RDB_GetDataTable("select TT_CD from INTT where TT_GROUP='mas' and isnull(TT_RPTSPNAME,'')<>''", "")
            For Each [oR] In dtMenu.Select("MENU_ParentMenu='MAS'")
                objTN1 = New TreeNode
                objTN1.Name = [oR].Item("MENU_CD").ToString
                objTN1.Text = [oR].Item("MENU_Name").ToString

                ' A menu that is itself a parent becomes a folder (image 9). dt is passed down so
                ' deeper leaves are filtered the same way.
                If dtMenu.Select("MENU_ParentMenu='" & [oR].Item("MENU_CD").ToString & "'").Count > 0 Then
                    MasterListingItem(objTN1, [oR].Item("MENU_CD").ToString, dt)
                    objTN1.ImageIndex = 9
                    objTN1.SelectedImageIndex = 9

                Else
                    ' Tag starts empty so that a leaf whose task type is absent from dt fails the
                    ' test below and is dropped.
                    objTN1.Tag = ""
                    Dim oData() As DataRow
                    oData = dt.Select("TT_CD='" & [oR].Item("MENU_TTType").ToString & "'")
                    If oData.Count = 1 Then
                        ' For example, MENU_TTType "CUST" gives the tag ";999;;CUST".
                        objTN1.Tag = ";999;;" & [oR].Item("MENU_TTType").ToString
                        objTN1.ImageIndex = 7
                        objTN1.SelectedImageIndex = 8
                    End If
                End If
                ' Folders without children and leaves without a tag are left out, so the listing
                ' never shows empty entries.
                If objTN1.Nodes.Count > 0 Or objTN1.Tag <> "" Then
                    objTN.Nodes.Add(objTN1)
                End If
            Next

            objTN.Expand()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the inbox contents before opening its drop-down. Any error is ignored, so the
    ''' click then simply does nothing.
    ''' </summary>
    Private Sub tsInBox_Click(sender As Object, e As EventArgs) Handles tsInBox.Click
        Try
            RefreshInBox()
            tsInBox.ShowDropDown()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Turns text settings for a modifier and a key into a Keys value for the menu item. A Keys
    ''' variable left unassigned is Keys.None (zero).
    ''' </summary>
    Private Sub AssignShortCutKey(ByVal Mnu As System.Windows.Forms.ToolStripMenuItem, ByVal sCtrl As String,
                                  ByVal sKey As String)
        Try
            Dim sControl As Keys
            Dim sfunction As Keys

            ' With no modifier, only F2, F4 and F6 to F12 are accepted as bare shortcuts. Any
            ' other key leaves sfunction at None, which clears the item's shortcut.
            If sCtrl = "" And sKey <> "" Then

                Select Case sKey
                    Case "F2"
                        sfunction = Keys.F2
                    Case "F4"
                        sfunction = Keys.F4
                    Case "F6"
                        sfunction = Keys.F6
                    Case "F7"
                        sfunction = Keys.F7
                    Case "F8"
                        sfunction = Keys.F8
                    Case "F9"
                        sfunction = Keys.F9
                    Case "F10"
                        sfunction = Keys.F10
                    Case "F11"
                        sfunction = Keys.F11
                    Case "F12"
                        sfunction = Keys.F12
                End Select
                Mnu.ShortcutKeys = sfunction
                Exit Sub
            ElseIf sCtrl = "" Or sKey = "" Then
                Exit Sub
            End If

            ' Only "Control" and "Alt" are recognised as modifiers.
            Select Case sCtrl
                Case "Control"
                    sControl = Keys.Control
                Case "Alt"
                    sControl = Keys.Alt
            End Select

            ' Digits map to the top-row keys D0 to D9, not to the numeric keypad.
            Select Case sKey
                Case "A"
                    sfunction = Keys.A
                Case "B"
                    sfunction = Keys.B
                Case "C"
                    sfunction = Keys.C
                Case "D"
                    sfunction = Keys.D
                Case "E"
                    sfunction = Keys.E
                Case "F"
                    sfunction = Keys.F
                Case "G"
                    sfunction = Keys.G
                Case "H"
                    sfunction = Keys.H
                Case "I"
                    sfunction = Keys.I
                Case "J"
                    sfunction = Keys.J
                Case "K"
                    sfunction = Keys.K
                Case "L"
                    sfunction = Keys.L
                Case "M"
                    sfunction = Keys.M
                Case "N"
                    sfunction = Keys.N
                Case "O"
                    sfunction = Keys.O
                Case "P"
                    sfunction = Keys.P
                Case "Q"
                    sfunction = Keys.Q
                Case "R"
                    sfunction = Keys.R
                Case "S"
                    sfunction = Keys.S
                Case "T"
                    sfunction = Keys.T
                Case "U"
                    sfunction = Keys.U
                Case "V"
                    sfunction = Keys.V
                Case "W"
                    sfunction = Keys.W
                Case "X"
                    sfunction = Keys.X
                Case "Y"
                    sfunction = Keys.Y
                Case "Z"
                    sfunction = Keys.Z
                Case "0"
                    sfunction = Keys.D0
                Case "1"
                    sfunction = Keys.D1
                Case "2"
                    sfunction = Keys.D2
                Case "3"
                    sfunction = Keys.D3
                Case "4"
                    sfunction = Keys.D4
                Case "5"
                    sfunction = Keys.D5
                Case "6"
                    sfunction = Keys.D6
                Case "7"
                    sfunction = Keys.D7
                Case "8"
                    sfunction = Keys.D8
                Case "9"
                    sfunction = Keys.D9
                Case "F1"
                    sfunction = Keys.F1
                Case "F2"
                    sfunction = Keys.F2
                Case "F3"
                    sfunction = Keys.F3
                Case "F4"
                    sfunction = Keys.F4
                Case "F5"
                    sfunction = Keys.F5
                Case "F6"
                    sfunction = Keys.F6
                Case "F7"
                    sfunction = Keys.F7
                Case "F8"
                    sfunction = Keys.F8
                Case "F9"
                    sfunction = Keys.F9
                Case "F10"
                    sfunction = Keys.F10
                Case "F11"
                    sfunction = Keys.F11
                Case "F12"
                    sfunction = Keys.F12
            End Select
            ' For example, "Control" and "S" give Keys.Control Or Keys.S, which is Ctrl+S. Any
            ' exception from the setter is swallowed, so the item keeps its previous shortcut.
            Mnu.ShortcutKeys = sControl Or sfunction
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Removes the right-clicked favourite, which ToolStripButton1_MouseDown recorded in FavItm,
    ''' for the current user only.
    ''' </summary>
    Private Sub RemoveFromFavoriteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveFromFavoriteToolStripMenuItem.Click
        Try
            If Not FavItm Is Nothing Then

                ' Single quotes in both values are doubled so that they stay inside the SQL string
                ' literals.
                RDB_ExecuteNonQuery("delete from rtMenuFavorite where MENU_CD='" & FavItm.Name.Replace("'", "''") & "' and MENU_USER='" & g_User.Replace("'", "''") & "'")
                LoadFavorite()
                ' Clearing FavItm means a repeated click does nothing until another button is
                ' right-clicked.
                FavItm = Nothing
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only on buttons it is attached to with AddHandler. It
    ''' records the right-clicked button as the target of the removal command.
    ''' </summary>
    Private Sub ToolStripButton1_MouseDown(sender As Object, e As MouseEventArgs)
        Try
            If e.Button = System.Windows.Forms.MouseButtons.Right Then
                FavItm = CType(sender, ToolStripButton)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' InitializeComponent must run before the layout changes below, because those changes touch
    ''' controls that the designer creates.
    ''' </summary>
    Public Sub New()
        Xceed.Grid.Licenser.LicenseKey = "YOUR-XCEED-GRID-LICENSE-KEY"
        InitializeComponent()
        ' Under Mono an auto-sized top panel is one row high, which hides tsFav, and a text box in
        ' a tool strip is only as wide as its text.
        ToolStripContainer1.TopToolStripPanel.AutoSize = False
        txtSearchMenu.TextBox.MinimumSize = New Size(250, 0)
    End Sub

    ''' <summary>
    ''' Opens the document search form once and hosts it in a tab; later clicks reuse frmDoc. Each
    ''' click rebuilds the document-type tree.
    ''' </summary>
    Private Sub btnDocuments_Click(sender As Object, e As EventArgs) Handles btnDocuments.Click

        Try
            If frmDoc Is Nothing Then
                frmDoc = GetDLLForm("frmDocumentSearch", "RightUTL")
                AddTab(CType(frmDoc, Form), "Document Management System")
            End If
            TVW.Nodes.Clear()
            ' dmsdt keeps the rows for this user, ordered by class and type, for DMS_ADDType to
            ' filter by class.
            dmsdt = RDB_GetDataTable("select * from dbo.rtfn_DMS_List('" & g_User.Replace("'", "''") & "') order by AttClass,TypeDesc,DocType", "")


            ' The attachment mode decides which class is listed. "FileStream" gives class 'File
            ' Stream' with tag prefix FS; any other mode gives 'Document Folder' with prefix DF.
            If wsgAttachMode = "FileStream" Then
                Dim objTN As New TreeNode
                objTN.Name = "AllDocuments"
                objTN.Text = "All Documents"
                ' The root tag has the same prefix;type shape as its children but uses % in the
                ' type position.
                objTN.Tag = "FS;%"

                objTN.ImageIndex = 7
                objTN.SelectedImageIndex = 8

                DMS_ADDType(objTN, "File Stream", "FS")
                ' The root is added only if at least one document type matched, so an empty class
                ' leaves TVW blank.
                If objTN.Nodes.Count > 0 Then
                    TVW.Nodes.Add(objTN)
                    objTN.Expand()

                End If
            Else
                Dim objTN As New TreeNode
                objTN.Name = "AllDocuments"
                objTN.Text = "All Documents"
                objTN.Tag = "DF;%"

                objTN.ImageIndex = 7
                objTN.SelectedImageIndex = 8

                DMS_ADDType(objTN, "Document Folder", "DF")
                If objTN.Nodes.Count > 0 Then
                    TVW.Nodes.Add(objTN)
                    objTN.Expand()

                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' dmsdt must already be loaded. For example, a row with DocType "INV" and TypeDesc "Invoice"
    ''' under AttCls "DF" gives a node named INV, labelled Invoice, with tag "DF;INV".
    ''' </summary>
    Private Sub DMS_ADDType(ByRef pNod As TreeNode, ByVal pKey As String, ByVal AttCls As String)
        Dim [oR] As DataRow
        Dim objTN As TreeNode
        For Each [oR] In dmsdt.Select("AttClass='" & pKey & "'")
            objTN = New TreeNode
            objTN.Name = [oR].Item("DocType").ToString
            objTN.Text = [oR].Item("TypeDesc").ToString
            objTN.Tag = AttCls & ";" & [oR].Item("DocType").ToString
            objTN.ImageIndex = 7
            objTN.SelectedImageIndex = 8
            pNod.Nodes.Add(objTN)
        Next
    End Sub

    ''' <summary>
    ''' Reloads dtM from the task procedure for the current user and time, then builds the My Tasks
    ''' tree. The root gets no image and is not expanded here.
    ''' </summary>
    Private Sub Load_Menus_To_TreeView()
        Try

            dtM = RDB_GetDataTable("rtsp_MyTasks '" & g_User.Replace("'", "''") & "','" & SD(Now) & "'", "")

            TVW.Nodes.Clear()


            Dim objTN As New TreeNode
            objTN.Name = "Tasks"
            objTN.Text = "My Tasks"
            TVW.LabelEdit = True

            CreateTreeNodes(objTN, objTN.Name)

            TVW.Nodes.Add(objTN)
            ' Disposing dtM is possible here because CreateTreeNodes has already copied every
            ' value it needs into the nodes.
            dtM.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' A parent ends up checked if the changed node is checked or any of its children is checked.
    ''' The rule then repeats upward to the root. For example, unchecking the last checked child
    ''' unchecks its parent, and so on up the tree.
    ''' </summary>
    Private Sub Chk_TV_ParentNode(ByVal SelNode As TreeNode)
        Dim ParentNode As TreeNode
        ParentNode = SelNode.Parent
        If Not ParentNode Is Nothing Then
            Dim ChildNode As TreeNode
            ParentNode.Checked = SelNode.Checked
            For Each ChildNode In ParentNode.Nodes
                If ChildNode.Checked Then
                    ParentNode.Checked = True
                    Exit For
                End If
            Next ChildNode
            Chk_TV_ParentNode(ParentNode)
        End If
    End Sub
    ''' <summary>
    ''' Copies the node's checked state to every descendant, depth first.
    ''' </summary>
    Private Sub Chk_TV_ChildNode(ByVal SelNode As TreeNode)
        Dim ChildNode As TreeNode
        For Each ChildNode In SelNode.Nodes
            ChildNode.Checked = SelNode.Checked
            Chk_TV_ChildNode(ChildNode)
        Next
    End Sub

    ''' <summary>
    ''' Checks and expands each node whose Name matches a MENU_CD in DT, and descends only into
    ''' matched nodes. Unmatched nodes are not unchecked.
    ''' </summary>
    Private Sub Check_TreviewData(SelNode As TreeNode, DT As DataTable)
        Dim ChildNode As TreeNode
        For Each ChildNode In SelNode.Nodes
            If DT.Select("MENU_CD='" & ChildNode.Name & "'").Count > 0 Then
                ChildNode.Checked = True
                Call Check_TreviewData(ChildNode, DT)
                ChildNode.ExpandAll()
            End If
        Next

    End Sub

    ''' <summary>
    ''' Rebuilds the My Tasks tree from the dtM already in memory, without querying again. Unlike
    ''' Load_Menus_To_TreeView, it sets the root image, expands the root, and ignores errors
    ''' silently.
    ''' </summary>
    Private Sub createNodes()


        Try
            TVW.Nodes.Clear()


            Dim objTN As New TreeNode
            objTN.Name = "Tasks"
            objTN.Text = "My Tasks"
            objTN.ImageIndex = 0
            TVW.LabelEdit = True

            CreateTreeNodes(objTN, objTN.Name)
            TVW.Nodes.Add(objTN)

            objTN.Expand()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The node Name is the label with spaces removed. For example, "Tasks To Do" becomes
    ''' "TasksToDo", which routes the node to CreateToDoChildNodes.
    ''' </summary>
    Private Sub CreateTreeNodes(ByVal pNod As TreeNode, ByVal PKey As String)

        Dim sTask() As String = {"Tasks To Do"}
        Dim i As Integer
        Dim objTN As TreeNode
        For i = 0 To sTask.Length - 1
            objTN = New TreeNode
            objTN.Name = sTask(i).ToString.Replace(" ", "")
            objTN.Text = sTask(i).ToString
            objTN.ImageIndex = 1
            If objTN.Name = "TasksToDo" Then
                CreateToDoChildNodes(objTN, objTN.Name)
            ElseIf objTN.Name = "OpenTasks" Then
                CreateChildNodes(objTN, objTN.Name)
            End If

            pNod.Nodes.Add(objTN)
            pNod.Expand()
        Next
    End Sub

    ''' <summary>
    ''' Lists rows with taskKey OPENTASKS and taskTy OPEN, and totals the counts embedded in their
    ''' labels into the parent's label.
    ''' </summary>
    Private Sub CreateChildNodes(ByVal pNod As TreeNode, ByVal PKey As String)

        Dim ChildCount As Integer = 0
        Dim [oR] As DataRow
        Dim objTN As TreeNode
        For Each [oR] In dtM.Select("taskKey='OPENTASKS' and taskTy='OPEN'")
            objTN = New TreeNode
            objTN.Name = [oR].Item("taskKey")
            objTN.Text = [oR].Item("taskName")
            objTN.ImageIndex = 7
            objTN.Tag = [oR].Item("TT_CD") & ";OPENTASKS;OPEN"

            pNod.Nodes.Add(objTN)
            ' The count is read from the last "(n)" at the end of the label. For "Approvals (12)",
            ' "(" is at index 10 and the length is 14, so Substring(11, 2) gives "12", which is
            ' added to ChildCount.
            ChildCount = ChildCount + NZ(Of String)(objTN.Text.Substring(objTN.Text.LastIndexOf("(") + 1,
                                                                         objTN.Text.Length - objTN.Text.LastIndexOf("(") -
                                                                         2))
            pNod.Expand()
        Next

        If ChildCount > 0 Then
            pNod.Text = pNod.Text & "(" & Convert.ToString(ChildCount) & ")"
        End If

    End Sub

    ''' <summary>
    ''' Creates the five due-date buckets. Each Name is upper-cased with spaces removed (for example
    ''' "This Week" becomes "THISWEEK"), and that Name is the taskTy value used to select rows from
    ''' dtM.
    ''' </summary>
    Private Sub CreateToDoChildNodes(ByVal pNod As TreeNode, ByVal PKey As String)

        Dim sTask() As String = {"Over Due", "Today", "Tomorrow", "This Week", "Later"}

        Dim i As Integer
        Dim objTN As TreeNode
        For i = 0 To sTask.Length - 1
            objTN = New TreeNode
            objTN.Name = sTask(i).ToString.Replace(" ", "").ToUpper
            objTN.Text = sTask(i).ToString
            objTN.ImageIndex = 2
            CreateToDoChildSubNodes(objTN, objTN.Name)
            pNod.Nodes.Add(objTN)
            pNod.Expand()
        Next
    End Sub

    ''' <summary>
    ''' Fills one bucket with TASKSTODO rows of its taskTy. Each tag is TT_CD;TASKSTODO;bucket, for
    ''' example "X;TASKSTODO;TODAY".
    ''' </summary>
    Private Sub CreateToDoChildSubNodes(ByVal pNod As TreeNode, ByVal PKey As String)

        Dim ChildCount As Integer = 0
        Dim [oR] As DataRow
        Dim objTN As TreeNode
        For Each [oR] In dtM.Select("taskKey='TASKSTODO' and taskTy= '" & PKey & "'")
            objTN = New TreeNode
            objTN.Name = [oR].Item("taskKey")
            objTN.Text = [oR].Item("taskName")
            objTN.ImageIndex = 7
            objTN.Tag = [oR].Item("TT_CD") & ";TASKSTODO;" & PKey

            pNod.Nodes.Add(objTN)
            ChildCount = ChildCount + NZ(Of String)(objTN.Text.Substring(objTN.Text.LastIndexOf("(") + 1,
                                                                         objTN.Text.Length - objTN.Text.LastIndexOf("(") -
                                                                         2))
        Next

        ' Counts parsed from child labels are summed, the same way as in CreateChildNodes. For
        ' example, children labelled "(2)" and "(3)" turn "Today" into "Today(5)", with no space.
        If ChildCount > 0 Then
            pNod.Text = pNod.Text & "(" & Convert.ToString(ChildCount) & ")"
        End If

    End Sub

    Private Sub BtnTasks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTasks.Click

        Load_Menus_To_TreeView()
    End Sub

    ''' <summary>
    ''' Hosts frm as an embedded, borderless, maximized page in a task tab opened in DRAFT mode.
    ''' </summary>
    Private Sub OpenTaskForm(ByVal frm As System.Windows.Forms.Form, ByVal MenuID As String, ByVal TTType As String,
                             ByVal MenuName As String)

        Try

            ' The form must stop being top-level before it can be hosted inside a tab.
            frm.TopLevel = False
            frm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            frm.BringToFront()
            frm.WindowState = System.Windows.Forms.FormWindowState.Maximized
            ' If AddTaskTab reports failure, the form is closed and disposed so that no hidden
            ' instance stays alive.
            If AddTaskTab(frm, "DRAFT", TTType, MenuID, MenuName) = False Then
                frm.Close()
                frm.Dispose()

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
