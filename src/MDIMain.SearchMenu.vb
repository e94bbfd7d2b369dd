' Adds search and navigation helpers to the main MDI window: a contact item that composes a mail
' message, owner-drawn tree nodes that show each node's tag beside its text, and a search box that
' opens menu forms by description. CreateSearchMenu fills dtSMenu from the leaf rows of dtMenu and
' gives their descriptions to the text box's autocomplete. Pressing Enter passes the typed text to
' OpenMenuFromDEsc, which finds the row and acts on its packed tag. NodeBounds is shared by the
' draw and mouse handlers, so painting and hit testing cover the same widened area.
Imports System.Windows.Forms.ToolStripManager
Imports System.Security.Cryptography
Imports RightCLS

Partial Public Class MDIMain
    Inherits System.Windows.Forms.Form

    Private Sub mnuContactUS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuContactUS.Click
        Dim strLedMail As String
        Dim strMngMail As String
        Try
            strMngMail = ReadParam("PRJMNGREMAIL")
            strLedMail = ReadParam("PRJLEDREMAIL")
            ' Picks one of four messages by which of the two addresses are set: the lead goes in
            ' the To field and the manager in Cc, and a fixed built-in address fills whichever
            ' slot is left. Only the subject is escaped; the addresses are inserted as read.
            If strMngMail <> "" And strLedMail <> "" Then
                Process.Start("mailto:" & strLedMail & "?subject=" & Uri.EscapeUriString(wsgCompanyName) & "&cc=" & strMngMail & ";info@vendor.example")
            Else
                If strMngMail <> "" Then
                    Process.Start("mailto:info@vendor.example?subject=" & Uri.EscapeUriString(wsgCompanyName) & "&cc=" & strMngMail)
                Else
                    If strLedMail <> "" Then
                        Process.Start("mailto:" & strLedMail & "?subject=" & Uri.EscapeUriString(wsgCompanyName) & "&cc=info@vendor.example")
                    Else
                        Process.Start("mailto:info@vendor.example?subject=" & Uri.EscapeUriString(wsgCompanyName))
                    End If
                End If
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub myTreeView_DrawNode( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.DrawTreeNodeEventArgs)

        ' If we are drawing a selected node, use a custom
        ' algorithm to draw the selection.
        If (e.State And TreeNodeStates.Selected) <> 0 Then
            ' Fills the widened NodeBounds area rather than e.Bounds, so the green selection also
            ' covers the tag drawn to the right.
            e.Graphics.FillRectangle(Brushes.Green, NodeBounds(e.Node))
            Dim font As Font = e.Node.NodeFont
            If font Is Nothing Then font = CType(sender, TreeView).Font
            e.Graphics.DrawString( _
            e.Node.Text, _
            font, _
            Brushes.White, _
            e.Bounds.Left - 2, e.Bounds.Top)
        Else
            ' Unselected nodes are painted by the control itself, but the tag and focus steps
            ' below still run for them.
            e.DrawDefault = True
        End If

        ' If this node has a tag, draw using the tagFont.
        If (e.Node.Tag IsNot Nothing) Then
            ' The tag is drawn 2 pixels past the text bounds, inside the area NodeBounds adds for
            ' it.
            e.Graphics.DrawString( _
            e.Node.Tag.ToString(), _
            Me.tagFont, _
            Brushes.Yellow, _
            e.Bounds.Right + 2, e.Bounds.Top)
        End If

        ' If we are drawing a focused node, draw a dotted focus rectangle.
        If (e.State And TreeNodeStates.Focused) <> 0 Then
            Dim dashPen As New Pen(Color.Black)
            Try
                dashPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
                ' Shrink the node background rectangle by one pixel
                ' in width and height so the border stays visible.
                Dim backgroundRectangle As Rectangle = NodeBounds(e.Node)
                backgroundRectangle.Size = New Size( _
                backgroundRectangle.Width - 1, backgroundRectangle.Height - 1)
                e.Graphics.DrawRectangle(dashPen, backgroundRectangle)
            Finally
                dashPen.Dispose()
            End Try
        End If
    End Sub

    Private Sub myTreeView_MouseDown( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs)

        ' Get the node at the current mouse pointer location.
        Dim node As TreeNode = TVW.GetNodeAt(e.X, e.Y)

        ' Do nothing if there is no node at the mouse pointer location.
        If (node Is Nothing) Then Return

        ' Verify that the mouse pointer is actually over a node.
        If NodeBounds(node).Contains(e.X, e.Y) Then
            ' The NodeBounds check lets a click on the drawn tag select its node, because the tag
            ' lies outside the node's own bounds.
            TVW.SelectedNode = node
        End If
    End Sub

    Private Function NodeBounds( _
        ByVal node As TreeNode _
       ) As Rectangle

        ' Set the return value to the normal node bounds.
        If node Is Nothing Then Return Nothing
        Dim bounds As Rectangle = node.Bounds
        If node.Tag IsNot Nothing Then
            Dim font As Font = node.NodeFont
            If font Is Nothing Then font = TVW.Font

            ' See how wide the tag would be using the tagFont. Leave a 6 pixel gap.
            Dim g As Graphics = TVW.CreateGraphics()
            Dim tagWidth As Integer = CInt(g.MeasureString( _
            node.Tag.ToString(), _
            Me.tagFont).Width) + 6
            ' Shifting by half and then inflating by half on both sides keeps the left edge and
            ' widens only the right side. For example, X=10, Width=50 and tagWidth=26 gives X=23,
            ' then X=10 and Width=76. With an odd tagWidth, one pixel is lost to integer division.
            bounds.Offset(tagWidth \ 2, 0)
            bounds = Rectangle.Inflate(bounds, tagWidth \ 2, 0)
            g.Dispose()
        End If

        Return bounds
    End Function

    Private Sub CreateSearchMenu()
        Dim sr As DataRow
        Dim srSMenu As DataRow
        Dim colSource As AutoCompleteStringCollection

        Try

            ' Adding these columns a second time throws a duplicate-name error, so this setup can
            ' only succeed once per table.
            Me.dtSMenu.Columns.Add("MenuCode", GetType(String))
            Me.dtSMenu.Columns.Add("MenuDesc", GetType(String))
            Me.dtSMenu.Columns.Add("MenuParent", GetType(String))
            Me.dtSMenu.Columns.Add("MenuTag", GetType(String))

            For Each sr In Me.dtMenu.Rows
                If NS(sr("MENU_FormName")) <> "" Then
                    ' Keeps only rows that have a form name and that no other row names as its
                    ' parent, so only leaf menu entries can be searched.
                    If Me.dtMenu.Select("MENU_ParentMenu ='" & (NS(sr("MENU_CD"))) & "'").Length = 0 Then
                        ' The description joins the menu name with its parent name in brackets.
                        ' The tag packs project, form name, group and type, separated by
                        ' semicolons, in that order. The conMnu index constants must address those
                        ' positions, and a semicolon inside any field shifts them.
                        Me.dtSMenu.Rows.Add(New Object() {sr("MENU_CD"), sr("MENU_Name") & "(" & sr("MENU_ParentMenuName") & ")", sr("MENU_ParentMenuName"), sr("MENU_ERPProject").ToString & ";" & sr("MENU_FormName").ToString & ";" & sr("MENU_TTGroup").ToString & ";" & sr("MENU_TTType").ToString})
                    End If
                End If
            Next

            colSource = New AutoCompleteStringCollection()

            For Each srSMenu In Me.dtSMenu.Rows
                colSource.Add(srSMenu("MenuDesc"))
            Next

            Me.txtSearchMenu.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            Me.txtSearchMenu.AutoCompleteSource = AutoCompleteSource.CustomSource
            Me.txtSearchMenu.AutoCompleteCustomSource = colSource
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub txtSearchMenu_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSearchMenu.KeyDown
        Try
            ' Empty text returns before the key is checked, so Enter on a blank box does nothing.
            If Me.txtSearchMenu.Text = "" Then Exit Sub
            If e.KeyCode = Keys.Enter Then
                OpenMenuFromDEsc(Me.txtSearchMenu.Text)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OpenMenuFromDEsc(ByVal Desc As String)
        Dim strParam() As String
        Dim Dr() As DataRow
        Dim fc As Form

        Try
            ' The box stays disabled while a form opens. It is re-enabled on the no-match exit and
            ' after the Try block, including after a caught exception.
            Me.txtSearchMenu.Enabled = False
            ' Quotes are doubled for the Select filter literal, so Cust's List becomes 'Cust''s
            ' List'. Only an exact description matches, and if there are duplicates the first row
            ' wins.
            Dr = Me.dtSMenu.Select("MenuDesc='" & Replace(Desc, "'", "''") & "'")
            If Dr.Length = 0 Then
                Me.txtSearchMenu.Enabled = True
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor

            strParam = Dr(0)("MenuTag").ToString.Split(";"c)
            ' A numeric form name is treated as a menu item number and opened with the type. Any
            ' other name is loaded with GetDLLForm from the project.
            If IsNumeric(strParam(conMnuFormName)) Then
                OpenMenuItem(CInt(strParam(conMnuFormName)), strParam(conMnuTTType))
            Else
                fc = GetDLLForm(strParam(conMnuFormName), strParam(conMnuProject))

                If fc IsNot Nothing Then
                    ' A non-empty type takes precedence over the group.
                    If strParam(conMnuTTType) <> "" Then
                        Me.OpenForm(fc, Dr(0)("MenuDesc"), strParam(conMnuTTType), Dr(0)("MenuDesc"))
                    Else
                        If strParam(conMnuTTGroup) <> "" Then
                            Me.OpenFormByGroup(fc, strParam(conMnuTTGroup), Dr(0)("MenuDesc"), Dr(0)("MenuDesc"))
                        Else
                            Me.OpenForm(fc, Dr(0)("MenuDesc"), "", Dr(0)("MenuDesc"))
                        End If
                    End If
                End If
            End If
            ' The text is cleared on every path that does not throw, including when GetDLLForm
            ' returns Nothing.
            Me.txtSearchMenu.Text = ""

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' Placed after the Try block so the cursor is reset whether or not the open failed.
        Me.Cursor = Cursors.Default
        Me.txtSearchMenu.Enabled = True

    End Sub
End Class
