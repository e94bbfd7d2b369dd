' Stand-in for the BI tool module (RTBITool), which is not part of this code: a plain form that
' the BI menus open by name, so that the main window's BI dropdown has something to open.
Public Class frmBITablesMaster
    Inherits Form

    Public Sub New()
        Me.Name = "frmBITablesMaster"
        Me.Text = "BI Tables"
        Me.Controls.Add(New Label With {.Text = "BI tool stand-in: the BI module is not installed here.", .AutoSize = True, .Location = New Point(12, 12)})
    End Sub
End Class
