' Stand-in for Microsoft SQL Server that forwards to PostgreSQL.
' Listens on 127.0.0.1, speaks the part of TDS 7.4 that System.Data.SqlClient uses and runs every
' statement on PostgreSQL.  Usage: SqlServer [port]   (else $OBBETOR_TDS_PORT, else 14330);
' $OBBETOR_PG is the PostgreSQL connection string without the database.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module Program
    Sub Main(args As String())
        Dim portText = If(args.Length > 0, args(0), Environment.GetEnvironmentVariable("OBBETOR_TDS_PORT"))
        Dim port = If(String.IsNullOrWhiteSpace(portText), 14330, Integer.Parse(portText))
        Dim pg = Environment.GetEnvironmentVariable("OBBETOR_PG")
        If String.IsNullOrWhiteSpace(pg) Then pg = "Host=127.0.0.1;Port=5432;Username=obbetor;Password=obbetor"
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:" & port & ", forwarding to PostgreSQL")
        Do
            Dim session As New TdsSession(listener.AcceptTcpClient(), pg)
            Dim th As New Thread(AddressOf session.Run) With {.IsBackground = True}
            th.Start()
        Loop
    End Sub
End Module

''' <summary>Reads the little-endian fields of a request payload.</summary>
Friend Class PayloadReader
    Private ReadOnly buf As Byte()
    Public Pos As Integer

    Public Sub New(buf As Byte())
        Me.buf = buf
    End Sub

    Public Function Bytes(n As Integer) As Byte()
        If n < 0 OrElse Pos + n > buf.Length Then Throw New InvalidDataException("truncated request")
        Dim b(n - 1) As Byte
        Buffer.BlockCopy(buf, Pos, b, 0, n)
        Pos += n
        Return b
    End Function

    Public Function U8() As Integer
        Return Bytes(1)(0)
    End Function
    Public Function U16() As Integer
        Return BitConverter.ToUInt16(Bytes(2), 0)
    End Function
    Public Function I32() As Integer
        Return BitConverter.ToInt32(Bytes(4), 0)
    End Function
    Public Function UInt(n As Integer) As Long   ' unsigned little-endian integer of n bytes
        Dim b = Bytes(n), v As Long = 0
        For i = n - 1 To 0 Step -1 : v = (v << 8) Or b(i) : Next
        Return v
    End Function
    Public Function Ucs(chars As Integer) As String
        Return Encoding.Unicode.GetString(Bytes(chars * 2))
    End Function

    ''' <summary>ALL_HEADERS: the first DWORD is the total length of the headers.</summary>
    Public Sub SkipAllHeaders()
        If buf.Length >= 4 Then
            Dim total = BitConverter.ToInt32(buf, 0)
            If total >= 4 AndAlso total <= buf.Length Then Pos = total
        End If
    End Sub

    ''' <summary>A PLP value: 8-byte total length (all ones = NULL), then chunks up to a zero length.</summary>
    Private Function Plp() As Byte()
        If BitConverter.ToUInt64(Bytes(8), 0) = ULong.MaxValue Then Return Nothing
        Dim ms As New MemoryStream()
        Do
            Dim n = I32()
            If n = 0 Then Return ms.ToArray()
            ms.Write(Bytes(n), 0, n)
        Loop
    End Function

    ''' <summary>One RPC parameter value: TYPE_INFO then the value. NULL comes back as Nothing.</summary>
    Public Function ReadValue() As Object
        Dim type = U8()
        Select Case type
            Case &H26, &H68, &H6D, &H6F                                 ' INTN BITN FLTN DATETIMN
                U8()
                Dim n = U8()
                If n = 0 Then Return Nothing
                Select Case type
                    Case &H26
                        Select Case n
                            Case 1 : Return U8()
                            Case 2 : Return CInt(BitConverter.ToInt16(Bytes(2), 0))
                            Case 4 : Return I32()
                            Case Else : Return BitConverter.ToInt64(Bytes(8), 0)
                        End Select
                    Case &H68 : Return U8() <> 0
                    Case &H6D : Return If(n = 4, CDbl(BitConverter.ToSingle(Bytes(4), 0)), BitConverter.ToDouble(Bytes(8), 0))
                    Case Else : Return New Date(1900, 1, 1).AddDays(I32()).AddMilliseconds(Math.Round(UInt(4) * 10 / 3.0))
                End Select
            Case &H6A, &H6C                                             ' DECIMALN NUMERICN
                U8() : U8()
                Dim scale = U8(), n = U8()
                If n = 0 Then Return Nothing
                Dim negative = U8() = 0
                Dim mag(15) As Byte
                Array.Copy(Bytes(n - 1), mag, n - 1)
                Return New Decimal(BitConverter.ToInt32(mag, 0), BitConverter.ToInt32(mag, 4), BitConverter.ToInt32(mag, 8), negative, CByte(scale))
            Case &HA5, &HE7, &HEF                                       ' BIGVARBINARY, NVARCHAR, NCHAR
                Dim maxLen = U16()
                If type <> &HA5 Then Bytes(5)                           ' collation
                Dim data As Byte()
                If maxLen = &HFFFF Then
                    data = Plp()
                Else
                    Dim n = U16()
                    data = If(n = &HFFFF, Nothing, Bytes(n))
                End If
                If data Is Nothing OrElse type = &HA5 Then Return data
                Return Encoding.Unicode.GetString(data)
            Case Else
                Throw New NotSupportedException("parameter type 0x" & type.ToString("X2"))
        End Select
    End Function
End Class
