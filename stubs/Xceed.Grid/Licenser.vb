' Stand-in for the Xceed grid library, which no package registry serves: only the licence
' holder that MDIMain sets before it builds its controls.
Public Class Licenser
    Public Shared Property LicenseKey As String
End Class
