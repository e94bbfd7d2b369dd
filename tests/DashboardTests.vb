''' <summary>The dashboards of the main window and their notification dialogs.</summary>
<TestFixture>
Public Class DashboardTests
    Private m As MDIMain
    ''' <summary>
    ''' Collects one "dashboard:rows" entry for each notification dialog, in the order they open; it
    ''' is cleared after every test.
    ''' </summary>
    Private ReadOnly dialogs As New List(Of String)

    <TearDown>
    Public Sub CloseMain()
        Session.CloseAll()
        dialogs.Clear()
    End Sub

    ''' <summary>Notes the dashboard a notification dialog shows, with its rows, and closes it.</summary>
    Private Sub Note(ByVal d As Form)
        ' The dialog's first control is a dashboard, whose chosen list and row count identify
        ' which dialog it is.
        Dim g As GenDB = d.Controls(0)
        dialogs.Add(g.cmbGDBList.Text & ":" & g.RowCount)
        d.Close()
    End Sub

    Private Function Boards() As GenDB()
        Return {m.GenDB1, m.GenDB2, m.GenDB3, m.GenDB4}
    End Function

    <Test>
    Public Sub DashboardsTakeTheSavedChoicesAndChangeOnDemand()
        m = OpenMain(answer:=AddressOf Note)
        ' Only flagged dashboards that have rows raise a dialog at opening, one each;
        ' AreEquivalent ignores their order.
        CollectionAssert.AreEquivalent({"Pending Approvals:4", "Unread Notifications:6"}, dialogs, "flagged dashboards with rows, one dialog each")
        CollectionAssert.AreEqual({"", "Documents on File", "Items Below Cost", "Open Tasks", "Pending Approvals", "Unread Notifications"}, m.GenDB1.cmbGDBList.Items)
        CollectionAssert.AreEqual({"Grid"}, m.GenDB2.cmbType.Items)
        ' The saved choices fill boards 1 to 3 and leave the fourth empty; because there are
        ' choices among boards 2 to 4, all four stay visible.
        CollectionAssert.AreEqual({"Pending Approvals", "Open Tasks", "Documents on File", ""}, Boards.Select(Function(g) g.cmbGDBList.Text))
        CollectionAssert.AreEqual({4, 8, 5, 0}, Boards.Select(Function(g) g.RowCount))
        Assert.IsTrue(Boards.All(Function(g) g.Visible), "with choices for 2 to 4, no dashboard fills the page")

        Ui.Run(Sub() m.GenDB4.cmbGDBList.SelectedItem = "Open Tasks")
        Assert.AreEqual(8, m.GenDB4.RowCount)
        Ui.Run(Sub() m.GenDB4.cmbGDBList.SelectedItem = "Items Below Cost")
        Assert.AreEqual(0, m.GenDB4.RowCount)
        ' Index 0 is the empty entry, and selecting it clears the board's rows.
        Ui.Run(Sub() m.GenDB1.cmbGDBList.SelectedIndex = 0)
        Assert.AreEqual(0, m.GenDB1.RowCount, "the empty entry clears it")

        ' Maximising hides the other three boards and gives row 1 of the layout a height of 100;
        ' restoring shows all four again at 50.
        Ui.Run(Sub() m.GenDB3.cmdMaxRestore.PerformClick())
        CollectionAssert.AreEqual({False, False, True, False}, Boards.Select(Function(g) g.Visible))
        Assert.AreEqual(100, m.tlpDBGen.RowStyles(1).Height)
        Ui.Run(Sub() m.GenDB3.cmdMaxRestore.PerformClick())
        Assert.IsTrue(Boards.All(Function(g) g.Visible))
        Assert.AreEqual(50, m.tlpDBGen.RowStyles(1).Height)
    End Sub

    <Test>
    Public Sub WithoutChoicesForTwoToFourDashboardOneFillsThePage()
        ' JOHN has a choice only for the first board, so it alone is shown, and its column takes a
        ' width of 100.
        m = OpenMain("JOHN", answer:=AddressOf Note)
        CollectionAssert.AreEqual({"Pending Approvals:4"}, dialogs)
        CollectionAssert.AreEqual({"Open Tasks", "", "", ""}, Boards.Select(Function(g) g.cmbGDBList.Text))
        CollectionAssert.AreEqual({True, False, False, False}, Boards.Select(Function(g) g.Visible))
        Assert.AreEqual(100, m.tlpDBGen.ColumnStyles(0).Width)
    End Sub
End Class
