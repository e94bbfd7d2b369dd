''' <summary>Changes g_User's password: the old one, then the new one twice.</summary>
Public Class frmChangePassword
    Inherits Form

    Friend txtOldPwd As New TextBox
    Friend txtNewPwd As New TextBox
    Friend txtConfirmPwd As New TextBox
    Friend WithEvents cmdOK As New Button
    Friend WithEvents cmdCancel As New Button

    Public Sub New()
        Me.Name = "frmChangePassword"
        Me.Text = "Change Password"
        Me.Size = New Size(340, 190)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        ' Enter acts as OK from any of the three boxes.
        Me.AcceptButton = cmdOK
        Dim tlp As New TableLayoutPanel
        tlp.Dock = DockStyle.Fill
        tlp.ColumnCount = 2
        Dim captions() As String = {"Old Password", "New Password", "Confirm Password"}
        Dim boxes() As TextBox = {txtOldPwd, txtNewPwd, txtConfirmPwd}
        ' Row i holds caption i in column 0 and its masked box in column 1; the buttons take row
        ' 3.
        For i As Integer = 0 To 2
            tlp.Controls.Add(New Label With {.Text = captions(i), .AutoSize = True}, 0, i)
            boxes(i).PasswordChar = "*"c
            boxes(i).Width = 180
            tlp.Controls.Add(boxes(i), 1, i)
        Next
        cmdOK.Text = "OK"
        cmdCancel.Text = "Cancel"
        tlp.Controls.Add(cmdOK, 0, 3)
        tlp.Controls.Add(cmdCancel, 1, 3)
        Me.Controls.Add(tlp)
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        ' The stored value is decoded with rits_Decrypt and compared with the typed text.
        If rits_Decrypt(RDB_ReturnText("select USER_PWD from RTUSER where USER_CD=@p0", g_User)) <> txtOldPwd.Text Then
            MsgBox("Invalid old password", vbInformation)
            txtOldPwd.Focus()
        ElseIf txtNewPwd.Text = "" OrElse txtNewPwd.Text <> txtConfirmPwd.Text Then
            MsgBox("The new password and its confirmation do not match", vbInformation)
            txtConfirmPwd.Focus()
        Else
            ' Argument order matches the placeholders: g_User is @p0, and the encoded new password
            ' is @p1.
            RDB_ExecuteNonQuery("update RTUSER set USER_PWD=@p1 where USER_CD=@p0", g_User, rits_Encrypt(txtNewPwd.Text))
            MsgBox("Password changed", vbInformation)
            ' The form closes only on success; each failure keeps it open with focus on the field
            ' to retype.
            Me.Close()
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        ' Closes without touching RTUSER.
        Me.Close()
    End Sub
End Class
