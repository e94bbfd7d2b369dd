''' <summary>The main window (jobs M1-M5, M12, M15), behind the licence check.</summary>
<TestFixture>
Public Class MainWindowTests
    Private m As MDIMain

    <TearDown>
    Public Sub CloseMain()
        Session.CloseAll()
    End Sub

    <Test>
    Public Sub M1_LoadShowsTheUsersWindow()
        m = OpenMain()
        Assert.AreEqual("Alder Trading LLC", m.Text)
        CollectionAssert.IsSubsetOf({"Server : 127.0.0.1,14330", "|  Database : rtdemo_a", "|  Reg. Key : DEMO-0000-KEY", "|  Financial Year : 2026", "|  User : ADMIN", "|  Version : 1.0"}, Captions(m.StatusBar.Items))
        CollectionAssert.AreEqual({"Customers", "Suppliers", "Inventory"}, Captions(m.mnuMasters.DropDownItems))
        CollectionAssert.AreEqual({"Items"}, Captions(Item(m.mnuMasters, "Inventory").DropDownItems))
        CollectionAssert.AreEqual({"Customers", "Suppliers", "Inventory"}, Captions(m.mnuListing.DropDownItems))
        CollectionAssert.AreEqual({"Purchasing", "Sales Invoices", "Leave Requests", "Document Browser"}, Captions(m.mnuTransactions.DropDownItems))
        CollectionAssert.AreEqual({"BI Tables", "Sales Analysis"}, Captions(m.mnuReports.DropDownItems))
        CollectionAssert.AreEqual({"Change Password", "Change Financial Year", "Document Search"}, Captions(m.mnuUtility.DropDownItems))
        Assert.AreEqual(Keys.Control Or Keys.K, Item(m.mnuMasters, "Customers").ShortcutKeys)
        Assert.AreEqual(Keys.F7, Item(m.mnuMasters, "Suppliers").ShortcutKeys)
        Assert.AreEqual(Keys.Alt Or Keys.I, Item(m.mnuMasters, "Inventory", "Items").ShortcutKeys)
        CollectionAssert.IsSubsetOf({" Customers ", " Change Password "}, Captions(m.tsFav.Items))
        CollectionAssert.IsSubsetOf({"Customers(Masters)", "Items(Inventory)", "Sales Invoices(Transactions)"}, m.txtSearchMenu.AutoCompleteCustomSource.Cast(Of String))
        Assert.AreEqual("Inbox (3)", m.tsInBox.Text)
        Ui.Run(Sub() m.cmdHome.PerformClick())
        Assert.IsTrue(m.tsTasks.Available And m.btnTasks.Visible)
        CollectionAssert.AreEqual({"BI Tables", "", "BI Tables", "Sales Analysis"}, Captions(m.cmdBIDisplay.DropDownItems))
        Assert.IsTrue(m.RegisterToolStripMenuItem.Available)
        CollectionAssert.IsEmpty(Messages)
    End Sub

    <Test>
    Public Sub M1_AnotherUserSeesHisMenusOnly()
        m = OpenMain("JOHN", "rtdemo_b")
        CollectionAssert.AreEqual({"Customers", "Inventory"}, Captions(m.mnuMasters.DropDownItems))
        CollectionAssert.AreEqual({"Sales Invoices"}, Captions(m.mnuTransactions.DropDownItems), "an empty branch is dropped")
        CollectionAssert.AreEqual({"Sales Analysis"}, Captions(m.mnuReports.DropDownItems))
        CollectionAssert.AreEqual({"BI Tables", "", "Sales Analysis"}, Captions(m.cmdBIDisplay.DropDownItems))
        Ui.Run(Sub() m.cmdHome.PerformClick())
        Assert.IsFalse(m.tsTasks.Available Or m.btnTasks.Visible, "Birch Foods has no task module")
        Assert.IsFalse(m.RegisterToolStripMenuItem.Available)
    End Sub

    <Test>
    Public Sub M1_VersionAndExpiryWarnings()
        RDB_ExecuteNonQuery("update acparam set PARAM_VALUE='0.9' where PARAM_KEY in ('TormeVanVER','ObbeTorVER')")
        Try
            m = OpenMain()
            CollectionAssert.AreEqual({"New Version of TormeVan available on server", "New Version of ObbeTor available on server"}, Messages)
            CloseAll()
            wsgDLLPath = ReadParam("ERPDLLPATH")
            m = New MDIMain
            wsgCompanyExpDate = Today.AddDays(5)
            CollectionAssert.AreEqual({"Expiry date comming (" & Today.AddDays(5) & "), Please contact Fabrikam Software."}, Ui.Run(Sub() m.Show()), "no version check from the ERP's DLL folder")
            CollectionAssert.Contains(Captions(m.StatusBar.Items), "|  Exp. Date : " & Today.AddDays(5))
        Finally
            RDB_ExecuteNonQuery("update acparam set PARAM_VALUE='1.0.0.0' where PARAM_KEY in ('TormeVanVER','ObbeTorVER')")
        End Try
    End Sub

    <Test>
    Public Sub M2_AMenuItemOpensItsFormInATabOnce()
        m = OpenMain()
        Ui.Run(Sub() Item(m.mnuUtility, "Document Search").PerformClick())
        CollectionAssert.AreEqual({"Document Search"}, Tabs(m))
        Dim page As TabPage = m.TabControl1.SelectedTab
        Assert.IsInstanceOf(Of RightUTL.frmDocumentSearch)(page.Controls(0))
        Ui.Run(Sub() m.TabControl1.SelectedIndex = 0)
        Ui.Run(Sub() Item(m.mnuUtility, "Document Search").PerformClick())
        CollectionAssert.AreEqual({"Document Search"}, Tabs(m), "the same item again selects its tab")
        Assert.AreSame(page, m.TabControl1.SelectedTab)
        Ui.Run(Sub() CType(page.Controls(0), Form).Close())
        CollectionAssert.IsEmpty(Tabs(m), "closing the form removes its tab")
    End Sub

    <Test>
    Public Sub M2_OpenTypesPopUpWindowAndFullScreen()
        m = OpenMain()
        Ui.Run(Sub() Item(m.mnuUtility, "Change Password").PerformClick())
        Dim popUp As Form = Application.OpenForms.OfType(Of RightUTL.frmChangePassword).Single
        Assert.IsTrue(popUp.TopLevel And popUp.Visible)
        Assert.AreSame(m, popUp.Owner)
        Ui.Run(Sub() Item(m.mnuTransactions, "Leave Requests").PerformClick())
        Ui.Run(Sub() Item(m.mnuTransactions, "Document Browser").PerformClick())
        Dim windows = Application.OpenForms.OfType(Of RightUTL.frmDocumentSearch).ToList
        Assert.AreEqual(2, windows.Count)
        Assert.IsTrue(windows.All(Function(w) w.TopLevel And w.Visible And w.ShowInTaskbar And w.FormBorderStyle = FormBorderStyle.None))
        Assert.AreEqual("DRAFT;LEAVE;T30", windows(0).Tag)
        CollectionAssert.IsEmpty(Tabs(m))
    End Sub

    <Test>
    Public Sub M2_AGroupAsksForTheTypeOnlyWhenItHasSeveral()
        m = OpenMain()
        Dim listed As String() = Nothing
        Ui.Run(Sub() Item(m.mnuTransactions, "Purchasing", "Purchase Documents").PerformClick(),
               Sub(d)
                   Dim pick As frmDocType = d
                   listed = CType(pick.lstType.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("TT_CD"))).ToArray
                   pick.lstType.SelectedValue = "PO"
                   pick.cmdOK.PerformClick()
               End Sub)
        CollectionAssert.AreEquivalent({"PO", "GRN"}, listed)
        CollectionAssert.AreEqual({"Purchase Documents(PO)"}, Tabs(m))
        Ui.Run(Sub() Item(m.mnuTransactions, "Purchasing", "Purchase Documents").PerformClick(), Sub(d) d.Close())
        CollectionAssert.AreEqual({"Purchase Documents(PO)"}, Tabs(m), "cancelling opens nothing")
        Dim asked As Boolean
        Ui.Run(Sub() Item(m.mnuTransactions, "Sales Invoices").PerformClick(), Sub(d) asked = True)
        Assert.IsFalse(asked)
        CollectionAssert.AreEqual({"Purchase Documents(PO)", "Sales Invoices(SINV)"}, Tabs(m))
    End Sub

    <Test>
    Public Sub M2_DirectMenu999ShowsTheMasterListing()
        m = OpenMain()
        Ui.Run(Sub() Item(m.mnuMasters, "Customers").PerformClick())
        CollectionAssert.AreEqual({"Customers"}, Tabs(m))
        Dim grid As DataGridView = m.TabControl1.SelectedTab.Controls(0).Controls(0)
        Assert.AreEqual(3, grid.Rows.Count)
        Assert.IsTrue(grid.ReadOnly)
        Ui.Run(Sub() Item(m.mnuListing, "Inventory", "Items").PerformClick())
        CollectionAssert.AreEqual({"Customers", "Items"}, Tabs(m))
    End Sub

    <Test>
    Public Sub M2_MoreThanTwentyTabsAreRefused()
        m = OpenMain()
        For i As Integer = 1 To 20
            Assert.IsTrue(m.AddTab(New Form, "DRAFT", "", "X" & i, "Form " & i))
        Next
        Dim refused As Object = Nothing
        CollectionAssert.AreEqual({"Maximum Tab count reached. Please close some of the tabs before opening more."}, Ui.Run(Sub() refused = m.AddTab(New Form, "DRAFT", "", "X21", "Form 21")))
        Assert.IsFalse(refused)
    End Sub

    <Test>
    Public Sub M2_AFormThatCannotBeFoundGivesAMessage()
        Dim frm As Form = Nothing
        Dim msgs As List(Of String) = Ui.Run(Sub() frm = GetDLLForm("frmMissing", "RightUTL"))
        Assert.IsNull(frm)
        StringAssert.StartsWith("Cannot open RightUTL.frmMissing", msgs.Single)
    End Sub
End Class
