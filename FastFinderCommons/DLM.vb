''' <summary>
''' Datenbankzugriff (SQL Server, Datenbank DLM_SE): Verbindung, Befehle mit Parametern und die
''' Beschreibung der Tabellen (DLM.Tables.vb) und Feldnummern (DLM.Enums.vb).
''' </summary>
Public Class DLM

    ''' <summary>SQL-Server-Instanz, z.B. SRV\INST oder 127.0.0.1,14330.</summary>
    Public Property ServerName As String
    ''' <summary>Anmeldename DOMAIN\name.</summary>
    Public Property LoginName As String
    ''' <summary>Reiner Kontoname, wird in Datensätze geschrieben.</summary>
    Public Property UserName As String

    Private _con As SqlConnection
    Private ReadOnly _params As New List(Of SqlParameter)

    Public Sub New()
        ServerName = Configuration.GetServernameFromRegistry()
        UserName = Environment.UserName
        LoginName = Environment.UserDomainName & "\" & UserName
    End Sub

    ''' <summary>Zeitpunkt der letzten Änderung an der Datenbank (eine Zeile in tsDBStatus).</summary>
    Public WriteOnly Property DBRevision As Date
        Set(value As Date)
            SQLParam(tsDBStatus, "DBRevision", value)
            SQLExecute("UPDATE " & tsDBStatus.Name & " SET DBRevision = @DBRevision", 1, "DLM_SE", Nothing)
        End Set
    End Property

    ''' <summary>
    ''' Führt sql auf der Datenbank db aus, mit den bis dahin per SQLParam gesetzten Parametern.
    ''' mode 1: Anzahl betroffener Zeilen; 2: erster Wert oder Nothing; 3: offener SqlDataReader
    ''' (der Aufrufer schließt ihn); 6: Verbindung schließen. SqlExceptions gehen an den Aufrufer.
    ''' </summary>
    Public Function SQLExecute(sql As String, mode As Integer, db As String, x As Object) As Object
        Try
            If mode = 6 Then
                If _con IsNot Nothing Then _con.Close()
                _con = Nothing
                Return Nothing
            End If
            If _con Is Nothing OrElse _con.State <> ConnectionState.Open Then
                _con = New SqlConnection(String.Format("Data Source={0};Initial Catalog={1};User ID={2};Password=x;Encrypt=False;Integrated Security=False", ServerName, db, LoginName))
                _con.Open()
            End If
            Dim cmd As New SqlCommand(sql, _con)
            cmd.Parameters.AddRange(_params.ToArray())
            Select Case mode
                Case 1
                    Return cmd.ExecuteNonQuery()
                Case 2
                    Return cmd.ExecuteScalar()
                Case 3
                    Return cmd.ExecuteReader()
            End Select
            Throw New ArgumentException("mode " & mode)
        Finally
            _params.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Setzt den Parameter @column für den nächsten SQLExecute; der Typ kommt aus der Spalte von
    ''' table. Ein gleichnamiger Parameter wird ersetzt.
    ''' </summary>
    Public Sub SQLParam(table As TableSpec, column As String, value As Object)
        Dim name As String = "@" & column
        _params.RemoveAll(Function(p) String.Equals(p.ParameterName, name, StringComparison.OrdinalIgnoreCase))
        If value Is Nothing Then value = DBNull.Value
        If TypeOf value Is [Enum] Then value = Convert.ToInt32(value)
        Dim param As New SqlParameter(name, value)
        Dim field As FieldSpec = table.Fields.FirstOrDefault(Function(f) String.Equals(f.Name, column, StringComparison.OrdinalIgnoreCase))
        If field IsNot Nothing Then param.SqlDbType = field.SqlDBType
        _params.Add(param)
    End Sub

    ''' <summary>INSERT INTO t (Spalten) VALUES (@Spalten), ohne die AdditionalField-Spalten.</summary>
    Public Function CreateInsertCommandText(table As TableSpec) As String
        Dim cols As List(Of String) = table.Fields.Where(Function(f) Not TypeOf f Is AdditionalField).Select(Function(f) f.Name).ToList()
        Return String.Format("INSERT INTO {0} ({1}) VALUES (@{2})", table.Name, String.Join(", ", cols), String.Join(", @", cols))
    End Function

    ''' <summary>Prüfsumme eines Pfads (Groß-/Kleinschreibung und "/" oder "\" egal) als Hex-Text.</summary>
    Public Shared Function Checksum(pathAndName As String) As String
        Using md5 As System.Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create()
            Return BitConverter.ToString(md5.ComputeHash(System.Text.Encoding.UTF8.GetBytes(pathAndName.Replace("/"c, "\"c).ToLowerInvariant()))).Replace("-", "")
        End Using
    End Function

    ''' <summary>"x.asm!member" -> "x.asm"; andere Namen bleiben.</summary>
    Public Shared Function RemoveMemberName(name As String) As String
        Dim i As Integer = MemberSeparator(name)
        Return If(i < 0, name, name.Substring(0, i))
    End Function

    ''' <summary>"x.asm!member" -> "member"; sonst "".</summary>
    Public Shared Function GetMemberName(name As String) As String
        Dim i As Integer = MemberSeparator(name)
        Return If(i < 0, "", name.Substring(i + 1))
    End Function

    Private Shared Function MemberSeparator(name As String) As Integer
        Dim i As Integer = name.LastIndexOf("!"c)
        If i > 0 AndAlso name.Substring(0, i).EndsWith(".asm", StringComparison.OrdinalIgnoreCase) Then Return i
        Return -1
    End Function

End Class
