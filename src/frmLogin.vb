Imports RightCLS.MdlGeneral
Imports RightCLS.mdlDBAccess
Imports System.Security.Principal

Public Class frmLogin
    ''' <summary>
    ''' Closing the login window ends the whole application: the shared connection is closed first,
    ''' and any error is swallowed so the close itself is never blocked.
    ''' </summary>
    Private Sub frmLogin_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            SqlConn.Close()
            ' Application.Exit closes this window again (ApplicationExitCall); Mono doesn't stop
            ' that re-entry, so only a first close calls it.
            If e.CloseReason <> CloseReason.ApplicationExitCall Then Application.Exit()
            GC.Collect()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Enter in the password box submits the sign-in; anywhere else it moves focus to the next
    ''' control like Tab, and Handled keeps the Enter from reaching the focused control.
    ''' </summary>
    Private Sub frmLogin_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            If txtPwd.Focused = True Then
                cmdSignIn_Click(Nothing, Nothing)
            Else
                SendKeys.Send("{Tab}")
                e.Handled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Order matters here: GetCompanys selects the first company, which fires
    ''' cmbCompany_SelectedIndexChanged and opens that company's connection before ReadParam and
    ''' loadFinYearCombo run.
    ''' </summary>
    Private Sub frmLogin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'Check Company Settings
            Call GetCompanys()
            ' With no company list the licence is checked now; with one, ValidateCompany waits
            ' until sign-in, once a company has been chosen.
            If cmbCompany.Items.Count = 0 Then ValidateCompany()
            If ReadParam("HIDECOMPHONE") = "Y" Then
                lblPhone.Visible = False
                lblemail.Visible = False
                lblemailcap.Visible = False
                lblweb.Visible = False
                lblwebcap.Visible = False
            End If
            'Start App
            Me.BackColor = g_color
            wsgfrmLogIn = Me
            txtPwd.Focus()
            loadFinYearCombo()
            'login type combo
            cmb_Auth.Items.Add("ObbeTor Authentication")
            cmb_Auth.Items.Add("Windows Authentication")
            'LoadRegistry Values
            Dim RegUser As String = String.Empty
            Dim RegFY As String = String.Empty
            Dim RegAuth As String = String.Empty
            Dim Regcom As String = String.Empty

            ' Each GetValue gives Nothing when the key or value is absent, as on a first run;
            ' cmdSignIn_Click writes these values after a successful sign-in.
            RegUser = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\RITS\UserNameKey", "username", Nothing)
            RegFY = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\RITS\FinancialYearKey", "FinancialYear", Nothing)
            RegAuth = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\RITS\LoginAuthKey", "LoginAuthentication", Nothing)
            Regcom = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\RITS\CompanyKey", "ERPCompany", Nothing)

            If RegAuth IsNot Nothing Then cmb_Auth.SelectedItem = RegAuth
            ' The company is restored before the year because a company change reloads cmbFinYear,
            ' which would drop a year chosen earlier.
            If Regcom IsNot Nothing Then cmbCompany.SelectedItem = Regcom
            If RegFY IsNot Nothing Then cmbFinYear.SelectedItem = RegFY
            If RegUser Is Nothing Then
                txtUserId.Text = ""
                txtUserId.SelectAll()
                txtUserId.Focus()
            Else
                txtUserId.Text = RegUser.ToString
                txtPwd.SelectAll()
                txtPwd.Focus()
            End If

            ' Called directly to show the photo of the remembered user; the handler never reads
            ' its arguments, so Nothing is passed.
            txtUserId_Validating(Nothing, Nothing)
        Catch ex As Exception
            ' A failure while loading shows the message, releases the shared command and
            ' connection, and ends the process with End.
            MsgBox(ex.Message)
            SqlCMD.Dispose()
            SqlConn.Close()
            End
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
    Private Sub cmdSignIn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSignIn.Click
        Try
            ' Cleared first so that a failed attempt cannot leave the previous user signed in.
            g_User = ""

            If cmb_Auth.SelectedIndex = -1 Then
                MsgBox("Please select an Authentication type", vbInformation, "Message - " & Application.ProductName)
                cmb_Auth.Focus()
                Exit Sub
            End If
            If cmbFinYear.SelectedIndex = -1 Then
                MsgBox("Please select a financial year", vbInformation, "Message - " & Application.ProductName)
                cmbFinYear.Focus()
                Exit Sub
            End If

            If cmb_Auth.SelectedItem = "Windows Authentication" Then
                Dim userIdentity As WindowsIdentity = WindowsIdentity.GetCurrent()
                Dim login As String = userIdentity.Name.Substring(userIdentity.Name.IndexOf("\") + 1)
                txtUserId.Text = login
                ' Only an application user of that name signs in this way.
                If RDB_ReturnText("SELECT USER_CD FROM RTUSER WHERE USER_CD=@p0 and user_cat='U'", login) = "" Then
                    MsgBox("Invalid user id", vbInformation, "Message - " & Application.ProductName)
                    Exit Sub
                End If
                g_User = UCase(login)
            Else
                'Authenticate User
                If AuthenticateUser(txtUserId.Text, txtPwd.Text) Then
                    g_User = UCase(txtUserId.Text)
                    txtPwd.Text = ""
                Else 'error on authentication
                    txtPwd.SelectAll()
                    Exit Sub
                End If
            End If

            'Store to Registry
            If g_User = "" Then Exit Sub
            ' Sign-in ends here when g_User is still empty, which is only possible with an empty
            ' login name.
            If cmbCompany.Items.Count > 0 Then ValidateCompany()
            ' A refused licence check closes this window (Application.Exit): the sign-in ends there.
            If Me.IsDisposed Then Exit Sub

            ' The values written here are read back by frmLogin_Load on the next start to
            ' preselect the same user, year, authentication type and company.
            My.Computer.Registry.CurrentUser.CreateSubKey("RITS\UserNameKey")
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\RITS\UserNameKey", "username", txtUserId.Text)

            My.Computer.Registry.CurrentUser.CreateSubKey("RITS\FinancialYearKey")
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\RITS\FinancialYearKey", "FinancialYear", cmbFinYear.SelectedItem)

            My.Computer.Registry.CurrentUser.CreateSubKey("RITS\LoginAuthKey")
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\RITS\LoginAuthKey", "LoginAuthentication", cmb_Auth.SelectedItem)

            If cmbCompany.SelectedItem IsNot Nothing Then
                My.Computer.Registry.CurrentUser.CreateSubKey("RITS\CompanyKey")
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\RITS\CompanyKey", "ERPCompany", cmbCompany.SelectedItem)
            End If

            ' Mid is 1-based: it takes four characters after the opening bracket of the year text,
            ' e.g. "(2425) 01/Apr/2024 - 31/Mar/2025" gives "2425"; a two-character code such as
            ' "(24) ..." gives "24) ".
            wsgFinYear = Mid(cmbFinYear.Text, 2, 4)

            'LoadAllParams
            LoadParams()
            MDIMain.Show()

            txtPwd.Text = ""
            ' The form is hidden rather than closed because closing it exits the application.
            Me.Hide()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Only the first matching row decides. Its stored password is decrypted with rits_Decrypt and
    ''' compared with the typed text. An empty user id is checked against txtUserId, not UId.
    ''' </summary>
    Private Function AuthenticateUser(ByVal UId As String, ByVal Pwd As String) As Boolean
        Dim RholdRs As SqlClient.SqlDataReader = Nothing
        Try
            If txtUserId.Text = "" Then
                MsgBox("Invalid user id", vbInformation, "Message - " & Application.ProductName)
                txtUserId.Focus()
                Return False
            End If

            RholdRs = RDB_GetDataReader("SELECT * FROM RTUSER WHERE USER_CD='" & Replace(UId, "'", "''") & "' and user_cat='U'")

            If RholdRs.HasRows = True Then
                Do While RholdRs.Read = True
                    If rits_Decrypt(NS(RholdRs("USER_PWD"))) = Pwd Then
                        RholdRs.Close()
                        RholdRs = Nothing
                        Return True
                    Else
                        MsgBox("Invalid password", vbInformation, "Message - " & Application.ProductName)
                        txtPwd.Focus()
                        RholdRs.Close()
                        RholdRs = Nothing
                        Return False
                    End If
                Loop
            Else
                MsgBox("Invalid user id", vbInformation, "Message - " & Application.ProductName)
                txtUserId.Focus()
                RholdRs.Close()
                RholdRs = Nothing
                Return False
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            CloseDataReader(RholdRs)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Rows are added in the same order as cmbCompany items, so cmbCompany.SelectedIndex doubles as
    ''' the row index in dtCom.
    ''' </summary>
    Dim dtCom As New DataTable
    ''' <summary>
    ''' Reads RTSETTINGS.txt from the startup folder. Each line starting with "DB=" in any case adds
    ''' a company: "DB=SALES01;D:\Dlls" gives database "SALES01" and DLL folder "D:\Dlls", while
    ''' "DB=SALES01" uses the startup folder.
    ''' </summary>
    Private Sub GetCompanys()
        Dim sr As System.IO.StreamReader = Nothing
        Dim sLine As String = ""

        Try
            Try
                ' A missing or unreadable settings file shows the error and exits the application.
                sr = New System.IO.StreamReader(Application.StartupPath & "\RTSETTINGS.txt")
            Catch ex As Exception
                MsgBox(ex.Message)
                Application.Exit()
                Exit Sub
            End Try
            ' These columns are added on every call; GetCompanys is called only from
            ' frmLogin_Load, so they are added once.
            dtCom.Columns.Add("ComDB")
            dtCom.Columns.Add("ComName")
            dtCom.Columns.Add("DllPath")
            dtCom.AcceptChanges()
            Dim arr() As String
            Do While sr.EndOfStream = False
                sLine = sr.ReadLine()
                If sLine <> "" AndAlso sLine.StartsWith("DB=", StringComparison.OrdinalIgnoreCase) Then
                    ' IndexOf is 0-based and Mid is 1-based, so for "DB=..." this starts at the
                    ' fourth character, just after "=".
                    arr = Mid(sLine, sLine.IndexOf("=") + 2).Split(";")
                    If arr.Length > 1 Then
                        dtCom.Rows.Add(arr(0), GetCompanyName(arr(0)), arr(1).Trim)
                    Else
                        dtCom.Rows.Add(arr(0), GetCompanyName(arr(0)), Application.StartupPath)
                    End If
                End If
            Loop
            sr.Close()
            dtCom.AcceptChanges()
            If dtCom.Rows.Count > 0 Then
                cmbCompany.Items.Clear()
                For icnt As Integer = 0 To dtCom.Rows.Count - 1
                    cmbCompany.Items.Add(dtCom.Rows(icnt).Item("ComName"))
                Next
                ' Setting the index fires cmbCompany_SelectedIndexChanged, which opens the first
                ' company's database.
                cmbCompany.SelectedIndex = 0
            End If

            ' The company picker is made visible only when there is more than one company;
            ' otherwise its visibility is left as it was.
            If cmbCompany.Items.Count > 1 Then
                lblCompany.Visible = True
                cmbCompany.Visible = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The name comes from the INSTNAME parameter in the named database, read through a three-part
    ''' table name, and is then decrypted; any error gives "".
    ''' </summary>
    Private Function GetCompanyName(ByVal RTDB As String) As String
        Try
            Return rits_Decrypt(NS(RDB_ExecuteScalar("select param_value from " & RTDB & ".dbo.acparam where param_key='INSTNAME'")))
        Catch ex As Exception
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Lists the years whose status is not 'N', latest start date first, and preselects the first.
    ''' With no years, setting index 0 throws, the reader is closed and the message is shown.
    ''' </summary>
    Private Sub loadFinYearCombo()
        Dim RholdRs As SqlClient.SqlDataReader = Nothing
        Try
            RholdRs = RDB_GetDataReader("select * from rtyear where yr_status <> 'N' order by yr_st desc")
            cmbFinYear.Items.Clear()
            If RholdRs.HasRows = True Then
                Do While RholdRs.Read = True
                    ' cmdSignIn_Click reads the year code back out of this text, so the leading
                    ' "(" must stay the first character.
                    cmbFinYear.Items.Add("(" & RholdRs("YR_CD") & ") " & Format(RholdRs("YR_ST"), "dd/MMM/yyyy") & " - " & Format(RholdRs("YR_END"), "dd/MMM/yyyy"))
                Loop
            End If
            cmbFinYear.SelectedIndex = 0
            RholdRs.Close()
            RholdRs = Nothing
        Catch ex As Exception
            CloseDataReader(RholdRs)
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Windows authentication fills the user id from the current account and locks both boxes; any
    ''' other type unlocks them but keeps the text already there.
    ''' </summary>
    Private Sub cmb_Auth_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Auth.SelectedIndexChanged
        Try
            If cmb_Auth.SelectedItem = "Windows Authentication" Then
                Dim userIdentity As WindowsIdentity = WindowsIdentity.GetCurrent()
                Dim login As String = userIdentity.Name.Substring(userIdentity.Name.IndexOf("\") + 1)
                txtUserId.Text = login
                txtPwd.Text = ""
                txtUserId.Enabled = False
                txtPwd.Enabled = False
            Else
                txtUserId.Enabled = True
                txtPwd.Enabled = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reads the licence key and company name, derives the expected key from the name with
    ''' clsRegister.GetComKey, and decodes the stored key for the demo flag and expiry date. A
    ''' mismatch or a past expiry shows the registration dialog; any result other than OK exits the
    ''' application. Errors are swallowed, so globals keep whatever was set before the failure.
    ''' </summary>
    Public Sub ValidateCompany()
        Try
            wsgCompanyKey = ReadParam("INSTKEY") 'GetCompKey from DB
            wsgCompanyName = rits_Decrypt(ReadParam("INSTNAME")) 'CompName from DB

            'Check the Key is ok
            Dim ComKey As String = clsRegister.GetComKey(wsgCompanyName)
            Dim cmdKey As String = wsgCompanyKey
            Dim IsDemo As Boolean, cmdExp As Date
            ' With no stored key the decode is skipped, so IsDemo stays False and cmdExp keeps the
            ' default Date value.
            If wsgCompanyKey <> "" Then clsRegister.GetComdECRYPT(cmdKey, IsDemo, cmdExp) 'from registration

            Dim fReg As New frmRegistration
            If ComKey = cmdKey Then 'ComKey is mathcing
                ' A demo licence tags the displayed name, e.g. "Company" becomes "Company [DEMO]".
                wsgCompanyName = wsgCompanyName & IIf(IsDemo, " [DEMO]", "")
                wsgCompanyDemo = IsDemo
                wsgCompanyExpDate = cmdExp
                If cmdExp < Now.Date Then
                    If fReg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    Else
                        Application.Exit()
                    End If
                End If
            Else
                'force for registration
                If fReg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Else
                    Application.Exit()
                End If
            End If
            fReg.Close()
            fReg.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Switching company closes the shared connection, points the globals at the chosen database
    ''' and DLL folder, reopens the connection, then refreshes the contact labels, the financial
    ''' years and the logo for that database.
    ''' </summary>
    Private Sub cmbCompany_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCompany.SelectedIndexChanged
        Try

            SqlConn.Close()
            ' An index of -1 makes this throw; the error is shown.
            wsgCompanyDB = dtCom.Rows(cmbCompany.SelectedIndex).Item("ComDB")
            ' An empty DLL folder, e.g. from "DB=SALES01;", keeps the folder of the previously
            ' chosen company.
            If dtCom.Rows(cmbCompany.SelectedIndex).Item("DllPath") <> "" Then
                wsgDLLPath = dtCom.Rows(cmbCompany.SelectedIndex).Item("DllPath") & "\"
            End If

            wsgConnString = ""
            OpenConn()
            If ReadParam("HIDECOMPHONE") = "Y" Then
                lblPhone.Visible = False
                lblemail.Visible = False
                lblemailcap.Visible = False
                lblweb.Visible = False
                lblwebcap.Visible = False
            Else
                lblPhone.Visible = True
                lblemail.Visible = True
                lblemailcap.Visible = True
                lblweb.Visible = True
                lblwebcap.Visible = True
            End If
            loadFinYearCombo()
            DispImg()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub DispImg()
        Try
            pbComLogo.Image = Nothing
            ' The logo is always the one stored under ComCode '0000'; a NULL value leaves the
            ' picture empty.
            Dim Pic As Object = RDB_ExecuteScalar("select LogoImage from RTCOMLOGO where ComCode='0000'")
            If Not IsDBNull(Pic) Then
                pbComLogo.Image = GetImage(Pic)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblemail.LinkClicked
        Try
            lblemail.LinkVisited = True
            System.Diagnostics.Process.Start("mailto:info@vendor.example")
        Catch ex As Exception
        End Try
    End Sub
    Private Sub LinkLabel2_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblweb.LinkClicked
        Try
            lblweb.LinkVisited = True
            System.Diagnostics.Process.Start("http://www.vendor.example")
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' valUser holds the last user id looked up, so the photo query runs only when the id has
    ''' changed.
    ''' </summary>
    Dim valUser As String
    Private Sub txtUserId_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtUserId.Validating
        Try
            If valUser = txtUserId.Text Then Exit Sub
            pbUser.Image = Nothing
            Panel4.Visible = False
            ' The photo is found by joining the application user to the employee image through the
            ' user's employee id; Panel4 is shown only when an image comes back, and lookup errors
            ' are ignored.
            Dim Pic As Object = RDB_ExecuteScalar("SELECT img_Image " & _
                                                  " FROM RTUSER join HREMPIMAGE on img_empcd=userempid" & _
                                                  " where USER_CD='" & Replace(txtUserId.Text, "'", "''") & "' and user_cat='U'")
            If Not IsDBNull(Pic) Then
                pbUser.Image = GetImage(Pic)
                Panel4.Visible = True
            End If
            valUser = txtUserId.Text
        Catch ex As Exception
        End Try
    End Sub
End Class
