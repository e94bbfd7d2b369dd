''' <summary>Inbox, alerts, documents and tasks and their RightUTL forms.</summary>
<TestFixture>
Public Class InboxTests
    Private m As MDIMain

    <TearDown>
    Public Sub CloseMain()
        Session.CloseAll()
    End Sub

    ''' <summary>
    ''' Walks the tree by captions from the root, taking the first match at each level; First throws
    ''' if a caption is not found.
    ''' </summary>
    Private Function Node(ByVal ParamArray path() As String) As TreeNode
        Dim nodes As TreeNodeCollection = m.TVW.Nodes
        Dim found As TreeNode = Nothing
        For Each caption As String In path
            found = nodes.Cast(Of TreeNode).First(Function(n) n.Text = caption)
            nodes = found.Nodes
        Next
        Return found
    End Function

    <Test>
    Public Sub InboxCountsAndOpensItsItems()
        m = OpenMain()
        ' Before any click, the caption counts only the documents waiting for approval, 3, and the
        ' notify icon text repeats that count.
        Assert.AreEqual("Inbox (3)", m.tsInBox.Text, "the timer's count of documents waiting")
        Assert.AreEqual("3 documents waiting for your approval.", m.NotifyIcon1.Text)
        Ui.Run(Sub() m.tsInBox.PerformClick())
        ' Opening the menu recounts across all three groups: 3 + 4 + 7 = 14.
        Assert.AreEqual("Inbox (14)", m.tsInBox.Text)
        CollectionAssert.AreEqual({"For Approval (3)", "Notifications (4)", "Job Tasks (7)"}, Captions(m.tsInBox.DropDownItems))
        CollectionAssert.AreEqual({"Purchase Order", "Sales Invoice"}, Captions(Item(m.tsInBox, "For Approval (3)").DropDownItems))
        Ui.Run(Sub() Item(m.tsInBox, "For Approval (3)", "Purchase Order").PerformClick())
        CollectionAssert.AreEqual({"Purchase Order(PO)"}, Tabs(m))
        ' The tab is named after the type and its code, and its form is tagged Approval;PO;PO for
        ' the approval mode.
        Assert.AreEqual("Approval;PO;PO", m.TabControl1.SelectedTab.Controls(0).Tag, "opened in the approval mode")

        Ui.Run(Sub() m.cmdHome.PerformClick())
        Ui.Run(Sub() m.btnInBox.PerformClick())
        ' The tree repeats the menu's groups, and a notification opens a second tab beside the
        ' first.
        CollectionAssert.AreEqual({"Inbox", "Alerts"}, Captions(m.TVW.Nodes))
        CollectionAssert.AreEqual({"For Approval (3)", "Notifications (4)", "Job Tasks (7)"}, Captions(m.TVW.Nodes(0).Nodes))
        Ui.Run(Sub() Ui.ClickNode(Node("Inbox", "Notifications (4)", "Sales Invoice")))
        CollectionAssert.AreEqual({"Purchase Order(PO)", "Sales Invoice(SINV)"}, Tabs(m))

        ' Marking every pending item approved leaves nothing for the timer to count.
        RDB_ExecuteNonQuery("update DMSSUBMIT set SUB_STATUS='A' where SUB_TO_USER='ADMIN' and SUB_STATUS='P'")
        Try
            ' Firing the tick directly refreshes the count without waiting for the interval.
            Ui.Run(Sub() Ui.Fire(m.Timer1, "OnTick", EventArgs.Empty))
            Assert.AreEqual("Inbox", m.tsInBox.Text, "nothing waiting clears the count")
            Assert.IsFalse(m.NotifyIcon1.Visible)
        Finally
            ' The three documents are set back to pending for the other tests.
            RDB_ExecuteNonQuery("update DMSSUBMIT set SUB_STATUS='P' where SUB_DOC_NO in ('PO-1001','PO-1002','SINV-5001')")
        End Try
    End Sub

    <Test>
    Public Sub AnItemWithoutUserRightsIsRefused()
        m = OpenMain("JOHN")
        Ui.Run(Sub() m.tsInBox.PerformClick())
        ' An item JOHN has no rights for gives one message and no tab; the menu is opened again
        ' before the next item is clicked.
        CollectionAssert.AreEqual({"You have no User Rights"}, Ui.Run(Sub() Item(m.tsInBox, "For Approval (1)", "Leave Request").PerformClick()))
        Ui.Run(Sub() m.tsInBox.PerformClick())
        Ui.Run(Sub() Item(m.tsInBox, "Notifications (2)", "Sales Invoice").PerformClick())
        CollectionAssert.AreEqual({"Sales Invoice(SINV)"}, Tabs(m))
    End Sub

    <Test>
    Public Sub AlertsOpenTheirNotificationsToMarkRead()
        m = OpenMain()
        Ui.Run(Sub() m.cmdHome.PerformClick())
        Ui.Run(Sub() m.btnInBox.PerformClick())
        ' Alerts group notifications by status, with a count for each document type under it.
        CollectionAssert.AreEquivalent({"Approved", "Received", "Overdue"}, Captions(Node("Alerts").Nodes))
        CollectionAssert.AreEqual({"Purchase Order(2)"}, Captions(Node("Alerts", "Approved").Nodes))
        Ui.Run(Sub() Ui.ClickNode(Node("Alerts", "Approved", "Purchase Order(2)")))
        CollectionAssert.AreEqual({"Alerts"}, Tabs(m))
        Dim f As RightUTL.frmNotificationEntry = m.TabControl1.SelectedTab.Controls(0)
        ' Column 1 of the grid holds the document number.
        CollectionAssert.AreEquivalent({"PO-0999", "PO-0998"}, f.dgvNotify.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)))
        Try
            Ui.Run(Sub() f.cmdMarkRead.PerformClick())
            ' Mark Read leaves one of the two rows, and the tree is rebuilt, so the count drops
            ' from 2 to 1.
            Assert.AreEqual(1, f.dgvNotify.Rows.Count)
            CollectionAssert.AreEqual({"Purchase Order(1)"}, Captions(Node("Alerts", "Approved").Nodes), "the tree is built again")
            Ui.Run(Sub() Ui.ClickNode(Node("Alerts", "Overdue", "Sales Invoice(1)")))
            CollectionAssert.AreEqual({"Alerts"}, Tabs(m), "the Alerts tab is used again")
            ' Opening another alert refills the grid of the same form f instead of opening a new
            ' tab.
            Assert.AreEqual("SINV-4990", f.dgvNotify.Rows(0).Cells(1).Value)
        Finally
            ' The two notifications are marked unread again for the other tests.
            RDB_ExecuteNonQuery("update DMSNOTIFYH set TH_FLAG=null where TH_DOC_NO in ('PO-0999','PO-0998')")
        End Try
    End Sub

    Private Function DocumentsShown() As String()
        Dim f As RightUTL.frmDocumentSearch = m.TabControl1.SelectedTab.Controls(0)
        Return f.dgvDocs.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)).ToArray
    End Function

    <Test>
    Public Sub DocumentsByClassAndType()
        m = OpenMain()
        Ui.Run(Sub() m.cmdHome.PerformClick())
        Ui.Run(Sub() m.btnDocuments.PerformClick())
        ' Pressing Documents twice still leaves only one tab.
        Ui.Run(Sub() m.btnDocuments.PerformClick())
        CollectionAssert.AreEqual({"Document Management System"}, Tabs(m), "one tab")
        Assert.AreEqual("All Documents", m.TVW.Nodes(0).Text)
        ' The root lists the document types that have documents: here from the File Stream store,
        ' and for the second company from the Document Folder store.
        CollectionAssert.AreEqual({"Purchase Order", "Sales Invoice"}, Captions(m.TVW.Nodes(0).Nodes), "File Stream documents")
        Ui.Run(Sub() Ui.ClickNode(Node("All Documents", "Purchase Order")))
        CollectionAssert.AreEqual({"PO-1001", "PO-1002"}, DocumentsShown())
        Ui.Run(Sub() Ui.ClickNode(Node("All Documents")))
        ' Selecting the root node shows every document of every type.
        CollectionAssert.AreEqual({"PO-1001", "PO-1002", "SINV-5001"}, DocumentsShown())
        CloseAll()

        ' The first company's windows are closed before the main window is opened for the second
        ' company.
        m = OpenMain(company:="rtdemo_b")
        Ui.Run(Sub() m.cmdHome.PerformClick())
        Ui.Run(Sub() m.btnDocuments.PerformClick())
        CollectionAssert.AreEqual({"Goods Receipt", "Leave Request", "Sales Invoice"}, Captions(m.TVW.Nodes(0).Nodes), "Document Folder documents")
        Ui.Run(Sub() Ui.ClickNode(Node("All Documents", "Sales Invoice")))
        CollectionAssert.AreEqual({"SINV-4990"}, DocumentsShown())
    End Sub

    <Test>
    Public Sub TasksOpenForUpdation()
        m = OpenMain()
        Ui.Run(Sub() m.tsTasks.PerformClick())
        CollectionAssert.AreEqual({"Open Tasks (1)", "Over Due (1)", "Today (1)", "Tomorrow (1)", "This Week (1)", "Later (1)"}, Captions(m.tsTasks.DropDownItems))
        Assert.AreEqual("Tasks (3)", m.tsTasks.Text)
        Ui.Run(Sub() Item(m.tsTasks, "Open Tasks (1)", "Purchase Order (1)").PerformClick())
        CollectionAssert.AreEqual({"Tasks"}, Tabs(m))
        Dim f As RightUTL.frmTaskUpdation = m.TabControl1.SelectedTab.Controls(0)
        StringAssert.Contains("Agree quantities with the warehouse", f.lblTask.Text)
        ' An OPEN task is read-only, so its Done button is disabled.
        Assert.IsFalse(f.cmdDone.Enabled, "an OPEN task is read-only")

        Ui.Run(Sub() m.tsTasks.PerformClick())
        Ui.Run(Sub() Item(m.tsTasks, "Over Due (1)", "Purchase Order (1)").PerformClick())
        f = m.TabControl1.SelectedTab.Controls(0)
        StringAssert.Contains("Chase supplier for delivery date", f.lblTask.Text)
        Try
            Assert.IsTrue(f.cmdDone.Enabled)
            Ui.Run(Sub() f.cmdDone.PerformClick())
            ' Done updates the status shown in the label, and the task drops out of the menu when
            ' the menu is rebuilt.
            StringAssert.Contains("Status : Done", f.lblTask.Text)
            Ui.Run(Sub() m.tsTasks.PerformClick())
            CollectionAssert.DoesNotContain(Captions(m.tsTasks.DropDownItems), "Over Due (1)", "a done task leaves the lists")

            Ui.Run(Sub() m.cmdHome.PerformClick())
            Ui.Run(Sub() m.btnTasks.PerformClick())
            ' In the tree, the emptied Over Due node stays but loses its count.
            CollectionAssert.AreEqual({"Over Due", "Today(1)", "Tomorrow(1)", "This Week(1)", "Later(1)"}, Captions(Node("My Tasks", "Tasks To Do").Nodes))
            ' The Today node is expanded before its child item is clicked.
            Ui.Run(Sub() Node("My Tasks", "Tasks To Do", "Today(1)").Expand())
            Ui.Run(Sub() Ui.ClickNode(Node("My Tasks", "Tasks To Do", "Today(1)", "Purchase Order (1)")))
            f = m.TabControl1.SelectedTab.Controls(0)
            StringAssert.Contains("Check prices against contract", f.lblTask.Text)
            Assert.IsTrue(f.cmdDone.Enabled)
        Finally
            ' The task is marked not done again, whatever happened above.
            RDB_ExecuteNonQuery("update JBTASKD set TD_DONE=0 where TD_DOC_NO='PO-1001'")
        End Try
    End Sub
End Class
