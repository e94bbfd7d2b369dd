''' <summary>Help, the Actions menu, password and year, and the lookup grid.</summary>
<TestFixture>
Public Class ActionsTests
    ''' <summary>
    ''' The main window under test; each test opens its own through OpenMain, and the teardown
    ''' closes it along with every other open form.
    ''' </summary>
    Private m As MDIMain

    ''' <summary>
    ''' Runs after every test, so no window, tab or dialog from one test is still open when the next
    ''' one starts.
    ''' </summary>
    <TearDown>
    Public Sub CloseMain()
        Session.CloseAll()
    End Sub

    ''' <summary>The help text that the Help button shows for the selected tab, or Nothing.</summary>
    Private Function HelpShown(ByVal press As Action) As String
        ' Starts as Nothing, so a press that opens no dialog returns Nothing; this is how the
        ' tests check that a tab has no help.
        Dim shown As String = Nothing
        Ui.Run(press, Sub(d)
                          ' The help text is read from the dialog's first control, and the dialog
                          ' is then closed so that no dialog is open for the next step.
                          shown = d.Controls(0).Text
                          d.Close()
                      End Sub)
        Return shown
    End Function

    <Test>
    Public Sub HelpForTheCurrentTab()
        m = OpenMain()
        ' Right after opening, the selected tab is the Dashboard, and the Help button shows
        ' nothing for it.
        Assert.IsNull(HelpShown(Sub() m.cmdHelp.PerformClick()), "the Dashboard has no help")
        Ui.Run(Sub() Item(m.mnuMasters, "Customers").PerformClick())
        ' F1 shows the same help as the Help button, here for the Customers tab that was just
        ' opened.
        Assert.AreEqual("Customers: the list of customers with their city.", HelpShown(Sub() Ui.Key("F1")))
        Ui.Run(Sub() Item(m.mnuTransactions, "Purchasing", "Purchase Documents").PerformClick(), Sub(d)
                                                                                                    ' GRN is picked in the document type dialog before
                                                                                                    ' OK is pressed, so Purchase Documents opens for
                                                                                                    ' that type; the help checked next is the menu's own
                                                                                                    ' text.
                                                                                                    CType(d, frmDocType).lstType.SelectedValue = "GRN"
                                                                                                    CType(d, frmDocType).cmdOK.PerformClick()
                                                                                                End Sub)
        Assert.AreEqual("Purchase Documents: the purchase orders and goods receipts on file.", HelpShown(Sub() Ui.Click(m.cmdHelp)), "the menu's help where the type has none")
        Ui.Run(Sub() Item(m.mnuUtility, "Document Search").PerformClick())
        ' Document Search, like the Dashboard, has no help text.
        Assert.IsNull(HelpShown(Sub() m.cmdHelp.PerformClick()))
    End Sub

    <Test>
    Public Sub ChangePasswordAndSignInWithTheNewOne()
        m = OpenMain()
        Ui.Run(Sub() m.mnuChangePwd.PerformClick())
        ' The password form opens as a pop-up rather than a tab, so it is looked up among the open
        ' forms; Single fails if there is none or more than one.
        Dim f As RightUTL.frmChangePassword = Application.OpenForms.OfType(Of RightUTL.frmChangePassword).Single
        ' The Finally sets the ADMIN password back to admin even if an assertion fails, because
        ' other tests sign in with it.
        Try
            f.txtOldPwd.Text = "wrong"
            f.txtNewPwd.Text = "n1"
            f.txtConfirmPwd.Text = "n1"
            ' A wrong old password is refused even though the new password and its confirmation
            ' agree.
            CollectionAssert.AreEqual({"Invalid old password"}, Ui.Run(Sub() f.cmdOK.PerformClick()))
            f.txtOldPwd.Text = "admin"
            f.txtConfirmPwd.Text = "n2"
            ' With the right old password, a confirmation that differs is the next refusal.
            CollectionAssert.AreEqual({"The new password and its confirmation do not match"}, Ui.Run(Sub() f.cmdOK.PerformClick()))
            f.txtConfirmPwd.Text = "n1"
            ' Success shows one message and closes the form, and the stored value is the encrypted
            ' new password.
            CollectionAssert.AreEqual({"Password changed"}, Ui.Run(Sub() f.cmdOK.PerformClick()))
            Assert.IsTrue(f.IsDisposed)
            Assert.AreEqual(rits_Encrypt("n1"), RDB_ReturnText("select USER_PWD from RTUSER where USER_CD='ADMIN'"))
            ' A new login with the new password reaches the registration dialog, which counts as
            ' proof that sign-in passed.
            Dim login As New frmLogin
            Ui.Run(Sub() login.Show())
            login.cmb_Auth.SelectedIndex = 0
            login.txtUserId.Text = "ADMIN"
            login.txtPwd.Text = "n1"
            Dim asked As Boolean
            Ui.Run(Sub() login.cmdSignIn.PerformClick(), Sub(d)
                                                             asked = TypeOf d Is frmRegistration
                                                             d.Close()
                                                         End Sub)
            Assert.IsTrue(asked, "the login takes the new password")
        Finally
            RDB_ExecuteNonQuery("update RTUSER set USER_PWD=@p0 where USER_CD='ADMIN'", rits_Encrypt("admin"))
        End Try
    End Sub

    <Test>
    Public Sub ChangeFinancialYear()
        m = OpenMain()
        Ui.Run(Sub() m.mnuChangeFinancial.PerformClick())
        Dim f As RightUTL.frmChangeFinanctialYear = Application.OpenForms.OfType(Of RightUTL.frmChangeFinanctialYear).Single
        ' Years are listed newest first, each as its code in brackets followed by its date range.
        CollectionAssert.AreEqual({"(2026) 01/Jan/2026 - 31/Dec/2026", "(2025) 01/Jan/2025 - 31/Dec/2025"}, f.cmbFinYear.Items.Cast(Of Object).Select(Function(i) f.cmbFinYear.GetItemText(i)))
        ' SelectedValue takes the bare year code, not the displayed caption.
        f.cmbFinYear.SelectedValue = "2025"
        Ui.Run(Sub() f.cmdOK.PerformClick())
        Assert.AreEqual("2025", wsgFinYear)
        CollectionAssert.Contains(Captions(m.StatusBar.Items), "|  Financial Year : 2025")
        Assert.IsTrue(f.IsDisposed)
    End Sub

    <Test>
    Public Sub TheLookupGridOfAModuleForm()
        m = OpenMain()
        ' A plain form holding one four-character text box is added as a tab so the lookup has a
        ' field to fill; the MaxLength of 4 is checked again after the lookup closes.
        Dim frm As New Form With {.Name = "frmLookupUser"}
        Dim txt As New TextBox With {.Text = "C001", .MaxLength = 4}
        frm.Controls.Add(txt)
        Ui.Run(Sub() m.AddTab(frm, "Lookup"))
        ' Each show below passes a fresh copy of this table, so every run of the lookup starts
        ' from all three rows.
        Dim dt As DataTable = RDB_GetDataTable("select CUST_CD, CUST_NAME, CITY from CUSTOMER order by CUST_CD", "")
        Dim show As Action = Sub()
                                 txt.Focus()
                                 ' Captions, widths and alignments are comma lists matched by
                                 ' position: width 0 hides the third column, and L aligns the
                                 ' second column to the left.
                                 m.ShowHelpDgv("CUST", txt, dt.Copy, "Code,Name,City", "20,60,0", "L,L,R")
                             End Sub
        Ui.Run(show)
        Assert.IsTrue(m.DGV.Visible)
        CollectionAssert.AreEqual({"Code", "Name", "City"}, m.DGV.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText))
        Assert.IsFalse(m.DGV.Columns(2).Visible, "width 0 hides")
        Assert.AreEqual(DataGridViewContentAlignment.MiddleLeft, m.DGV.Columns(1).DefaultCellStyle.Alignment)
        ' While the grid is open, the text box does not cause validation; this is set back once a
        ' row is taken.
        Assert.IsFalse(txt.CausesValidation)
        ' Typing filters the grid across its text columns: oasis leaves one row, and clearing the
        ' text brings all three back.
        txt.Text = "oasis"
        Assert.AreEqual(1, m.DGV.Rows.Count, "typing filters every text column")
        txt.Text = ""
        Assert.AreEqual(3, m.DGV.Rows.Count)
        ' Down moves from the first row to the second, so the Enter that follows copies that row's
        ' first column, C002, into the box and hides the grid.
        Ui.Run(Sub() Ui.Key("Down"))
        Ui.Run(Sub() Ui.Key("Return"))
        Assert.AreEqual("C002", txt.Text, "Enter takes column 0 of the row moved to")
        Assert.IsFalse(m.DGV.Visible)
        Assert.AreEqual(4, txt.MaxLength)
        Assert.IsTrue(txt.CausesValidation)

        Ui.Run(show)
        txt.Text = "zz"
        ' Esc puts back the text the box had when the grid opened, so the typed zz is discarded.
        Ui.Run(Sub() Ui.Key("Escape"))
        Assert.AreEqual("C002", txt.Text, "Esc restores the old text")

        Ui.Run(show)
        ' The double-click on row 2 takes that row's first column, C003, just as Enter would.
        m.DGV.CurrentCell = m.DGV.Rows(2).Cells(0)
        Ui.Run(Sub() Ui.Fire(m.DGV, "OnCellDoubleClick", New DataGridViewCellEventArgs(0, 2)))
        Assert.AreEqual("C003", txt.Text)
    End Sub

    <Test>
    Public Sub CloseAllClosesEveryFormAndItsTab()
        m = OpenMain()
        Ui.Run(Sub() Item(m.mnuMasters, "Customers").PerformClick())
        Ui.Run(Sub() Item(m.mnuUtility, "Document Search").PerformClick())
        Ui.Run(Sub() Item(m.cmdBIDisplay, "BI Tables").PerformClick())
        ' Page 0 is the dashboard, so Skip(1) keeps only the pages of the three forms just opened;
        ' each page holds its form as its first control.
        Dim forms As Control() = m.TabControl1.TabPages.Cast(Of TabPage).Skip(1).Select(Function(p) p.Controls(0)).ToArray
        Ui.Run(Sub() m.mnuCloseAll.PerformClick())
        CollectionAssert.IsEmpty(Tabs(m))
        Assert.IsTrue(forms.All(Function(f) f.IsDisposed))
    End Sub

    <Test>
    Public Sub PasswordAndYearOpenAsPopUps()
        m = OpenMain()
        Ui.Run(Sub() m.mnuChangeFinancial.PerformClick())
        Ui.Run(Sub() m.mnuChangePwd.PerformClick())
        ' Both pop-ups are owned by the main window, and neither adds a tab.
        Assert.AreSame(m, Application.OpenForms.OfType(Of RightUTL.frmChangeFinanctialYear).Single.Owner)
        Assert.AreSame(m, Application.OpenForms.OfType(Of RightUTL.frmChangePassword).Single.Owner)
        CollectionAssert.IsEmpty(Tabs(m))
    End Sub

    <Test>
    Public Sub RegisterERPKeepsTheLicenceCheck()
        m = OpenMain()
        Dim shown As Boolean
        ' The handler receives each dialog that opens; Cancel is queued with BeginInvoke, so it
        ' runs later from the message loop instead of inside this handler.
        Dim msgs As List(Of String) = Ui.Run(Sub() m.RegisterToolStripMenuItem.PerformClick(),
            Sub(d)
                Dim reg As frmRegistration = d
                ' The Tag marks the first visit, so a later call for the same dialog does nothing.
                If reg.Tag Is Nothing Then
                    reg.Tag = "key tried"
                    shown = reg.txtComName.Text = "Alder Trading LLC"
                    reg.txtKey.Text = "AB12-CD34"
                    reg.cmdRegister.PerformClick()
                    reg.BeginInvoke(Sub() reg.cmdCancel.PerformClick())
                End If
            End Sub)
        Assert.IsTrue(shown)
        CollectionAssert.AreEqual({"Invalid Registration Key"}, msgs)
        Assert.IsTrue(m.Visible, "cancelling here leaves the main window open")
        ' The refused key leaves the stored INSTKEY unchanged.
        Assert.AreEqual("DEMO-0000-KEY", ReadParam("INSTKEY"))
    End Sub

    <Test>
    Public Sub ContactUsMailsTheProjectLeadAndManager()
        m = OpenMain()
        ' Each expected mailto address is keyed to the lead and manager addresses set for that
        ' case: the To is the lead or, without one, the vendor address; cc holds the manager if
        ' there is one, then the vendor address when a lead is set; with both empty there is no
        ' cc.
        Dim cases As New Dictionary(Of String, String()) From {
            {"mailto:lead@alder.example?subject=Alder%20Trading%20LLC&cc=manager@alder.example;info@vendor.example", {"lead@alder.example", "manager@alder.example"}},
            {"mailto:info@vendor.example?subject=Alder%20Trading%20LLC&cc=manager@alder.example", {"", "manager@alder.example"}},
            {"mailto:lead@alder.example?subject=Alder%20Trading%20LLC&cc=info@vendor.example", {"lead@alder.example", ""}},
            {"mailto:info@vendor.example?subject=Alder%20Trading%20LLC", {"", ""}}}
        Try
            For Each c In cases
                UpdateAcParam("PRJLEDREMAIL", c.Value(0))
                UpdateAcParam("PRJMNGREMAIL", c.Value(1))
                Assert.IsTrue(Ui.Launches(c.Key, Sub() m.mnuContactUS.PerformClick()), c.Key)
            Next
        Finally
            ' Both addresses are restored whatever the loop did, because other tests read them.
            UpdateAcParam("PRJLEDREMAIL", "lead@alder.example")
            UpdateAcParam("PRJMNGREMAIL", "manager@alder.example")
        End Try
    End Sub

    <Test>
    Public Sub LogOutReturnsToTheLoginAndExitEnds()
        ' The login is shown and then hidden first, so that logging out has a login form to show
        ' again.
        Dim login As New frmLogin
        Ui.Run(Sub() login.Show())
        login.Hide()
        m = OpenMain()
        Ui.Run(Sub() m.mnuLogOut.PerformClick())
        Assert.IsTrue(m.IsDisposed)
        Assert.IsTrue(login.Visible)
        ' Logging out clears g_User as well as disposing the main window.
        Assert.IsNull(g_User)
        login.txtUserId.Text = "ADMIN"
        login.txtPwd.Text = "admin"
        login.cmb_Auth.SelectedIndex = 0
        Dim asked As Boolean
        Ui.Run(Sub() login.cmdSignIn.PerformClick(), Sub(d)
                                                         asked = TypeOf d Is frmRegistration
                                                         d.Close()
                                                     End Sub)
        Assert.IsTrue(asked, "signing in again meets the licence check")

        login = New frmLogin
        Ui.Run(Sub() login.Show())
        login.Hide()
        m = OpenMain()
        Ui.Run(Sub() m.mnuExit.PerformClick())
        ' Unlike Log Out, Exit disposes the hidden login too.
        Assert.IsTrue(m.IsDisposed And login.IsDisposed, "Exit closes every window")
    End Sub
End Class
