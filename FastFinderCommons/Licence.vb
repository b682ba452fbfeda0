Imports System.Security.Cryptography

''' <summary>
''' The licence: the file FastFinder.lic in the given folder, lines "key=value" (Kind, Users, Viewers,
''' SEVersion, ValidUntil yyyy-MM-dd) followed by "Signature=" and the maker's RSA signature
''' (SHA-256, PKCS#1 v1.5) over the UTF-8 text of the lines before it, joined with LF. Only the maker
''' holds the private key; this code holds the public key alone, so nothing else passes the check.
''' </summary>
Public Class Licence

    ''' <summary>
    ''' Kind reads the "Kind" value with Enum.TryParse ignoring case, so "professional" and also a
    ''' numeric text such as "2" parse; anything that fails to parse, and any invalid licence, gives
    ''' None.
    ''' </summary>
    Public Enum eKind
        None = 0
        [Single] = 1
        Professional = 2
    End Enum

    Public Const FileName As String = "FastFinder.lic"
    ''' <summary>
    ''' The modulus and the exponent are Base64 texts that the constructor imports as the RSA public
    ''' key; changing either makes every existing signature fail.
    ''' </summary>
    Private Const PublicModulus As String = "o1cPLW7Vi7N5MPIW8SxjUT2EiC5CdLmKipoi7bDQvPzIM9QyaU3njlRHLJw9ThgBLAOGqzKs9Xa2uArPlHD5Y50TbIYaQCRKjsFJ1CiIEcYWPyUW9p2oEfcLPErzLNcdsznkcdRRe5F+JZ7K/gmyTcP+9EHGQKF8CFFjsKVOGhz2MUM+LiNUo3w6HC9Fp5Qxw50yJ/LKhZHcC/LZXQIhuRJ1JInfnFk/YWgU7z/T6sxAQiPvzIV2Wkyss41F1l5qN20cTuzZur0oQQgvco4/MJIdqW7Uc/DZuWlH3XASsg5/zSlpuAZWbQ7gwtHXSnbo30m8E4Ra6mqINmPbO4/oLQ=="
    Private Const PublicExponent As String = "AQAB"

    ''' <summary>
    ''' Keys compare without regard to case, and a key repeated in the file keeps its last value;
    ''' the dictionary is emptied whenever verification fails, so every getter then sees "".
    ''' </summary>
    Private ReadOnly Values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    ''' <summary>
    ''' "" means no problem so far; otherwise a text beginning with "-", which VerifyLicence returns
    ''' unchanged and isInValid reports.
    ''' </summary>
    Private Problem As String = ""

    Public Sub New(ByVal folder As String)
        Try
            ' A folder of Nothing leaves the bare file name, which is looked up relative to the
            ' current directory.
            Dim path As String = IO.Path.Combine(If(folder, ""), FileName)
            If Not IO.File.Exists(path) Then
                Problem = "-" & New Configuration.TranslationClass().late(564, "Keine Lizenzdatei gefunden: ") & path
                Return
            End If
            Dim signed As New List(Of String)
            Dim signature As String = Nothing
            ' Only the lines before the first "Signature=" line are signed and parsed; anything
            ' after it is ignored. A line without "=", or one that starts with "=", is still
            ' signed but stores no value.
            For Each line As String In IO.File.ReadAllLines(path, Text.Encoding.UTF8)
                If line.StartsWith("Signature=", StringComparison.Ordinal) Then
                    signature = line.Substring(10).Trim
                    Exit For
                End If
                signed.Add(line)
                Dim p As Integer = line.IndexOf("="c)
                If p > 0 Then Values(line.Substring(0, p).Trim) = line.Substring(p + 1).Trim
            Next
            Using rsa As New RSACryptoServiceProvider
                rsa.ImportParameters(New RSAParameters With {.Modulus = Convert.FromBase64String(PublicModulus),
                                                             .Exponent = Convert.FromBase64String(PublicExponent)})
                ' ReadAllLines has already removed the line endings, so a file saved with CRLF or
                ' LF verifies the same; spaces inside a line, however, are part of the signed
                ' bytes.
                Dim data As Byte() = Text.Encoding.UTF8.GetBytes(String.Join(vbLf, signed))
                ' A missing signature line counts as invalid; a signature that is not valid Base64
                ' throws and ends up in the Catch below.
                If signature Is Nothing OrElse Not rsa.VerifyData(data, CryptoConfig.MapNameToOID("SHA256"), Convert.FromBase64String(signature)) Then
                    Values.Clear()
                    Problem = "-" & New Configuration.TranslationClass().late(565, "Die Lizenzdatei ist ungültig.")
                End If
            End Using
        Catch ex As Exception
            ' Any failure here, such as an unreadable file or bad Base64, makes the licence
            ' invalid with the exception's message as the problem text.
            Values.Clear()
            Problem = "-" & ex.Message
        End Try
        ' Expiry is checked only when everything else passed; a missing or unreadable ValidUntil
        ' gives Date.MaxValue and so never expires.
        If Problem.Length = 0 AndAlso ValidUntil < Date.Today Then
            Problem = "-" & New Configuration.TranslationClass().late(566, "Die Lizenz ist abgelaufen am ") & ValidUntil.ToShortDateString
        End If
    End Sub

    Private Function Value(ByVal key As String) As String
        Dim v As String = Nothing
        If Values.TryGetValue(key, v) Then Return v
        Return ""
    End Function

    Private ReadOnly Property ValidUntil As Date
        Get
            Dim d As Date
            ' The format is exact: a value such as "2030-1-5", with one-digit month and day, fails
            ' and counts as no end date.
            If Date.TryParseExact(Value("ValidUntil"), "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then Return d
            Return Date.MaxValue
        End Get
    End Property

    ''' <summary>"" nothing to report; a leading "-" no valid licence; other text the end of validity.</summary>
    Public Function VerifyLicence(ByVal seVersion As Integer) As String
        If Problem.Length > 0 Then Return Problem
        Dim maxVersion As Integer
        ' The version limit applies only to a positive integer: with SEVersion=110, seVersion 111
        ' is refused while 110 passes; a missing, non-numeric or zero value means no limit.
        If Integer.TryParse(Value("SEVersion"), maxVersion) AndAlso maxVersion > 0 AndAlso seVersion > maxVersion Then
            Return "-" & String.Format(New Configuration.TranslationClass().late(536, "Solid Edge {0} ist nicht lizenziert."), seVersion)
        End If
        ' Without an end date there is nothing to report; otherwise the end date is returned in
        ' the current culture's short format.
        If ValidUntil = Date.MaxValue Then Return ""
        Return ValidUntil.ToShortDateString
    End Function

    Public ReadOnly Property isInValid As Boolean
        Get
            Return Problem.Length > 0
        End Get
    End Property

    Public ReadOnly Property Kind As eKind
        Get
            Dim k As eKind
            If isInValid OrElse Not [Enum].TryParse(Value("Kind"), True, k) Then Return eKind.None
            Return k
        End Get
    End Property

    ''' <summary>Licensed users; 0 without a valid licence.</summary>
    Public ReadOnly Property AnzahlUser As Integer
        Get
            Return Count("Users")
        End Get
    End Property

    ''' <summary>Licensed viewers; 0 without a valid licence.</summary>
    Public ReadOnly Property AnzahlViewer As Integer
        Get
            Return Count("Viewers")
        End Get
    End Property

    Private Function Count(ByVal key As String) As Integer
        Dim n As Integer
        ' A key that is missing or not an integer gives 0 just as an invalid licence does.
        If isInValid OrElse Not Integer.TryParse(Value(key), n) Then Return 0
        Return n
    End Function

End Class
