''' <summary>The help text the database holds for a menu, and for its document type.</summary>
Public Class frmDocHelp
    Inherits Form

    Private txtHelp As New TextBox

    Public Sub New()
        Me.Name = "frmDocHelp"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Size = New Size(600, 400)
        Me.BackColor = g_color
        txtHelp.Multiline = True
        txtHelp.ReadOnly = True
        txtHelp.ScrollBars = ScrollBars.Vertical
        txtHelp.Dock = DockStyle.Fill
        Me.Controls.Add(txtHelp)
    End Sub

    ''' <summary>False when there is no help; else the text is loaded for ShowDialog.</summary>
    Public Function DisplayHelp(ByVal MenuID As String, ByVal Title As String, ByVal TTType As String) As Boolean
        txtHelp.Text = RDB_ReturnText("select HELP_TEXT from rtMenuHelp where MENU_CD=@p0 and TT_CD in (@p1,'') order by TT_CD desc", MenuID, TTType)
        Me.Text = "Help - " & Title.Trim
        Return txtHelp.Text <> ""
    End Function
End Class
