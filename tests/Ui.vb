Imports System.Reflection

''' <summary>Drives the windows as a user would, and answers the modal windows they open.</summary>
Public Module Ui
    ''' <summary>
    ''' Runs action. A message box it opens is read and closed; any other modal window goes to
    ''' answer (posted, so that it may open message boxes itself), or is closed when there is none.
    ''' Returns the message boxes' texts in order.
    ''' </summary>
    Public Function Run(ByVal action As Action, Optional ByVal answer As Action(Of Form) = Nothing) As List(Of String)
        Dim texts As New List(Of String)
        Dim seen As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form))
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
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
        t.Start()
        Try
            action()
            Pump()
        Finally
            t.Dispose()
        End Try
        Return texts
    End Function

    ''' <summary>Lets the windows handle what is waiting for them.</summary>
    Public Sub Pump()
        For i As Integer = 1 To 10
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Next
    End Sub
End Module
