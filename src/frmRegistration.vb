' Registers the installation from a company name and key: on load the name box is pre-filled from
' the shared company name, and on Register the key is accepted only if it equals the key derived
' from the name. A match updates the shared company values, saves the name and key as parameters,
' and returns OK to the caller.
Imports TormeVan

Public Class frmRegistration
    Private Sub frmLogin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            txtComName.Text = wsgCompanyName
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
    Private Sub cmdSignIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRegister.Click
        Try
            Dim KEY, comKEY As String, isDemo As Boolean, expireDate As Date
            ' Trimming first means stray spaces cannot cause a mismatch, and the stored values are
            ' trimmed too.
            txtComName.Text = txtComName.Text.Trim()
            txtKey.Text = txtKey.Text.Trim()

            comKEY = clsRegister.GetComKey(txtComName.Text)
            KEY = txtKey.Text
            clsRegister.GetComdECRYPT(KEY, isDemo, expireDate)
            If comKEY = KEY Then
                wsgCompanyName = txtComName.Text
                wsgCompanyKey = txtKey.Text
                wsgCompanyDemo = isDemo
                wsgCompanyExpDate = expireDate
                ' Only the name goes through rits_Encrypt; the key is stored as entered.
                UpdateAcParam("INSTNAME", rits_Encrypt(wsgCompanyName))
                UpdateAcParam("INSTKEY", wsgCompanyKey)
                ' Setting DialogResult closes a modal form and reports success; on a mismatch the
                ' dialog stays open so the user can retry.
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Else
                MessageBox.Show("Invalid Registration Key", "Contoso Software", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception

        End Try
    End Sub

End Class
