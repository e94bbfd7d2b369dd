''' <summary>The main window, behind the licence check.</summary>
<TestFixture>
Public Class MainWindowTests
    ''' <summary>
    ''' Each test assigns the window it works on from OpenMain, which sets the session globals,
    ''' loads parameters and shows a new window, so no test relies on another test's window.
    ''' </summary>
    Private m As MDIMain

    ''' <summary>
    ''' Runs after every test, even a failed one. CloseAll disposes each open form, main windows
    ''' first, so later OpenForms lookups and tab counts see only the forms that test opened.
    ''' </summary>
    <TearDown>
    Public Sub CloseMain()
        Session.CloseAll()
    End Sub

    <Test>
    Public Sub LoadShowsTheUsersWindow()
        m = OpenMain()
        Assert.AreEqual("Alder Trading LLC", m.Text)
        ' IsSubsetOf lets the status bar hold more labels than these. Each value comes from what
        ' OpenMain set (user, company database, year 2026) or from the parameters that LoadParams
        ' read.
        CollectionAssert.IsSubsetOf({"Server : 127.0.0.1,14330", "|  Database : rtdemo_a", "|  Reg. Key : DEMO-0000-KEY", "|  Financial Year : 2026", "|  User : ADMIN", "|  Version : 1.0"}, Captions(m.StatusBar.Items))
        ' AreEqual compares in order, so these checks fix both which items the user gets and their
        ' order in the menu.
        CollectionAssert.AreEqual({"Customers", "Suppliers", "Inventory"}, Captions(m.mnuMasters.DropDownItems))
        ' Item walks its caption path through DropDownItems, taking the first menu item whose Text
        ' matches. A caption that is absent makes First throw.
        CollectionAssert.AreEqual({"Items"}, Captions(Item(m.mnuMasters, "Inventory").DropDownItems))
        CollectionAssert.AreEqual({"Customers", "Suppliers", "Inventory"}, Captions(m.mnuListing.DropDownItems))
        CollectionAssert.AreEqual({"Purchasing", "Sales Invoices", "Leave Requests", "Document Browser"}, Captions(m.mnuTransactions.DropDownItems))
        CollectionAssert.AreEqual({"BI Tables", "Sales Analysis"}, Captions(m.mnuReports.DropDownItems))
        CollectionAssert.AreEqual({"Change Password", "Change Financial Year", "Document Search"}, Captions(m.mnuUtility.DropDownItems))
        Assert.AreEqual(Keys.Control Or Keys.K, Item(m.mnuMasters, "Customers").ShortcutKeys)
        Assert.AreEqual(Keys.F7, Item(m.mnuMasters, "Suppliers").ShortcutKeys)
        Assert.AreEqual(Keys.Alt Or Keys.I, Item(m.mnuMasters, "Inventory", "Items").ShortcutKeys)
        ' Favourites bar captions carry a space on each side, and Captions does not trim them.
        ' Only Tabs trims.
        CollectionAssert.IsSubsetOf({" Customers ", " Change Password "}, Captions(m.tsFav.Items))
        ' Search suggestions take the form "caption(parent caption)". Typing one of them into the
        ' box opens that menu item.
        CollectionAssert.IsSubsetOf({"Customers(Masters)", "Items(Inventory)", "Sales Invoices(Transactions)"}, m.txtSearchMenu.AutoCompleteCustomSource.Cast(Of String))
        Assert.AreEqual("Inbox (3)", m.tsInBox.Text)
        ' Clicks go through Ui.Run, so their handlers run inside a message loop as they would in
        ' the program.
        Ui.Run(Sub() m.cmdHome.PerformClick())
        Assert.IsTrue(m.tsTasks.Available And m.btnTasks.Visible)
        ' The BI dropdown starts with "BI Tables", then an item with empty text, then the report
        ' items this user may open.
        CollectionAssert.AreEqual({"BI Tables", "", "BI Tables", "Sales Analysis"}, Captions(m.cmdBIDisplay.DropDownItems))
        Assert.IsTrue(m.RegisterToolStripMenuItem.Available)
        ' Messages holds the message-box texts that Show produced; an empty list means the window
        ' opened without any warning.
        CollectionAssert.IsEmpty(Messages)
    End Sub

    <Test>
    Public Sub AnotherUserSeesHisMenusOnly()
        ' Signs in as a different user against the second company database, and the menus shrink
        ' to that user's rights.
        m = OpenMain("JOHN", "rtdemo_b")
        CollectionAssert.AreEqual({"Customers", "Inventory"}, Captions(m.mnuMasters.DropDownItems))
        CollectionAssert.AreEqual({"Sales Invoices"}, Captions(m.mnuTransactions.DropDownItems), "an empty branch is dropped")
        CollectionAssert.AreEqual({"Sales Analysis"}, Captions(m.mnuReports.DropDownItems))
        ' Compare this with the first user: the leading "BI Tables" and the empty item stay, and
        ' only the permitted reports follow.
        CollectionAssert.AreEqual({"BI Tables", "", "Sales Analysis"}, Captions(m.cmdBIDisplay.DropDownItems))
        Ui.Run(Sub() m.cmdHome.PerformClick())
        Assert.IsFalse(m.tsTasks.Available Or m.btnTasks.Visible, "Birch Foods has no task module")
        ' The Register item is available for the first company and hidden for this one.
        Assert.IsFalse(m.RegisterToolStripMenuItem.Available)
    End Sub

    <Test>
    Public Sub VersionAndExpiryWarnings()
        ' Lowering both stored version parameters makes Show warn about newer versions. The
        ' Finally block restores them, because otherwise later tests would find these warnings in
        ' Messages.
        RDB_ExecuteNonQuery("update acparam set PARAM_VALUE='0.9' where PARAM_KEY in ('TormeVanVER','ObbeTorVER')")
        Try
            m = OpenMain()
            CollectionAssert.AreEqual({"New Version of TormeVan available on server", "New Version of ObbeTor available on server"}, Messages)
            ' A bare New MDIMain, without OpenMain, keeps the previous session globals. Only the
            ' DLL folder and the expiry date change here.
            CloseAll()
            wsgDLLPath = ReadParam("ERPDLLPATH")
            m = New MDIMain
            ' An expiry five days away gives exactly one warning and an "Exp. Date" status label.
            ' OpenMain's 60 days gives no warning in the other tests.
            wsgCompanyExpDate = Today.AddDays(5)
            CollectionAssert.AreEqual({"Expiry date comming (" & Today.AddDays(5) & "), Please contact Fabrikam Software."}, Ui.Run(Sub() m.Show()), "no version check from the ERP's DLL folder")
            CollectionAssert.Contains(Captions(m.StatusBar.Items), "|  Exp. Date : " & Today.AddDays(5))
            CloseAll()
            ' The Finally block restores the period to 5, even when an assertion fails.
            RDB_ExecuteNonQuery("update acparam set PARAM_VALUE='0.4' where PARAM_KEY='USERTIMEPD'")
            m = OpenMain()
            Assert.IsTrue(m.Visible, "a time period under a minute leaves the timer off")
        Finally
            RDB_ExecuteNonQuery("update acparam set PARAM_VALUE='1.0.0.0' where PARAM_KEY in ('TormeVanVER','ObbeTorVER')")
            RDB_ExecuteNonQuery("update acparam set PARAM_VALUE='5' where PARAM_KEY='USERTIMEPD'")
        End Try
    End Sub

    <Test>
    Public Sub AMenuItemOpensItsFormInATabOnce()
        m = OpenMain()
        Ui.Run(Sub() Item(m.mnuUtility, "Document Search").PerformClick())
        ' Tabs skips the first page, the Dashboard, and trims the captions.
        CollectionAssert.AreEqual({"Document Search"}, Tabs(m))
        Dim page As TabPage = m.TabControl1.SelectedTab
        Assert.IsInstanceOf(Of RightUTL.frmDocumentSearch)(page.Controls(0))
        ' Going back to the Dashboard first shows that a second click reselects the existing tab,
        ' and does not just leave the tab already selected.
        Ui.Run(Sub() m.TabControl1.SelectedIndex = 0)
        Ui.Run(Sub() Item(m.mnuUtility, "Document Search").PerformClick())
        CollectionAssert.AreEqual({"Document Search"}, Tabs(m), "the same item again selects its tab")
        Assert.AreSame(page, m.TabControl1.SelectedTab)
        Ui.Run(Sub() Item(m.mnuMasters, "Customers").PerformClick())
        Dim other As TabPage = m.TabControl1.SelectedTab
        ' Closes the form in the tab that is not selected. Its tab goes away and the selection
        ' stays on the Customers tab.
        Ui.Run(Sub() CType(page.Controls(0), Form).Close())
        CollectionAssert.AreEqual({"Customers"}, Tabs(m), "closing a form removes its own tab, selected or not")
        Assert.AreSame(other, m.TabControl1.SelectedTab)
        Ui.Run(Sub() CType(other.Controls(0), Form).Close())
        CollectionAssert.IsEmpty(Tabs(m), "closing the form removes its tab")
    End Sub

    <Test>
    Public Sub OpenTypesPopUpWindowAndFullScreen()
        m = OpenMain()
        Ui.Run(Sub() Item(m.mnuUtility, "Change Password").PerformClick())
        Dim popUp As Form = Application.OpenForms.OfType(Of RightUTL.frmChangePassword).Single
        Assert.IsTrue(popUp.TopLevel And popUp.Visible)
        ' This item opens a top-level window owned by the main window instead of a tab.
        Assert.AreSame(m, popUp.Owner)
        Ui.Run(Sub() Item(m.mnuTransactions, "Leave Requests").PerformClick())
        Ui.Run(Sub() Item(m.mnuTransactions, "Document Browser").PerformClick())
        ' Both items open a frmDocumentSearch as its own window. OpenForms keeps opening order, so
        ' windows(0) is the one from Leave Requests.
        Dim windows = Application.OpenForms.OfType(Of RightUTL.frmDocumentSearch).ToList
        Assert.AreEqual(2, windows.Count)
        Assert.IsTrue(windows.All(Function(w) w.TopLevel And w.Visible And w.ShowInTaskbar))
        Assert.AreEqual("DRAFT;LEAVE;T30", windows(0).Tag)
        Assert.AreEqual({FormWindowState.Normal, FormBorderStyle.Sizable}, {windows(0).WindowState, windows(0).FormBorderStyle}, "Window")
        Assert.AreEqual(FormBorderStyle.None, windows(1).FormBorderStyle, "FullScreen")
        CollectionAssert.IsEmpty(Tabs(m))
    End Sub

    <Test>
    Public Sub AGroupAsksForTheTypeOnlyWhenItHasSeveral()
        m = OpenMain()
        Dim listed As String() = Nothing
        ' The group asks for a document type in a modal frmDocType. The answer is posted into that
        ' dialog, reads the TT_CD codes offered, picks PO and confirms.
        Ui.Run(Sub() Item(m.mnuTransactions, "Purchasing", "Purchase Documents").PerformClick(),
               Sub(d)
                   Dim pick As frmDocType = d
                   listed = CType(pick.lstType.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("TT_CD"))).ToArray
                   pick.lstType.SelectedValue = "PO"
                   pick.cmdOK.PerformClick()
               End Sub)
        CollectionAssert.AreEquivalent({"PO", "GRN"}, listed)
        ' The chosen type code is appended to the tab caption in parentheses.
        CollectionAssert.AreEqual({"Purchase Documents(PO)"}, Tabs(m))
        ' The answer only closes the dialog, so no type is chosen and no form opens.
        Ui.Run(Sub() Item(m.mnuTransactions, "Purchasing", "Purchase Documents").PerformClick(), Sub(d) d.Close())
        CollectionAssert.AreEqual({"Purchase Documents(PO)"}, Tabs(m), "cancelling opens nothing")
        Dim asked As Boolean
        ' Sales Invoices has a single type, so no dialog appears and the answer never runs. Its
        ' tab still gets the "(SINV)" suffix.
        Ui.Run(Sub() Item(m.mnuTransactions, "Sales Invoices").PerformClick(), Sub(d) asked = True)
        Assert.IsFalse(asked)
        CollectionAssert.AreEqual({"Purchase Documents(PO)", "Sales Invoices(SINV)"}, Tabs(m))
    End Sub

    <Test>
    Public Sub DirectMenu999ShowsTheMasterListing()
        m = OpenMain()
        Ui.Run(Sub() Item(m.mnuMasters, "Customers").PerformClick())
        CollectionAssert.AreEqual({"Customers"}, Tabs(m))
        ' The listing grid is the first control of the form hosted in the new tab. It holds the
        ' three customer rows and is read-only.
        Dim grid As DataGridView = m.TabControl1.SelectedTab.Controls(0).Controls(0)
        Assert.AreEqual(3, grid.Rows.Count)
        Assert.IsTrue(grid.ReadOnly)
        Ui.Run(Sub() Item(m.mnuListing, "Inventory", "Items").PerformClick())
        CollectionAssert.AreEqual({"Customers", "Items"}, Tabs(m))
    End Sub

    <Test>
    Public Sub MoreThanTwentyTabsAreRefused()
        m = OpenMain()
        ' Twenty extra tabs are each accepted. The 21st shows a message box, which Run captures,
        ' and AddTab returns False.
        For i As Integer = 1 To 20
            Assert.IsTrue(m.AddTab(New Form, "DRAFT", "", "X" & i, "Form " & i))
        Next
        ' refused is assigned inside the lambda that Run executes, and is read only after Run
        ' returns.
        Dim refused As Object = Nothing
        CollectionAssert.AreEqual({"Maximum Tab count reached. Please close some of the tabs before opening more."}, Ui.Run(Sub() refused = m.AddTab(New Form, "DRAFT", "", "X21", "Form 21")))
        Assert.IsFalse(refused)
    End Sub

    <Test>
    Public Sub TheSidePanelBuildsEachTreeAndOpensALeaf()
        m = OpenMain()
        ' Ui.Click moves the real mouse with xdotool. The first click on cmdHome opens the side
        ' panel and the last one collapses it again.
        Ui.Run(Sub() Ui.Click(m.cmdHome))
        Assert.IsFalse(m.SplitContainer1.Panel1Collapsed)
        Assert.AreEqual("Favorites", m.TVW.Nodes(0).Text)
        CollectionAssert.AreEqual({"Customers", "Change Password"}, Captions(m.TVW.Nodes(0).Nodes))
        ' Each section button rebuilds TVW with a single root named after the section, holding
        ' that menu's items. The first string in each array is the expected root text.
        Dim trees As New Dictionary(Of Button, String()) From {
            {m.btnMasters, {"Masters", "Customers", "Suppliers", "Inventory"}},
            {m.btnMasterListing, {"Listing", "Customers", "Suppliers", "Inventory"}},
            {m.btnTransactions, {"Transactions", "Purchasing", "Sales Invoices", "Leave Requests", "Document Browser"}},
            {m.btnReports, {"Reports", "BI Tables", "Sales Analysis"}},
            {m.btnUtilities, {"Utilities", "Change Password", "Change Financial Year", "Document Search"}}}
        For Each tree In trees
            Ui.Run(Sub() tree.Key.PerformClick())
            CollectionAssert.AreEqual(tree.Value, {m.TVW.Nodes(0).Text}.Concat(Captions(m.TVW.Nodes(0).Nodes)), tree.Value(0))
        Next
        Ui.Run(Sub() m.btnMasters.PerformClick())
        ' ClickNode raises OnNodeMouseClick through reflection. Nodes(key) looks a node up by its
        ' key, not its caption.
        Ui.Run(Sub() Ui.ClickNode(m.TVW.Nodes(0).Nodes("M30")))
        CollectionAssert.IsEmpty(Tabs(m), "a branch opens nothing")
        Ui.Run(Sub() Ui.ClickNode(m.TVW.Nodes(0).Nodes("M20")))
        CollectionAssert.AreEqual({"Suppliers"}, Tabs(m))
        Ui.Run(Sub() Ui.Click(m.cmdHome))
        Assert.IsTrue(m.SplitContainer1.Panel1Collapsed)
    End Sub

    <Test>
    Public Sub FavouritesFromTheTreeAndTheBar()
        m = OpenMain()
        Ui.Run(Sub() m.cmdHome.PerformClick())
        Ui.Run(Sub() m.btnMasters.PerformClick())
        ' A right click selects the node that the context menu's Add acts on. The favourite is
        ' stored in rtMenuFavorite as well as on the bar.
        Ui.Run(Sub() Ui.ClickNode(m.TVW.Nodes(0).Nodes("M20"), MouseButtons.Right))
        Ui.Run(Sub() m.cmdAddToFav.PerformClick())
        CollectionAssert.Contains(Captions(m.tsFav.Items), " Suppliers ")
        Ui.Run(Sub() Ui.Click(m.txtSearchMenu))
        Ui.Run(Sub() Ui.Type("Items"))
        StringAssert.StartsWith("Items", m.txtSearchMenu.Text, "the search box still takes typing")
        Assert.AreEqual(1, CInt(RDB_ReturnVal("select count(*) from rtMenuFavorite where MENU_CD='M20' and MENU_USER='ADMIN'")))
        Ui.Run(Sub() m.cmdRemoveFav.PerformClick())
        CollectionAssert.DoesNotContain(Captions(m.tsFav.Items), " Suppliers ")
        ' The count has no user filter, so the row is gone for every user.
        Assert.AreEqual(0, CInt(RDB_ReturnVal("select count(*) from rtMenuFavorite where MENU_CD='M20'")))

        ' Button 3 is a right click on the bar button, which opens the menu holding the remove
        ' item.
        Ui.Run(Sub() Ui.Click(m.tsFav.Items("M10"), 3))
        Ui.Run(Sub() Ui.Click(m.RemoveFromFavoriteToolStripMenuItem))
        CollectionAssert.DoesNotContain(Captions(m.tsFav.Items), " Customers ")
        ' Puts the Customers favourite back in the database, because LoadShowsTheUsersWindow
        ' expects it on every new window.
        RDB_ExecuteNonQuery("insert into rtMenuFavorite values ('M10', 'ADMIN')")

        Ui.Run(Sub() Ui.Click(m.tsFav.Items("U10")))
        Assert.AreEqual(1, Application.OpenForms.OfType(Of RightUTL.frmChangePassword).Count, "a bar button opens its form")
    End Sub

    <Test>
    Public Sub SearchOpensTheTypedOrTheLookedUpMenu()
        m = OpenMain()
        Ui.Run(Sub() Ui.Click(m.txtSearchMenu))
        ' Text that matches no suggestion opens nothing when Return is pressed.
        Ui.Run(Sub() Ui.Type("Nothing Like It"))
        Ui.Run(Sub() Ui.Key("Return"))
        CollectionAssert.IsEmpty(Tabs(m))
        ' Selecting everything first makes the typed text replace the earlier text.
        Ui.Run(Sub() Ui.Key("ctrl+a"))
        Ui.Run(Sub() Ui.Type("Sales Invoices(Transactions)"))
        Ui.Run(Sub() Ui.Key("Return"))
        CollectionAssert.AreEqual({"Sales Invoices(Transactions)(SINV)"}, Tabs(m))
        Ui.Run(Sub() Ui.Click(m.txtSearchMenu))
        ' F5 opens the frmHelp lookup as a modal window. The answer filters it and presses Return,
        ' which sets wsgFind to the chosen menu code and opens that menu.
        Ui.Run(Sub() Ui.Key("F5"), Sub(d)
                                                 CType(d, frmHelp).txtFilter.Text = "Suppliers"
                                                 Ui.Key("Return")
                                             End Sub)
        Assert.AreEqual("M20", wsgFind)
        CollectionAssert.AreEqual({"Sales Invoices(Transactions)(SINV)", "Suppliers"}, Tabs(m))
    End Sub

    <Test>
    Public Sub TheBIDropdownOpensItsForms()
        m = OpenMain()
        Ui.Run(Sub() Ui.Click(m.cmdBIDisplay))
        ' The real click opens the dropdown so that its item has screen bounds to click.
        Ui.Run(Sub() Ui.Click(Item(m.cmdBIDisplay, "Sales Analysis")))
        Ui.Run(Sub() Item(m.cmdBIDisplay, "BI Tables").PerformClick())
        CollectionAssert.AreEqual({"Sales Analysis(SINV)", "BI Tables"}, Tabs(m))
        ' The BI Tables form comes from another assembly, so it is checked by its full type name.
        Assert.AreEqual("RTBITool.frmBITablesMaster", m.TabControl1.SelectedTab.Controls(0).GetType.FullName)
    End Sub

    <Test>
    Public Sub ModuleFormsUseTheMainWindow()
        m = OpenMain()
        Dim a As Form = New Form With {.Name = "frmA"}
        ' AddForm returns True both times. The second call hands back the form already open under
        ' that Name through its argument.
        Assert.IsTrue(m.AddForm(a, "Form A"))
        Dim again As Form = New Form With {.Name = "frmA"}
        Assert.IsTrue(m.AddForm(again, "Form A"))
        Assert.AreSame(a, again, "AddForm hands back the form already open")
        Assert.IsTrue(m.AddTab(New Form With {.Name = "frmB"}, "Form B"))
        ' Unlike AddForm, AddTab refuses a second form with the same Name and adds no tab.
        Assert.IsFalse(m.AddTab(New Form With {.Name = "frmB"}, "Form B"))
        CollectionAssert.AreEqual({"Form A", "Form B"}, Tabs(m))
        wsgFinYear = "2025"
        ' AddStatusLabels rebuilds the status labels from the current globals, so the new year
        ' appears.
        m.AddStatusLabels()
        CollectionAssert.Contains(Captions(m.StatusBar.Items), "|  Financial Year : 2025")
        Ui.Run(Sub() m.cmdHome.PerformClick())
        Ui.Run(Sub() m.btnInBox.PerformClick())
        ' GetNodeCount(True) counts the nested nodes as well, which gives a baseline before the
        ' flag changes.
        Dim before As Integer = m.TVW.Nodes("Alerts").GetNodeCount(True)
        ' The Finally block clears the flag again, so the shared notification data stays as the
        ' other tests expect.
        RDB_ExecuteNonQuery("update DMSNOTIFYH set TH_FLAG='Y' where TH_DOC_NO='GRN-2001'")
        Try
            Ui.Run(Sub() m.RefreshInBoxAll())
            Assert.AreEqual(before - 2, m.TVW.Nodes("Alerts").GetNodeCount(True), "the Received subject and its type leave the Alerts")
        Finally
            RDB_ExecuteNonQuery("update DMSNOTIFYH set TH_FLAG=null where TH_DOC_NO='GRN-2001'")
        End Try
    End Sub

    <Test>
    Public Sub AFormThatCannotBeFoundGivesAMessage()
        Dim frm As Form = Nothing
        ' No main window is needed here. Single requires exactly one message box, and the returned
        ' form is Nothing.
        Dim msgs As List(Of String) = Ui.Run(Sub() frm = GetDLLForm("frmMissing", "RightUTL"))
        Assert.IsNull(frm)
        StringAssert.StartsWith("Cannot open RightUTL.frmMissing", msgs.Single)
    End Sub
End Class
