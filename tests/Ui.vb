Imports System.Reflection

''' <summary>Drives the windows as a user would, and answers the modal windows they open.</summary>
Public Module Ui
    ''' <summary>
    ''' Runs action inside a message loop, as the program's own loop runs its events, and lets the
    ''' loop handle what the action left waiting. A message box it opens is read and closed; any
    ''' other modal window goes to answer (posted, so that it may open message boxes itself), or
    ''' is closed when there is none. Returns the message boxes' texts in order.
    ''' </summary>
    Public Function Run(ByVal action As Action, Optional ByVal answer As Action(Of Form) = Nothing) As List(Of String)
        Dim texts As New List(Of String)
        Dim seen As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form))
        Dim failure As Exception = Nothing
        Dim loopEnd As New ApplicationContext
        Dim watcher As New Timer With {.Interval = 50}
        AddHandler watcher.Tick, Sub()
                                     For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                         If seen.Contains(f) OrElse Not f.Visible OrElse Not f.Modal Then Continue For
                                         seen.Add(f)
                                         Dim msg As FieldInfo = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                         If msg IsNot Nothing Then
                                             texts.Add(msg.GetValue(f))
                                             f.DialogResult = DialogResult.OK
                                         ElseIf answer IsNot Nothing Then
                                             f.BeginInvoke(answer, f)
                                         Else
                                             f.Close()
                                         End If
                                     Next
                                 End Sub
        Dim starter As New Timer With {.Interval = 1}
        AddHandler starter.Tick, Sub()
                                     starter.Dispose()
                                     Try
                                         action()
                                     Catch ex As Exception
                                         failure = ex
                                     End Try
                                     Dim ender As New Timer With {.Interval = 150}
                                     AddHandler ender.Tick, Sub()
                                                                ender.Dispose()
                                                                loopEnd.ExitThread()
                                                            End Sub
                                     ender.Start()
                                 End Sub
        watcher.Start()
        starter.Start()
        Application.DoEvents() ' drops a quit that an earlier Application.Exit left for this thread
        Try
            Application.Run(loopEnd)
        Finally
            watcher.Dispose()
        End Try
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
        Return texts
    End Function

    ''' <summary>
    ''' True when action has the system open address. Mono opens an address it can run as a
    ''' program, so a recorder stands at that path (relative to the current folder) for the test.
    ''' </summary>
    Public Function Launches(ByVal address As String, ByVal action As Action) As Boolean
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "obbetor-launch")
        If IO.Directory.Exists(dir) Then IO.Directory.Delete(dir, True)
        Dim recorder As String = IO.Path.Combine(dir, address.Replace("//", "/"))
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(recorder))
        IO.File.WriteAllText(recorder, "#!/bin/sh" & vbLf & "touch '" & dir & "/launched'" & vbLf)
        Process.Start("chmod", "+x """ & recorder & """").WaitForExit()
        Dim cwd As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = dir
        Try
            Run(action)
            For i As Integer = 1 To 50
                If IO.File.Exists(IO.Path.Combine(dir, "launched")) Then Return True
                Threading.Thread.Sleep(20)
            Next
            Return False
        Finally
            Environment.CurrentDirectory = cwd
        End Try
    End Function

    ''' <summary>Presses a key (an X key name) on the active window, as the keyboard does.</summary>
    Public Sub Key(ByVal name As String)
        Process.Start("xdotool", "key " & name).WaitForExit()
    End Sub

    ''' <summary>A mouse click (button 1, or 3 for the right one) where the item shows on the screen.</summary>
    Public Sub Click(ByVal item As ToolStripItem, Optional ByVal button As Integer = 1)
        Dim p As Drawing.Point = item.Owner.PointToScreen(New Drawing.Point(item.Bounds.X + item.Bounds.Width \ 2, item.Bounds.Y + item.Bounds.Height \ 2))
        Process.Start("xdotool", String.Format("mousemove {0} {1} click {2}", p.X, p.Y, button)).WaitForExit()
    End Sub

    ''' <summary>Types text on the keyboard into the focused control.</summary>
    Public Sub Type(ByVal text As String)
        Process.Start("xdotool", "type """ & text & """").WaitForExit()
    End Sub

    ''' <summary>Raises an event as a control does on the user's input: its protected On... method.</summary>
    Public Sub Fire(ByVal target As Object, ByVal method As String, ByVal e As EventArgs)
        target.GetType.GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType}, Nothing).Invoke(target, {e})
    End Sub

    ''' <summary>A click on a tree node, with the left button unless another is given.</summary>
    Public Sub ClickNode(ByVal node As TreeNode, Optional ByVal button As MouseButtons = MouseButtons.Left)
        Dim b As Drawing.Rectangle = node.Bounds
        Fire(node.TreeView, "OnNodeMouseClick", New TreeNodeMouseClickEventArgs(node, button, 1, b.X + 2, b.Y + b.Height \ 2))
    End Sub
End Module
