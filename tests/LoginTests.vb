''' <summary>The login window (jobs L1-L6), opened as the program opens it, over the demo databases.</summary>
<TestFixture>
Public Class LoginTests
    Private f As frmLogin

    <SetUp>
    Public Sub OpenFreshLogin()
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("RITS", False)
        SqlConn.Close()
        wsgConnString = ""
        wsgCompanyDB = ""
    End Sub

    <TearDown>
    Public Sub CloseLogin()
        If f IsNot Nothing Then f.Dispose()
    End Sub

    Private Function Years() As String()
        Return f.cmbFinYear.Items.Cast(Of String).Select(Function(y) y.Substring(0, 6)).ToArray
    End Function

    <Test>
    Public Sub L1_ListsBothCompaniesAndTheChosenCompanysYears()
        f = New frmLogin
        Ui.Run(Sub() f.Show())
        CollectionAssert.AreEqual({"Alder Trading LLC", "Birch Foods Co"}, f.cmbCompany.Items)
        Assert.IsTrue(f.cmbCompany.Visible)
        CollectionAssert.AreEqual({"(2026)", "(2025)"}, Years())
        Ui.Run(Sub() f.cmbCompany.SelectedIndex = 1)
        CollectionAssert.AreEqual({"(FY26)", "(FY25)"}, Years())
    End Sub
End Class
