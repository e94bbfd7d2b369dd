''' <summary>The product's grid: a DataGridView with the settings the forms give it.</summary>
Public Class CustomDGV
    Inherits DataGridView

    Public Property AllowDownOnEnterKey As Boolean = True
    Public Property AllowEnterKeyOnColumn As Integer = -1
    Public Property AllowLNoChange As Boolean
    Public Property HelpMode As Boolean
    Public Property IsAccountingVoucher As Boolean
End Class
