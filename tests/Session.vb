''' <summary>
''' What a passed sign-in and registration leave (the user, year, parameters, company name and a
''' future expiry), then the main window as the program shows it. No licence key is made.
''' </summary>
Public Module Session
    ''' <summary>The message boxes that opening the main window showed.</summary>
    Public Messages As List(Of String)

    Public Function OpenMain(Optional ByVal user As String = "ADMIN", Optional ByVal company As String = "rtdemo_a", Optional ByVal answer As Action(Of Form) = Nothing) As MDIMain
        SqlConn.Close()
        wsgConnString = ""
        wsgCompanyDB = company
        wsgDLLPath = Application.StartupPath
        g_User = user
        wsgFinYear = "2026"
        LoadParams()
        wsgCompanyKey = ReadParam("INSTKEY")
        wsgCompanyName = "Alder Trading LLC"
        wsgCompanyExpDate = Today.AddDays(60)
        Dim m As New MDIMain
        Messages = Ui.Run(Sub() m.Show(), answer)
        Return m
    End Function

    ''' <summary>Disposes the open windows, main windows first with their tray icons hidden, as closing them does.</summary>
    Public Sub CloseAll()
        For Each f As Form In Application.OpenForms.Cast(Of Form).OrderBy(Function(w) If(TypeOf w Is MDIMain, 0, 1)).ToList
            If TypeOf f Is MDIMain Then CType(f, MDIMain).NotifyIcon1.Visible = False
            If Not f.IsDisposed Then f.Dispose()
        Next
    End Sub

    ''' <summary>The item at the end of a path of captions under a menu.</summary>
    Public Function Item(ByVal menu As ToolStripDropDownItem, ByVal ParamArray path() As String) As ToolStripMenuItem
        For Each caption As String In path
            menu = menu.DropDownItems.OfType(Of ToolStripMenuItem).First(Function(i) i.Text = caption)
        Next
        Return menu
    End Function

    Public Function Captions(ByVal items As IEnumerable) As String()
        Return items.Cast(Of Object).Select(Function(i) CStr(i.Text)).ToArray
    End Function

    ''' <summary>The tab pages' captions, after the Dashboard.</summary>
    Public Function Tabs(ByVal m As MDIMain) As String()
        Return Captions(m.TabControl1.TabPages).Skip(1).Select(Function(t) t.Trim).ToArray
    End Function
End Module
