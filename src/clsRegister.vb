''' <summary>
''' Builds and reads registration keys from a company name, a demo or full flag and an expiry date.
''' GetRegKey turns the name into its character codes as decimal digits, mixes eight of those digits
''' with the flag, the scrambled date digits and a two-digit checksum into an 18-digit string, and
''' compresses it with EncryptCH. GetComdECRYPT reverses this with DecryptCH and GetDigitDecrypt.
''' GetComKey builds the same name digits without flag or date.
''' </summary>
Public Class clsRegister
    Public Shared Function GetRegKey(ByVal ComName As String, ByVal Demo As Boolean, ByVal ExpDate As Date) As String
        Try
            Dim rKey As String
            Dim sum As Integer
            Dim h As Char
            Dim rstr As String
            Dim dd, y, m As String

            ' The name's codes must give at least ten digits. For "AB", rstr is "6566", so
            ' Substring(8, 1) throws and the Catch returns "". "ABCDE" gives "6566676869", which
            ' is enough.
            If ComName = "" Then Return ""
            sum = 0
            rstr = ""
            For Each h In ComName
                rstr = rstr & AscW(h).ToString
                sum = sum + AscW(h)
            Next
            dd = Right("00" & ExpDate.Day.ToString, 2)
            m = Right("00" & ExpDate.Month, 2)
            y = Right(ExpDate.Year, 2)
            ' The layout is name digits at 0-1 and 4-5, the flag code at 2-3 (68 for D, 70 for F),
            ' the first day, month and year digits at 6-8, name digits at 9-10, the second date
            ' digits at 11-13, then name digits and the last two digits of the sum at 14-17.
            ' GetComdECRYPT reads these same offsets.
            ComName = rstr.Substring(8, 1) + rstr.Substring(9, 1) + AscW(IIf(Demo, "D", "F")).ToString + rstr.Substring(6, 1) + rstr.Substring(7, 1) + GetDigitEncrypt(dd.Substring(0, 1)) + GetDigitEncrypt(m.Substring(0, 1)) + GetDigitEncrypt(y.Substring(0, 1)) + rstr.Substring(4, 1) + rstr.Substring(5, 1) + GetDigitEncrypt(dd.Substring(1, 1)) + GetDigitEncrypt(m.Substring(1, 1)) + GetDigitEncrypt(y.Substring(1, 1)) + rstr.Substring(2, 1) + rstr.Substring(3, 1) + Right("00" & sum.ToString, 2)
            rKey = EncryptCH(ComName)
            Return rKey
        Catch ex As Exception
        End Try
        Return ""
    End Function
    Public Shared Function EncryptCH(ByVal Key As String) As String
        Dim ch, ch2 As String
        Dim s As Char

        ch = ""
        ch2 = ""
        For Each s In Key
            ' Each pending digit plus the next one that makes a code from 65 to 90 becomes that
            ' capital letter. For "6870", 6 is kept, then "68" gives D, 7 is kept, then "70" gives
            ' F, so the result is "DF".
            If (CInt(ch & s) >= 65 And CInt(ch & s) <= 90) Then
                ch2 = ch2 & (ChrW(CInt(ch & s)))
                ch = ""
            Else
                If ch <> "" Then
                    ch2 = ch2 & ch
                End If
                ch = s
            End If
        Next
        ' Flushes a last digit that did not pair into a letter.
        ch2 = ch2 & ch
        Return ch2
    End Function

    Public Shared Function DecryptCH(ByVal Key As String) As String
        Dim ch2 As String
        Dim s As Char

        ch2 = ""
        For Each s In Key
            ' Digits stay as they are, and each letter becomes its two-digit code again, which
            ' undoes EncryptCH.
            If IsNumeric(s) Then
                ch2 = ch2 & s
            Else
                ch2 = ch2 & CStr(AscW(s))
            End If
        Next
        Return ch2
    End Function

    Public Shared Sub GetComdECRYPT(ByRef ComName As String, ByRef Demo As Boolean, ByRef ExpDate As Date)
        Try
            Dim crStr As String
            Dim dstr As String

            crStr = DecryptCH(ComName)
            ' ComName is overwritten before the date is parsed, so if a later step throws, the
            ' caller still gets the new name while Demo or ExpDate may be left unchanged.
            ComName = crStr.Substring(0, 2) + crStr.Substring(4, 2) + crStr.Substring(9, 2) + crStr.Substring(14, 4)
            Demo = IIf(ChrW(CInt(crStr.Substring(2, 2))).ToString = "D", True, False)

            ' Builds text such as "05-March-2026" for CDate, and the century is always taken as
            ' 20.
            dstr = GetDigitDecrypt(crStr.Substring(6, 1)) + GetDigitDecrypt(crStr.Substring(11, 1)) + "-" + MonthName(CInt(GetDigitDecrypt(crStr.Substring(7, 1)) + GetDigitDecrypt(crStr.Substring(12, 1))), False) + "-20" + GetDigitDecrypt(crStr.Substring(8, 1)) + GetDigitDecrypt(crStr.Substring(13, 1))
            ExpDate = CDate(dstr)
        Catch ex As Exception

        End Try
    End Sub

    Public Shared Function GetComKey(ByVal ComName As String) As String
        Try
            Dim rKey As String
            Dim sum As Integer
            Dim h As Char
            Dim rstr As String
            If ComName = "" Then Return ""
            sum = 0
            rstr = ""
            For Each h In ComName
                rstr = rstr & AscW(h).ToString
                sum = sum + AscW(h)
            Next
            ' Same name digits as in GetRegKey without the flag and date, giving ten digits that
            ' are not passed through EncryptCH.
            ComName = rstr.Substring(8, 1) + rstr.Substring(9, 1) + rstr.Substring(6, 1) + rstr.Substring(7, 1) + rstr.Substring(4, 1) + rstr.Substring(5, 1) + rstr.Substring(2, 1) + rstr.Substring(3, 1) + Right("00" & sum.ToString, 2)
            rKey = ComName
            Return rKey

        Catch ex As Exception
        End Try
        Return ""
    End Function

    Private Shared Function GetDigitEncrypt(ByVal Ch As String) As String
        ' Swaps each digit for another one, for example 1 becomes 3. GetDigitDecrypt holds the
        ' exact inverse, so 3 becomes 1 again.
        Select Case Ch
            Case 1
                Return CStr(3)
            Case 2
                Return CStr(9)
            Case 3
                Return CStr(0)
            Case 4
                Return CStr(6)
            Case 5
                Return CStr(7)
            Case 6
                Return CStr(4)
            Case 7
                Return CStr(5)
            Case 8
                Return CStr(1)
            Case 9
                Return CStr(8)
            Case 0
                Return CStr(2)
        End Select
        Return CStr(0)
    End Function

    Private Shared Function GetDigitDecrypt(ByVal Ch As String) As String
        Select Case Ch
            Case 3
                Return CStr(1)
            Case 9
                Return CStr(2)
            Case 0
                Return CStr(3)
            Case 6
                Return CStr(4)
            Case 7
                Return CStr(5)
            Case 4
                Return CStr(6)
            Case 5
                Return CStr(7)
            Case 1
                Return CStr(8)
            Case 8
                Return CStr(9)
            Case 2
                Return CStr(0)
        End Select
        Return CStr(0)
    End Function
End Class
