' Designer-side part of the main window form: it releases the designer's component container when
' the form is disposed, and it declares the grid, the contact menu item and the toolstrip search
' controls, along with private state fields.
Imports RightCLS
Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MDIMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes the base Form disposal run even if disposing the components throws.
        Try
            ' Components are released only on an explicit Dispose call, where disposing is True;
            ' during finalization they are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind event handlers to these controls, and reassigning a
    ''' field moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents DGV As RightCLS.CustomDGV
    Friend WithEvents mnuContactUS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtSearchMenu As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents lblSearchMenu As System.Windows.Forms.ToolStripLabel

    Dim blnLogOut As Boolean = False        'true if logout

    ''' <summary>
    ''' These constants are consecutive indices 0 to 3, one per menu selection level, from project
    ''' down to transaction type.
    ''' </summary>
    Private Const conMnuProject As Byte = 0         'select project
    Private Const conMnuFormName As Byte = 1        'select form
    Private Const conMnuTTGroup As Byte = 2         'trans type group
    Private Const conMnuTTType As Byte = 3          'trans type
    ''' <summary>
    ''' It is typed Object, so it can hold an instance of any kind.
    ''' </summary>
    Public frmDoc As Object


    Private dmsdt As DataTable


    Private dtMenu As DataTable

    Private FavItm As ToolStripButton

    Private dtM As DataTable


    Private TXT As TextBox
    Private oldVal As String
    Private oldLen As Integer
    Private blnEnter As Boolean
    Private dgvM As CustomDGV

End Class
