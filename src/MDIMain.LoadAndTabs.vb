' Hosts the program's child forms as borderless pages of TabControl1 instead of MDI windows, and
' prepares the main window when it loads. AddTab and AddForm embed a form in a new TabPage, refuse
' more than 20 existing pages, and hook the form's Closed event to MdiChild_Closed, which removes
' the page again. The shared flag blnMenuClick decides whether a new page is appended or inserted
' after the current one. On closing, MDIClosing asks every hosted form to close and keeps the
' window open if any page still holds one. Load colours the controls with g_color, restores the
' user's four dashboard panels, checks versions and shows notification dashboards as dialogs.
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Security
Imports System.Security.Permissions
Imports TormeVan

Partial Public Class MDIMain
    Inherits Form

    ''' <summary>
    ''' Paints one 100x50 vertical gradient from sky blue to g_color and gives that single bitmap to
    ''' all nine navigation buttons. The brush and Graphics are disposed after painting, but the
    ''' bitmap is kept because the buttons go on drawing it.
    ''' </summary>
    Private Sub ButtonBackGround()
        Dim img2 As New Bitmap(100, 50)
        Dim g As Graphics = Graphics.FromImage(img2)
        Dim brush1b As New System.Drawing.Drawing2D.LinearGradientBrush(New Rectangle(0, 0, 100, 50), Color.SkyBlue, g_color, System.Drawing.Drawing2D.LinearGradientMode.Vertical)
        ' paint gradient fill rectangle
        g.FillRectangle(brush1b, New Rectangle(0, 0, 100, 50))
        btnFavorites.BackgroundImage = img2
        btnInBox.BackgroundImage = img2
        btnReports.BackgroundImage = img2
        btnTransactions.BackgroundImage = img2
        btnUtilities.BackgroundImage = img2
        btnMasters.BackgroundImage = img2
        btnMasterListing.BackgroundImage = img2
        btnDocuments.BackgroundImage = img2
        btnTasks.BackgroundImage = img2
        brush1b.Dispose()
        g.Dispose()
    End Sub
    ''' <summary>
    ''' Removes the closed form's own tab.
    ''' </summary>
    Public Sub MdiChild_Closed(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The closing form's Parent is the TabPage it was added to. A sender that is not a
            ' Form lands in the catch and is shown as a message box.
            Dim pageToRemove As TabPage = CType(sender, Form).Parent
            Dim leftIndex As Integer = (TabControl1.SelectedIndex - 1)
            ' When that tab is the selected one, the selection moves one tab to the left, never
            ' below 0. Closing at index 3 selects 2, and closing at 1 or 0 selects 0.
            If pageToRemove Is TabControl1.SelectedTab Then TabControl1.SelectedIndex = IIf(leftIndex > 0, leftIndex, 0)
            ' The last remaining page is never removed, so the tab control always keeps at least
            ' one tab.
            If TabControl1.TabPages.Count > 1 Then
                TabControl1.TabPages.Remove(pageToRemove)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Keys the page by MenuID &amp; TTType, so MenuID "M10" with TTType "SI" gives "M10SI". If
    ''' that page is already open, it is selected and False is returned, and the caller's new form
    ''' is not shown. True comes back only when the form was embedded and is still undisposed after
    ''' Show. Any exception is swallowed and also gives False.
    ''' </summary>
    Public Function AddTab(ByVal frm As Form, ByVal FormMode As String, ByVal TTType As String, ByVal MenuID As String, ByVal Title As String)
        Try
            If TabControl1.TabPages.ContainsKey(MenuID & TTType) Then
                TabControl1.SelectedTab = TabControl1.TabPages(MenuID & TTType)
                Return False
            End If

            ' A 21st page is still allowed, but once more than 20 exist, no further tab opens.
            If TabControl1.TabCount > 20 Then
                MsgBox("Maximum Tab count reached. Please close some of the tabs before opening more.")
                Return False
            End If
            Dim oNewTab As TabPage = New TabPage()
            ' No MdiParent: Mono refuses a form with an MDI parent inside a tab page.
            frm.TopLevel = False
            ' FormMode "E", TTType "SI" and MenuID "M10" give the form tag "E;SI;M10" and the page
            ' tag "M10;SI".
            frm.Tag = FormMode & ";" & TTType & ";" & MenuID
            oNewTab.Tag = MenuID & ";" & TTType
            frm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            frm.WindowState = FormWindowState.Normal
            frm.Height = 500
            frm.Width = 980
            frm.BackColor = g_color
            oNewTab.Name = MenuID & TTType
            ' The page name was already set from the incoming TTType, so this lookup changes only
            ' the captions. "(code)" is added only when the lookup returns non-empty text, that is
            ' when INTT holds the code outside group MAS. Otherwise the title is padded with four
            ' spaces.
            TTType = RDB_ReturnText("SELECT TT_CD FROM INTT WHERE TT_CD='" & Replace(TTType, "'", "''") & "' AND TT_GROUP<>'MAS'")
            oNewTab.Text = Title & IIf(TTType = "", "    ", "(" & TTType & ")    ")
            frm.Text = Title & IIf(TTType = "", "    ", "(" & TTType & ")    ")
            frm.TopLevel = False
            frm.WindowState = FormWindowState.Normal
            frm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            frm.Top = 0
            frm.Left = 0
            ' The form takes the new page's current size and is anchored on all four sides, so it
            ' follows the page whenever the tab control resizes it.
            frm.Width = oNewTab.Width
            frm.Height = oNewTab.Height
            frm.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            oNewTab.Controls.Add(frm)
            frm.BringToFront()
            frm.Show()

            Dim newTabIndex As Integer
            ' A menu click appends the page at the end. Otherwise the page goes right after the
            ' selected tab: with index 2 selected, it is inserted at 3 and the later tabs shift
            ' right.
            If blnMenuClick = True Then
                TabControl1.TabPages.Add(oNewTab)
                newTabIndex = (TabControl1.TabPages.Count - 1)
            Else
                newTabIndex = TabControl1.SelectedIndex + 1
                TabControl1.TabPages.Insert(newTabIndex, oNewTab)
            End If

            ' No BringToFront on the page: under Mono it moves the page to the first tab.
            TabControl1.SelectedTab = oNewTab
            ' Selects the page a second time, this time by the index computed above.
            TabControl1.SelectedTab = TabControl1.TabPages(newTabIndex)
            TabControl1.TabPages(newTabIndex).AutoScroll = True

            ' When the form closes, MdiChild_Closed removes this page and moves the selection
            ' left.
            AddHandler frm.Closed, AddressOf MdiChild_Closed

            Me.SetStyle(ControlStyles.UserPaint, True)

            If frm.IsDisposed = False Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Works like AddTab but keys the page by frm.Name. Because frm is ByRef, when a page of that
    ''' name is already open the caller's variable is replaced by the form hosted there (the page's
    ''' first control), and True is returned, so the caller goes on with the open instance.
    ''' </summary>
    Public Function AddForm(ByRef frm As Form, ByVal Title As String)
        Try
            If TabControl1.TabPages.ContainsKey(frm.Name) Then
                TabControl1.SelectedTab = TabControl1.TabPages(frm.Name)
                frm = TabControl1.TabPages(frm.Name).Controls(0)
                Return True
            End If

            If TabControl1.TabCount > 20 Then
                MsgBox("Maximum Tab count reached. Please close some of the tabs before opening more.")
                Return False
            End If
            Dim oNewTab As TabPage = New TabPage()
            ' No MdiParent: Mono refuses a form with an MDI parent inside a tab page.
            frm.TopLevel = False
            ' The tags keep the same number of fields as AddTab's, with every field empty.
            frm.Tag = ";;"
            oNewTab.Tag = ";"
            frm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            frm.WindowState = FormWindowState.Normal
            frm.Height = 500
            frm.Width = 980
            frm.BackColor = g_color
            oNewTab.Name = frm.Name
            oNewTab.Text = Title
            frm.Text = Title
            frm.TopLevel = False
            frm.WindowState = FormWindowState.Normal
            frm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            frm.Top = 0
            frm.Left = 0
            frm.Width = oNewTab.Width
            frm.Height = oNewTab.Height
            frm.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            oNewTab.Controls.Add(frm)
            frm.BringToFront()
            frm.Show()

            Dim newTabIndex As Integer
            If blnMenuClick = True Then
                TabControl1.TabPages.Add(oNewTab)
                newTabIndex = (TabControl1.TabPages.Count - 1)
            Else
                newTabIndex = TabControl1.SelectedIndex + 1
                TabControl1.TabPages.Insert(newTabIndex, oNewTab)
            End If

            ' No BringToFront on the page: under Mono it moves the page to the first tab.
            TabControl1.SelectedTab = oNewTab
            TabControl1.SelectedTab = TabControl1.TabPages(newTabIndex)
            TabControl1.TabPages(newTabIndex).AutoScroll = True

            AddHandler frm.Closed, AddressOf MdiChild_Closed

            Me.SetStyle(ControlStyles.UserPaint, True)

            If frm.IsDisposed = False Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Keyed by frm.Name like AddForm. On a duplicate, though, it only selects the open tab and
    ''' returns False, leaving the caller's form unused.
    ''' </summary>
    Public Function AddTab(ByVal frm As Form, ByVal Title As String)
        Try
            If TabControl1.TabPages.ContainsKey(frm.Name) Then
                TabControl1.SelectedTab = TabControl1.TabPages(frm.Name)
                Return False
            End If

            If TabControl1.TabCount > 20 Then
                MsgBox("Maximum Tab count reached. Please close some of the tabs before opening more.")
                Return False
            End If
            Dim oNewTab As TabPage = New TabPage()
            ' No MdiParent: Mono refuses a form with an MDI parent inside a tab page.
            frm.TopLevel = False
            frm.Tag = ";;"
            oNewTab.Tag = ";"
            frm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            frm.WindowState = FormWindowState.Normal
            frm.Height = 500
            frm.Width = 980
            frm.BackColor = g_color
            oNewTab.Name = frm.Name
            oNewTab.Text = Title
            frm.Text = Title
            frm.TopLevel = False
            frm.WindowState = FormWindowState.Normal
            frm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            frm.Top = 0
            frm.Left = 0
            frm.Width = oNewTab.Width
            frm.Height = oNewTab.Height
            frm.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            oNewTab.Controls.Add(frm)
            frm.BringToFront()
            frm.Show()

            Dim newTabIndex As Integer
            If blnMenuClick = True Then
                TabControl1.TabPages.Add(oNewTab)
                newTabIndex = (TabControl1.TabPages.Count - 1)
            Else
                newTabIndex = TabControl1.SelectedIndex + 1
                TabControl1.TabPages.Insert(newTabIndex, oNewTab)
            End If

            ' No BringToFront on the page: under Mono it moves the page to the first tab.
            TabControl1.SelectedTab = oNewTab
            TabControl1.SelectedTab = TabControl1.TabPages(newTabIndex)
            TabControl1.TabPages(newTabIndex).AutoScroll = True

            AddHandler frm.Closed, AddressOf MdiChild_Closed

            Me.SetStyle(ControlStyles.UserPaint, True)

            If frm.IsDisposed = False Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Closing goes ahead only when MDIClosing managed to close every hosted form. Otherwise the
    ''' close is cancelled and the window stays.
    ''' </summary>
    Private Sub MDIMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If MDIClosing() = False Then
                e.Cancel = True
                Exit Sub
            End If
            ' Hidden before the window goes: under Mono a tray icon still shown when it is disposed
            ' fails, and its finalizer brings the program down when it ends.
            NotifyIcon1.Visible = False
            ' When this is not a logout, the connection is closed and the application exits.
            ' Application.Exit is skipped when it caused this close in the first place.
            If blnLogOut = False Then
                SqlConn.Close()
                If e.CloseReason <> CloseReason.ApplicationExitCall Then Application.Exit()
                GC.Collect()
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Walks the pages in order and asks each hosted form to close. It returns False at the first
    ''' page that still holds a control, for example a form that cancelled its own closing. The page
    ''' named "mnuTab" is exempt. g_User and wsgFinYear are cleared only after every page passes. An
    ''' exception skips that clearing but still returns True.
    ''' </summary>
    Private Function MDIClosing() As Boolean
        Try

            ' Over copies: Mono's collections refuse a change while they are enumerated.
            For Each pageCollection As TabPage In TabControl1.TabPages.Cast(Of TabPage).ToArray
                For Each ctrl As Control In pageCollection.Controls.Cast(Of Control).ToArray
                    ' The page is selected before its form closes, so the selection moves left
                    ' as each tab is removed.
                    TabControl1.SelectedTab = pageCollection
                    If TypeOf (ctrl) Is Form Then
                        DirectCast(ctrl, Form).Close()
                    End If
                Next
                ' A form that really closed leaves its page empty. The page is removed here if
                ' MdiChild_Closed has not already removed it.
                If pageCollection.Controls.Count = 0 Then
                    TabControl1.TabPages.Remove(pageCollection)
                Else
                    If pageCollection.Name = "mnuTab" Then
                        Continue For
                    Else
                        Return False
                    End If
                End If
            Next

            g_User = Nothing
            wsgFinYear = Nothing

        Catch ex As Exception
        End Try
        Return True

    End Function

    ' The search box's own KeyDown too: under Mono its keys don't reach the form's KeyPreview.
    Private Sub MDIMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown, txtSearchMenu.KeyDown
        ' F1 anywhere clicks the help button. F5 acts only while the menu search box has focus.
        If e.KeyCode = Keys.F1 Then
            e.Handled = True
            Me.cmdHelp.PerformClick()
        ElseIf e.KeyCode = Keys.F5 Then
            If Me.txtSearchMenu.Focused Then
                e.Handled = True
                ' Works on a copy, so dropping the MenuTag column leaves dtSMenu intact for later
                ' searches.
                Dim tmpDT As DataTable = dtSMenu.Copy
                tmpDT.Columns.Remove("MenuTag")
                ' The three column names go with the alignments "L,L,L" and widths "0,40,50", one
                ' entry per column in that order.
                rits_HELP(Me, "", "Code,Description,Menu", "", Nothing, Nothing, "", "Menu", "L,L,L", "0,40,50", "", "", tmpDT)
                ' A non-empty wsgFind means a row was picked. Its description is placed in the
                ' search box and the menu is opened from that text.
                If wsgFind <> "" Then
                    Me.txtSearchMenu.Text = wsgFindDesc
                    OpenMenuFromDEsc(wsgFindDesc)
                End If
            End If
        End If
    End Sub

    Private Sub MDIMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Me.BackColor = g_color
            Me.SuspendLayout()
            SplitContainer1.BackColor = g_color
            SplitContainer1.Panel1.BackColor = g_color
            SplitContainer1.Panel2.BackColor = g_color
            MenuStrip.BackColor = g_color
            ToolStripContainer1.ContentPanel.BackColor = g_color
            ToolStripContainer1.TopToolStripPanel.BackColor = g_color
            tsFav.BackColor = g_color
            TableLayoutPanel1.BackColor = g_color
            TVW.BackColor = g_color

            Me.Text = wsgCompanyName
            tlpDBGen.Visible = False

            ' The left panel of the split container starts collapsed.
            SplitContainer1.Panel1Collapsed = True

            wsgMDIMain = Me
            RefreshInboxMenu()
            LoadUserMenu()
            AddStatusLabels()
            Xceed.Grid.Licenser.LicenseKey = "<XCEED-GRID-LICENSE-KEY>"

            ' g_UserTimePd is in minutes, so 5 gives 300000 ms.
            ' With no time period (0) the timer is left off.
            Dim Interval As Integer = 60000 * NZ(g_UserTimePd)
            If Interval > 0 Then
                Timer1.Interval = Interval
                Timer1.Enabled = True
            End If
            ' Runs the tick handler once right away, so its work happens at load even when the
            ' timer stays off.
            Timer1_Tick(Nothing, Nothing)

            Me.SuspendLayout()

            Try
                GenDB1.InitGDB()
                GenDB2.InitGDB()
                GenDB3.InitGDB()
                GenDB4.InitGDB()

                ' One row per user holds up to four dashboard codes, each with its display type.
                Dim gdt As DataTable = RDB_GetDataTable("SELECT db_DB1CD,db_DB1TY,db_DB2CD,db_DB2TY,db_DB3CD,db_DB3TY,db_DB4CD,db_DB4TY FROM rtdbUsrDef where db_user='" & Replace(g_User, "'", "''") & "'", "")
                If gdt.Rows.Count <> 0 Then
                    ' A panel with an empty code keeps what InitGDB set. For a filled code, the
                    ' caption comes from rtdbmast and a blank type falls back to "Grid".
                    If NS(gdt.Rows(0)("db_DB1CD")) <> "" Then
                        GenDB1.cmbGDBList.SelectedItem = RDB_ReturnText("select db_Caption from rtdbmast WHERE db_Code='" & Replace(gdt.Rows(0)("db_DB1CD").ToString(), "'", "''") & "'")
                        GenDB1.cmbType.SelectedItem = IIf(gdt.Rows(0)("db_DB1TY").ToString() <> "", gdt.Rows(0)("db_DB1TY").ToString(), "Grid")
                    End If
                    If NS(gdt.Rows(0)("db_DB2CD")) <> "" Then
                        GenDB2.cmbGDBList.SelectedItem = RDB_ReturnText("select db_Caption from rtdbmast WHERE db_Code='" & Replace(gdt.Rows(0)("db_DB2CD").ToString(), "'", "''") & "'")
                        GenDB2.cmbType.SelectedItem = IIf(gdt.Rows(0)("db_DB2TY").ToString() <> "", gdt.Rows(0)("db_DB2TY").ToString(), "Grid")
                    End If
                    If NS(gdt.Rows(0)("db_DB3CD")) <> "" Then
                        GenDB3.cmbGDBList.SelectedItem = RDB_ReturnText("select db_Caption from rtdbmast WHERE db_Code='" & Replace(gdt.Rows(0)("db_DB3CD").ToString(), "'", "''") & "'")
                        GenDB3.cmbType.SelectedItem = IIf(gdt.Rows(0)("db_DB3TY").ToString() <> "", gdt.Rows(0)("db_DB3TY").ToString(), "Grid")
                    End If
                    If NS(gdt.Rows(0)("db_DB4CD")) <> "" Then
                        GenDB4.cmbGDBList.SelectedItem = RDB_ReturnText("select db_Caption from rtdbmast WHERE db_Code='" & Replace(gdt.Rows(0)("db_DB4CD").ToString(), "'", "''") & "'")
                        GenDB4.cmbType.SelectedItem = IIf(gdt.Rows(0)("db_DB4TY").ToString() <> "", gdt.Rows(0)("db_DB4TY").ToString(), "Grid")
                    End If
                End If
            Catch ex As Exception
            End Try
            ' When panels 2 to 4 all sit at index 0 or have no selection, panel 1's
            ' maximise/restore button is clicked.
            If GenDB2.cmbGDBList.SelectedIndex > 0 Or GenDB3.cmbGDBList.SelectedIndex > 0 Or GenDB4.cmbGDBList.SelectedIndex > 0 Then
            Else
                GenDB1.cmdMaxRestore.PerformClick()
            End If
            tlpDBGen.Visible = True
            ButtonBackGround()
            Me.ResumeLayout(True)

            ' The trailing backslash is added before the prefix comparison below.
            If wsgDLLPath.EndsWith("\") = False Then wsgDLLPath &= "\"
            ' The version checks run only when the DLL path does not start with the ERPDLLPATH
            ' parameter.
            If wsgDLLPath.StartsWith(ReadParam("ERPDLLPATH")) = False Then
                Dim versionStr As String = Nothing
                Dim assemb As Assembly = System.Reflection.Assembly.LoadFrom(System.Windows.Forms.Application.StartupPath & "\" & "TormeVan.dll")
                ' An assembly's FullName reads "Name, Version=..., Culture=...,
                ' PublicKeyToken=...". The second comma field, stripped of "Version=" and trimmed,
                ' leaves the bare version text that is compared with the acparam value.
                versionStr = (assemb.FullName.Split(CChar(","))(1)).Replace("Version=", "").Trim
                Dim sVERNO As String = RDB_ReturnText("select PARAM_VALUE from acparam where PARAM_KEY='TormeVanVER'")
                If sVERNO <> versionStr Then
                    MsgBox("New Version of TormeVan available on server")
                End If
                assemb = Nothing

                versionStr = System.Windows.Forms.Application.ProductVersion
                sVERNO = RDB_ReturnText("select PARAM_VALUE from acparam where PARAM_KEY='ObbeTorVER'")
                If sVERNO <> versionStr Then
                    MsgBox("New Version of ObbeTor available on server")
                End If

            End If

            TaskAdd()
            BIMenu()
            Notification()
            Me.ResumeLayout()

            ' Warns when the expiry date is ten days away or nearer, and also when it has already
            ' passed.
            If wsgCompanyExpDate <= Now.Date.AddDays(10) Then
                MsgBox("Expiry date comming (" & DD(wsgCompanyExpDate) & "), Please contact Fabrikam Software.")
            End If

        Catch ex As Exception
            ' Any failure during load shows its message, closes the connection and ends the
            ' process with End.
            MsgBox(ex.Message)
            SqlCMD.Dispose()
            SqlConn.Close()
            End
        End Try
        Me.ResumeLayout()
    End Sub
    ''' <summary>
    ''' For each dashboard of this user that is flagged for notification, builds a temporary fixed
    ''' tool window filled by a GenDB. It selects the dashboard's caption and type, shows the window
    ''' modally only when the dashboard has rows, and disposes both before the next one. An
    ''' exception stops the loop, so any remaining notifications are skipped.
    ''' </summary>
    Private Sub Notification()
        Try
            Dim tbl As DataTable = RDB_GetDataTable("select * from rtdbmast join rtdbuser on rtdbmast.db_Code = rtdbuser.db_Code where db_user='" & Replace(g_User, "'", "''") & "' and isnull(db_Notification,0)=1", "")
            For Each row As DataRow In tbl.Rows
                Dim GenDB As New GenDB
                Dim f As New Form
                f.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedToolWindow
                f.ShowIcon = False
                f.ShowInTaskbar = False
                f.Width = 800
                f.Height = 500
                f.StartPosition = FormStartPosition.CenterScreen
                f.Controls.Add(GenDB)
                GenDB.Dock = DockStyle.Fill
                GenDB.InitGDB()
                GenDB.cmbGDBList.SelectedItem = row("db_Caption")
                GenDB.cmbType.SelectedItem = IIf(row("db_Type").ToString() <> "", row("db_Type").ToString(), "Grid")

                If GenDB.RowCount <> 0 Then
                    f.ShowDialog(Me)
                End If
                GenDB.Dispose()
                f.Dispose()
            Next
        Catch ex As Exception
            'IGNORE ERROR IF NOTIFICATION PAGE IS NOT SET
        End Try
    End Sub

End Class
