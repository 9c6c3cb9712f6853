' Part of the stand-in for Active Directory and ADSI: the link to the LDAP server (slapd) that serves the
' directory in its place, through Novell.Directory.Ldap. The server comes from the environment variable
' LDAP_SERVER (host:port), localhost:389 when it is unset; the bind is anonymous, as the program passes no
' credentials.
Friend Module LdapServer
    Private _server As String
    Private _conn As LdapConnection

    ''' <summary>Runs work on a connection to the server. The connection stays open for the next call, as
    ''' Disconnect aborts the connection's reader thread, which now and then brings Mono down.</summary>
    Function Run(Of T)(ByVal work As Func(Of LdapConnection, T)) As T
        Dim server As String = If(Environment.GetEnvironmentVariable("LDAP_SERVER"), "localhost:389")
        If _conn Is Nothing OrElse server <> _server OrElse Not _conn.Connected Then
            Dim parts() As String = server.Split(":"c)
            _conn = New LdapConnection()
            _conn.Connect(parts(0), If(parts.Length > 1, CInt(parts(1)), 389))
            _conn.Bind(3, "", "")
            _server = server
        End If
        Return work(_conn)
    End Function

    Function Search(ByVal baseDn As String, ByVal scope As Integer, ByVal filter As String, ByVal attrs() As String) As List(Of LdapEntry)
        Return Run(Function(conn)
                       Dim found As New List(Of LdapEntry)
                       Dim results As LdapSearchResults = conn.Search(baseDn, scope, filter, attrs, False)
                       While results.hasMore()
                           found.Add(results.next())
                       End While
                       Return found
                   End Function)
    End Function

    ''' <summary>The first naming context of the server, as the RootDSE's defaultNamingContext gives it in AD.</summary>
    Function NamingContext() As String
        Return AdDn(Run(Function(conn) conn.Read("", New String() {"namingContexts"})).getAttribute("namingContexts").StringValue)
    End Function

    ''' <summary>The DN of an ADSI path: "LDAP://CN=x,DC=y" and "LDAP://host:389/CN=x,DC=y" give "CN=x,DC=y".</summary>
    Function DnOf(ByVal path As String) As String
        If path.StartsWith("LDAP://", StringComparison.OrdinalIgnoreCase) Then path = path.Substring(7)
        Dim slash As Integer = path.IndexOf("/"c)
        If slash >= 0 AndAlso (path.IndexOf("="c) < 0 OrElse slash < path.IndexOf("="c)) Then path = path.Substring(slash + 1)
        Return path
    End Function

    ''' <summary>slapd gives attribute types in lower case (cn=, ou=, dc=); AD gives them in capitals (CN=, OU=, DC=).</summary>
    Function AdDn(ByVal dn As String) As String
        Return Regex.Replace(dn, "(^|(?<!\\),)\s*([A-Za-z][A-Za-z0-9-]*)=", Function(m) m.Groups(1).Value & m.Groups(2).Value.ToUpperInvariant() & "=")
    End Function

    ''' <summary>The position of the comma that ends the first RDN of a DN, or -1.</summary>
    Function FirstComma(ByVal dn As String) As Integer
        Dim m As Match = Regex.Match(dn, "(?<!\\),")
        Return If(m.Success, m.Index, -1)
    End Function

End Module
