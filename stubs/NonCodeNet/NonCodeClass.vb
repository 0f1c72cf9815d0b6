' Stand-in for the NonCodeNet character-code library, which no registry serves: it holds only
' the members that RalnoNix's TextGrep calls. Detection is this file's own small code;
' conversion hands on to System.Text.Encoding (under Mono, I18N.CJK serves the Japanese code pages).
Imports System.Text
Imports System.Text.RegularExpressions

Public Class NonCodeClass

    Private Shared ReadOnly SJIS As Encoding = Encoding.GetEncoding(932)
    Private Shared ReadOnly JIS As Encoding = Encoding.GetEncoding(50220)
    Private Shared ReadOnly EUC As Encoding = Encoding.GetEncoding(51932)
    Private Shared ReadOnly UTF8 As New UTF8Encoding(False)

    ''' <summary>
    ''' Names the character code of the bytes: SJIS, JIS, EUC, UNICODE, UTF7, UTF8, ASCII or BIN.
    ''' The Boolean is taken and left unused.
    ''' </summary>
    Public Function GetCodeName(bytes() As Byte, flag As Boolean) As String
        Dim n As Integer = bytes.Length
        If HasUtf8Bom(bytes) Then Return "UTF8"
        If n >= 2 AndAlso bytes(0) = &HFF AndAlso bytes(1) = &HFE Then Return "UNICODE"

        Dim hasNul As Boolean = False
        Dim nulAtEven As Boolean = False
        Dim high As Boolean = False
        Dim escape As Boolean = False
        For i As Integer = 0 To n - 1
            Dim b As Byte = bytes(i)
            If b = 0 Then
                hasNul = True
                If i Mod 2 = 0 Then nulAtEven = True
            ElseIf b >= &H80 Then
                high = True
            ElseIf b = &H1B AndAlso i + 2 < n Then
                Dim b1 As Byte = bytes(i + 1), b2 As Byte = bytes(i + 2)
                If (b1 = &H24 AndAlso (b2 = &H42 OrElse b2 = &H40)) OrElse (b1 = &H28 AndAlso (b2 = &H42 OrElse b2 = &H4A)) Then escape = True
            End If
        Next

        ' UTF-16LE text of the ASCII range has its NUL bytes at odd offsets.
        If hasNul Then Return If(n Mod 2 = 0 AndAlso Not nulAtEven, "UNICODE", "BIN")
        If escape Then Return "JIS"
        If Not high Then
            ' Only a +... run that decodes to characters beyond ASCII makes 7-bit text UTF-7.
            For Each m As Match In Regex.Matches(Encoding.ASCII.GetString(bytes), "\+[A-Za-z0-9+/]+")
                If Encoding.UTF7.GetString(Encoding.ASCII.GetBytes(m.Value & "-")).Any(Function(c) AscW(c) > &H7F) Then Return "UTF7"
            Next
            Return "ASCII"
        End If
        Try
            Call New UTF8Encoding(False, True).GetString(bytes)
            Return "UTF8"
        Catch ex As DecoderFallbackException
        End Try
        If FitsEUC(bytes) Then Return "EUC"
        If FitsSJIS(bytes) Then Return "SJIS"
        Return "BIN"
    End Function

    Private Shared Function HasUtf8Bom(bytes() As Byte) As Boolean
        Return bytes.Length >= 3 AndAlso bytes(0) = &HEF AndAlso bytes(1) = &HBB AndAlso bytes(2) = &HBF
    End Function

    ' EUC-JP: A1-FE pairs, 8E with a half-width kana byte, 8F with an A1-FE pair.
    Private Shared Function FitsEUC(bytes() As Byte) As Boolean
        Dim i As Integer = 0
        Do While i < bytes.Length
            Dim b As Byte = bytes(i)
            Dim size As Integer = 1
            If b = &H8E Then
                size = 2
                If i + 1 >= bytes.Length OrElse bytes(i + 1) < &HA1 OrElse bytes(i + 1) > &HDF Then Return False
            ElseIf b = &H8F OrElse (b >= &HA1 AndAlso b <= &HFE) Then
                size = If(b = &H8F, 3, 2)
                If i + size > bytes.Length Then Return False
                For j As Integer = i + 1 To i + size - 1
                    If bytes(j) < &HA1 OrElse bytes(j) = &HFF Then Return False
                Next
            ElseIf b >= &H80 Then
                Return False
            End If
            i += size
        Loop
        Return True
    End Function

    ' Shift JIS: 81-9F and E0-FC lead bytes with a 40-7E or 80-FC trail byte; A1-DF half-width kana.
    Private Shared Function FitsSJIS(bytes() As Byte) As Boolean
        Dim i As Integer = 0
        Do While i < bytes.Length
            Dim b As Byte = bytes(i)
            If (b >= &H81 AndAlso b <= &H9F) OrElse (b >= &HE0 AndAlso b <= &HFC) Then
                If i + 1 >= bytes.Length Then Return False
                Dim t As Byte = bytes(i + 1)
                If t < &H40 OrElse t = &H7F OrElse t > &HFC Then Return False
                i += 2
            ElseIf b >= &H80 AndAlso (b < &HA1 OrElse b > &HDF) Then
                Return False
            Else
                i += 1
            End If
        Loop
        Return True
    End Function

    Public Function SJIS_To_VbUnicode(bytes() As Byte) As String
        Return SJIS.GetString(bytes)
    End Function

    Public Function JIS_To_VbUnicode(bytes() As Byte) As String
        Return JIS.GetString(bytes)
    End Function

    Public Function EUC_To_VbUnicode(bytes() As Byte) As String
        Return EUC.GetString(bytes)
    End Function

    ''' <summary>A leading FF FE stays in the text as U+FEFF.</summary>
    Public Function UNICODE_To_VbUnicode(bytes() As Byte) As String
        Return Encoding.Unicode.GetString(bytes)
    End Function

    Public Function UTF7_To_VbUnicode(bytes() As Byte) As String
        Return Encoding.UTF7.GetString(bytes)
    End Function

    ''' <summary>A leading EF BB BF is dropped.</summary>
    Public Function UTF8_To_VbUnicode(bytes() As Byte) As String
        If HasUtf8Bom(bytes) Then
            Return UTF8.GetString(bytes, 3, bytes.Length - 3)
        End If
        Return UTF8.GetString(bytes)
    End Function

    Public Function VbUnicode_To_SJIS(text As String) As Byte()
        Return SJIS.GetBytes(text)
    End Function

    Public Function VbUnicode_To_JIS(text As String) As Byte()
        Return JIS.GetBytes(text)
    End Function

    Public Function VbUnicode_To_EUC(text As String) As Byte()
        Return EUC.GetBytes(text)
    End Function

    ''' <summary>A U+FEFF kept in the text writes the mark; the Boolean is taken and left unused.</summary>
    Public Function VbUnicode_To_UNICODE(text As String, flag As Boolean) As Byte()
        Return Encoding.Unicode.GetBytes(text)
    End Function

    Public Function VbUnicode_To_UTF7(text As String) As Byte()
        Return Encoding.UTF7.GetBytes(text)
    End Function

    ''' <summary>bom writes EF BB BF first.</summary>
    Public Function VbUnicode_To_UTF8(text As String, bom As Boolean) As Byte()
        If bom Then Return Encoding.UTF8.GetPreamble().Concat(UTF8.GetBytes(text)).ToArray()
        Return UTF8.GetBytes(text)
    End Function

End Class
