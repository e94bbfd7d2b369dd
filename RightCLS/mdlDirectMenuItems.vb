''' <summary>Menus that open no module form: MENU_FormName holds their number.</summary>
Public Module mdlDirectMenuItems
    Public Sub OpenMenuItem(ByVal menuNo As Integer, ByVal ttType As String)
        Select Case menuNo
            Case 999
                ' The master listing: the rows of the type's listing procedure, read-only, in a tab.
                Dim tt As DataTable = RDB_GetDataTable("select TT_DESC, TT_RPTSPNAME from INTT where TT_CD=@p0", "", ttType)
                If tt.Rows.Count = 0 Then Exit Sub
                Dim frm As New Form
                Dim grid As New CustomDGV
                grid.Dock = DockStyle.Fill
                grid.ReadOnly = True
                grid.AllowUserToAddRows = False
                grid.AllowUserToDeleteRows = False
                grid.DataSource = RDB_GetDataTable(NS(tt.Rows(0)("TT_RPTSPNAME")), ttType)
                frm.Controls.Add(grid)
                If wsgMDIMain.AddTab(frm, "LIST", ttType, "999", NS(tt.Rows(0)("TT_DESC"))) = False Then frm.Dispose()
        End Select
    End Sub
End Module
