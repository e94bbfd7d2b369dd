Imports System.IO
Imports System.Reflection
Imports System.Text

Public Module MdlGeneral
    Public g_User As String
    Public wsgFinYear As String
    Public wsgFind As String = ""
    Public wsgFindDesc As String = ""
    Public wsgDLLPath As String = Application.StartupPath
    Public wsgAttachMode As String = ""
    Public wsgVersion As String = ""
    Public g_color As Color = Color.AliceBlue
    Public g_UserTimePd As Integer = 5
    Public wsgTaskExist As Boolean
    Public wsgMDIMain As Object
    Public wsgfrmLogIn As Object

    ''' <summary>A number; 0 for Nothing, DBNull, "" or text that is not a number.</summary>
    Public Function NZ(ByVal v As Object) As Decimal
        If IsNumeric(v) Then Return CDec(v)
        Return 0
    End Function

    Public Function NZ(Of T)(ByVal v As Object) As T
        Return CType(CompilerServices.Conversions.ChangeType(If(IsNumeric(v), v, 0), GetType(T)), T)
    End Function

    Public Function NS(ByVal v As Object) As String
        If v Is Nothing OrElse IsDBNull(v) Then Return ""
        Return v.ToString
    End Function

    Public Function NB(ByVal v As Object) As Boolean
        If NS(v) = "" Then Return False
        Return CBool(v)
    End Function

    Public Function DD(ByVal v As Object) As Date
        If NS(v) = "" Then Return Nothing
        Return CDate(v)
    End Function

    ''' <summary>Date text for SQL, to go inside quotes.</summary>
    Public Function SD(ByVal d As Date) As String
        Return d.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture)
    End Function

    Public Function SqlDate(ByVal d As Date) As String
        Return "'" & SD(d) & "'"
    End Function

    ''' <summary>acparam's PARAM_VALUE of the key, or "".</summary>
    Public Function ReadParam(ByVal key As String) As String
        Return RDB_ReturnText("select PARAM_VALUE from acparam where PARAM_KEY=@p0", key)
    End Function

    ''' <summary>After sign-in: the globals that come from acparam.</summary>
    Public Sub LoadParams()
        wsgAttachMode = ReadParam("ATTACHMODE")
        wsgVersion = ReadParam("VERSION")
        wsgTaskExist = ReadParam("TASKEXIST") = "Y"
        If NZ(ReadParam("USERTIMEPD")) > 0 Then g_UserTimePd = NZ(ReadParam("USERTIMEPD"))
    End Sub

    ''' <summary>A new instance of ERPProject.FormName from ERPProject.dll in wsgDLLPath.</summary>
    Public Function GetDLLForm(ByVal FormName As String, ByVal ERPProject As String) As Form
        Try
            Dim asm As Assembly = Assembly.LoadFrom(Path.Combine(wsgDLLPath.TrimEnd("\"c, "/"c), ERPProject & ".dll"))
            Return CType(Activator.CreateInstance(asm.GetType(ERPProject & "." & FormName, True, True)), Form)
        Catch ex As Exception
            MsgBox("Cannot open " & ERPProject & "." & FormName & ": " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
        Return Nothing
    End Function

    Public Function GetImage(ByVal value As Object) As Image
        Return Image.FromStream(New MemoryStream(CType(value, Byte())))
    End Function

    ' The stored form of RTUSER.USER_PWD and acparam INSTNAME.
    Public Function rits_Encrypt(ByVal value As String) As String
        Return Convert.ToBase64String(Encoding.UTF8.GetBytes(StrReverse(value)))
    End Function

    Public Function rits_Decrypt(ByVal value As String) As String
        Return StrReverse(Encoding.UTF8.GetString(Convert.FromBase64String(value)))
    End Function

    ''' <summary>
    ''' Column titles, widths (0 hides the column, the others share the grid's width in that
    ''' proportion), alignments (L, R or C) and, when given, formats.
    ''' </summary>
    Public Sub ArrengeDgv(ByVal dgv As DataGridView, ByVal titles() As String, ByVal widths() As Decimal, ByVal aligns() As String, ByVal formats() As String)
        For i As Integer = 0 To Math.Min(dgv.Columns.Count, titles.Length) - 1
            Dim col As DataGridViewColumn = dgv.Columns(i)
            col.HeaderText = titles(i)
            col.Visible = i >= widths.Length OrElse widths(i) <> 0
            col.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            If col.Visible AndAlso i < widths.Length Then col.FillWeight = widths(i)
            If i < aligns.Length Then
                Select Case aligns(i).Trim.ToUpper
                    Case "R" : col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    Case "C" : col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    Case Else : col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                End Select
            End If
            If formats IsNot Nothing AndAlso i < formats.Length Then col.DefaultCellStyle.Format = formats(i)
        Next
    End Sub

    ''' <summary>
    ''' Modal lookup over dt: the chosen row's first column goes to wsgFind and its second to
    ''' wsgFindDesc; cancelling leaves wsgFind "". Titles, Aligns and Widths are comma lists as
    ''' ArrengeDgv takes them. The SQL, filter, text boxes, default, format and order arguments
    ''' are the lookup's other forms, which no caller here uses.
    ''' </summary>
    Public Sub rits_HELP(ByVal Owner As Form, ByVal HelpSQL As String, ByVal Titles As String, ByVal Filter As String, ByVal txtCode As Control, ByVal txtDesc As Control, ByVal DefaultFind As String, ByVal Caption As String, ByVal Aligns As String, ByVal Widths As String, ByVal Formats As String, ByVal OrderBy As String, ByVal dt As DataTable)
        wsgFind = ""
        wsgFindDesc = ""
        Using f As New frmHelp
            f.Text = Caption
            f.dgvHelp.DataSource = dt.DefaultView
            ' Once shown: the grid makes its columns anew when it becomes visible.
            AddHandler f.Shown, Sub() ArrengeDgv(f.dgvHelp, Titles.Split(","c), Array.ConvertAll(Widths.Split(","c), Function(w) NZ(w)), Aligns.Split(","c), Nothing)
            If f.ShowDialog(Owner) = DialogResult.OK AndAlso f.dgvHelp.CurrentRow IsNot Nothing Then
                wsgFind = NS(f.dgvHelp.CurrentRow.Cells(0).Value)
                wsgFindDesc = NS(f.dgvHelp.CurrentRow.Cells(1).Value)
            End If
        End Using
    End Sub
End Module
