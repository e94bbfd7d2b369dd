''' <summary>The login window, opened as the program opens it, over the demo databases.</summary>
<TestFixture>
Public Class LoginTests
    ''' <summary>
    ''' The login form of the current test; the teardown disposes it if the test has not already
    ''' done so.
    ''' </summary>
    Private f As frmLogin

    <SetUp>
    Public Sub ForgetLastLogin()
        ' Deleting the registry key forgets the remembered login; False means no error is raised
        ' when the key is already gone.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("RITS", False)
        ' Closing the connection and clearing the connection string and company database make each
        ' test start with no company connected.
        SqlConn.Close()
        wsgConnString = ""
        wsgCompanyDB = ""
    End Sub

    <TearDown>
    Public Sub CloseLogin()
        If f IsNot Nothing Then f.Dispose()
        Session.CloseAll()
    End Sub

    Private Sub OpenLogin()
        f = New frmLogin
        Ui.Run(Sub() f.Show())
    End Sub

    Private Function Years() As String()
        ' Only the first six characters, the year code in brackets, are compared: (2026) from
        ' "(2026) 01/Jan/2026 - 31/Dec/2026".
        Return f.cmbFinYear.Items.Cast(Of String).Select(Function(y) y.Substring(0, 6)).ToArray
    End Function

    Private Function LogoColour() As Drawing.Color
        ' The top-left pixel's colour tells which company's logo is shown.
        Return CType(f.pbComLogo.Image, Drawing.Bitmap).GetPixel(0, 0)
    End Function

    Private Function ContactLinesShown() As Boolean
        ' True only when all five contact labels are visible; And evaluates every operand.
        Return f.lblPhone.Visible And f.lblemail.Visible And f.lblemailcap.Visible And f.lblweb.Visible And f.lblwebcap.Visible
    End Function

    <Test>
    Public Sub OpensWithTheCompaniesYearsAndTheLastLogin()
        OpenLogin()
        CollectionAssert.AreEqual({"Alder Trading LLC", "Birch Foods Co"}, f.cmbCompany.Items)
        Assert.IsTrue(f.cmbCompany.Visible And f.lblCompany.Visible)
        CollectionAssert.AreEqual({"(2026)", "(2025)"}, Years())
        CollectionAssert.AreEqual({"ObbeTor Authentication", "Windows Authentication"}, f.cmb_Auth.Items)
        Assert.AreEqual(Drawing.Color.FromArgb(40, 90, 160), LogoColour())
        Assert.IsTrue(ContactLinesShown())
        f.Dispose()

        ' Four registry values remember the last login (user, year caption, authentication and
        ' company), and the form selects each of them when it opens.
        Dim key As String = "HKEY_CURRENT_USER\RITS\"
        Microsoft.Win32.Registry.SetValue(key & "UserNameKey", "username", "JOHN")
        Microsoft.Win32.Registry.SetValue(key & "FinancialYearKey", "FinancialYear", "(FY25) 01/Apr/2025 - 31/Mar/2026")
        Microsoft.Win32.Registry.SetValue(key & "LoginAuthKey", "LoginAuthentication", "ObbeTor Authentication")
        Microsoft.Win32.Registry.SetValue(key & "CompanyKey", "ERPCompany", "Birch Foods Co")
        OpenLogin()
        Assert.AreEqual("Birch Foods Co", f.cmbCompany.SelectedItem)
        Assert.AreEqual("(FY25) 01/Apr/2025 - 31/Mar/2026", f.cmbFinYear.SelectedItem)
        Assert.AreEqual("ObbeTor Authentication", f.cmb_Auth.SelectedItem)
        Assert.AreEqual("JOHN", f.txtUserId.Text)
        ' The photo panel follows the user id: JOHN has no photo, and leaving the field after
        ' typing ADMIN shows ADMIN's photo.
        Assert.IsFalse(f.Panel4.Visible, "JOHN has no photo")
        Assert.IsFalse(ContactLinesShown(), "Birch Foods hides its contact lines")
        f.txtUserId.Focus()
        f.txtUserId.Text = "ADMIN"
        Ui.Run(Sub() f.txtPwd.Focus())
        Assert.IsTrue(f.Panel4.Visible, "ADMIN's photo shows when the user id is left")
        Assert.IsNotNull(f.pbUser.Image)
    End Sub

    <Test>
    Public Sub ChangingTheCompanyReconnectsAndReloads()
        OpenLogin()
        ' Choosing a company switches the connection to its database and reloads the years, logo
        ' and contact lines; switching back restores the first company's.
        Ui.Run(Sub() f.cmbCompany.SelectedItem = "Birch Foods Co")
        Assert.AreEqual("rtdemo_b", SqlConn.Database)
        CollectionAssert.AreEqual({"(FY26)", "(FY25)"}, Years())
        Assert.AreEqual(Drawing.Color.FromArgb(160, 60, 40), LogoColour())
        Assert.IsFalse(ContactLinesShown())
        Ui.Run(Sub() f.cmbCompany.SelectedItem = "Alder Trading LLC")
        Assert.AreEqual("rtdemo_a", SqlConn.Database)
        CollectionAssert.AreEqual({"(2026)", "(2025)"}, Years())
        Assert.AreEqual(Drawing.Color.FromArgb(40, 90, 160), LogoColour())
        Assert.IsTrue(ContactLinesShown())
    End Sub

    <Test>
    Public Sub EachRefusalGivesItsMessage()
        OpenLogin()
        ' Checks run in order: authentication type, year, user id, then password; an empty id and
        ' an unknown id give the same message.
        CollectionAssert.AreEqual({"Please select an Authentication type"}, Ui.Run(Sub() f.cmdSignIn.PerformClick()))
        f.cmb_Auth.SelectedItem = "ObbeTor Authentication"
        f.cmbFinYear.SelectedIndex = -1
        CollectionAssert.AreEqual({"Please select a financial year"}, Ui.Run(Sub() f.cmdSignIn.PerformClick()))
        f.cmbFinYear.SelectedIndex = 0
        CollectionAssert.AreEqual({"Invalid user id"}, Ui.Run(Sub() f.cmdSignIn.PerformClick()))
        f.txtUserId.Text = "NOBODY"
        CollectionAssert.AreEqual({"Invalid user id"}, Ui.Run(Sub() f.cmdSignIn.PerformClick()))
        f.txtUserId.Text = "ADMIN"
        f.txtPwd.Text = "wrong"
        CollectionAssert.AreEqual({"Invalid password"}, Ui.Run(Sub() f.cmdSignIn.PerformClick()))
        f.txtPwd.Text = "ADMIN"
        CollectionAssert.AreEqual({"Invalid password"}, Ui.Run(Sub() f.cmdSignIn.PerformClick()), "the password's case counts")
        ' No refusal sets g_User, which stays empty.
        Assert.IsEmpty(g_User)
    End Sub

    <Test>
    Public Sub RightCredentialsMeetTheLicenceCheck()
        OpenLogin()
        f.cmb_Auth.SelectedItem = "ObbeTor Authentication"
        ' The id is typed in lower case, yet g_User ends up holding ADMIN.
        f.txtUserId.Text = "admin"
        f.txtPwd.Text = "admin"
        Dim reg As frmRegistration = Nothing
        Dim shownName As String = Nothing, stillOpen As Boolean
        Dim msgs As List(Of String) = Ui.Run(Sub() f.cmdSignIn.PerformClick(),
            Sub(d)
                reg = d
                If reg.Tag Is Nothing Then
                    reg.Tag = "key tried"
                    shownName = reg.txtComName.Text
                    reg.txtKey.Text = "AB12-CD34"
                    reg.cmdRegister.PerformClick()
                    reg.BeginInvoke(Sub()
                                        ' Records that the registration form is still visible
                                        ' after the refused key, before Cancel is pressed.
                                        stillOpen = reg.Visible
                                        reg.cmdCancel.PerformClick()
                                    End Sub)
                End If
            End Sub)
        Assert.AreEqual("ADMIN", g_User)
        Assert.AreEqual("Alder Trading LLC", shownName)
        CollectionAssert.AreEqual({"Invalid Registration Key"}, msgs)
        Assert.IsTrue(stillOpen)
        ' Cancelling the registration disposes the login, opens no main window and leaves the
        ' stored key as it was.
        Assert.IsTrue(f.IsDisposed, "cancelling the registration ends the program")
        Assert.IsFalse(Application.OpenForms.OfType(Of MDIMain).Any)
        Assert.AreEqual("DEMO-0000-KEY", ReadParam("INSTKEY"))
    End Sub

    <Test>
    Public Sub WindowsAuthenticationSignsInTheSystemUser()
        OpenLogin()
        f.cmb_Auth.SelectedItem = "Windows Authentication"
        ' Windows authentication fills in the system user name and disables both fields.
        Assert.AreEqual(Environment.UserName, f.txtUserId.Text)
        Assert.IsFalse(f.txtUserId.Enabled Or f.txtPwd.Enabled)
        CollectionAssert.AreEqual({"Invalid user id"}, Ui.Run(Sub() f.cmdSignIn.PerformClick()), "the system user is not an application user")
        Assert.IsEmpty(g_User)
        ' The system user is added as an application user for the second attempt and removed again
        ' in the Finally.
        RDB_ExecuteNonQuery("insert into RTUSER (USER_CD, USER_CAT) values (@p0, 'U')", Environment.UserName)
        Dim asked As Boolean
        Try
            Ui.Run(Sub() f.cmdSignIn.PerformClick(), Sub(d)
                                                          asked = TypeOf d Is frmRegistration
                                                          d.Close()
                                                      End Sub)
        Finally
            RDB_ExecuteNonQuery("delete from RTUSER where USER_CD=@p0", Environment.UserName)
        End Try
        ' g_User holds the system user name in upper case.
        Assert.AreEqual(UCase(Environment.UserName), g_User)
        Assert.IsTrue(asked, "the licence check comes next")
        f.cmb_Auth.SelectedItem = "ObbeTor Authentication"
    End Sub

    <Test>
    Public Sub LinksEnterAndCancel()
        OpenLogin()
        ' Each link label opens its address, and Ui.Launches reports whether that address was
        ' started.
        Assert.IsTrue(Ui.Launches("mailto:info@vendor.example", Sub() Ui.Fire(f.lblemail, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(f.lblemail.Links(0)))))
        Assert.IsTrue(Ui.Launches("http://www.vendor.example", Sub() Ui.Fire(f.lblweb, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(f.lblweb.Links(0)))))
        f.cmb_Auth.SelectedItem = "ObbeTor Authentication"
        f.txtUserId.Text = "ADMIN"
        f.txtUserId.Focus()
        ' Enter in the user id moves focus on to the password.
        Ui.Run(Sub() Ui.Key("Return"))
        Assert.IsTrue(f.txtPwd.Focused, "Enter moves on to the password")
        f.txtPwd.Text = "wrong"
        ' Enter in the password field signs in, so a wrong password gives its message.
        CollectionAssert.AreEqual({"Invalid password"}, Ui.Run(Sub() Ui.Key("Return")))
        Ui.Run(Sub() f.cmdCancel.PerformClick())
        Assert.IsTrue(f.IsDisposed)
    End Sub
End Class
