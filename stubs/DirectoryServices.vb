' Stand-in for System.DirectoryServices over ADSI and Active Directory, which can't be had here (Mono's own
' DirectoryEntry can't Invoke or wrap an ADSI object). It keeps only the members that the program calls and
' reads and writes the directory through slapd (LdapServer.vb), handing out DNs as AD writes them.
Namespace System.DirectoryServices

    Public Enum SortDirection
        Ascending = 0
        Descending = 1
    End Enum

    Public Class SortOption
        Public Property PropertyName As String
        Public Property Direction As SortDirection
    End Class

    ''' <summary>The values of one property: Value is Nothing when there are none, the value when there is one,
    ''' an Object() when there are several.</summary>
    Public Class PropertyValueCollection
        Inherits List(Of Object)

        Public Property Value As Object
            Get
                If Count = 0 Then Return Nothing
                If Count = 1 Then Return Me(0)
                Return ToArray()
            End Get
            Set(ByVal value As Object)
                Clear()
                If value IsNot Nothing Then Add(value)
            End Set
        End Property
    End Class

    ''' <summary>Properties by name in any case; a missing one is an empty collection.</summary>
    Public Class PropertyCollection
        Private ReadOnly _values As New Dictionary(Of String, PropertyValueCollection)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(ByVal entry As LdapEntry)
            If entry Is Nothing Then Return
            For Each attr As LdapAttribute In entry.getAttributeSet()
                Dim dnValued As Boolean = attr.Name.Equals("member", StringComparison.OrdinalIgnoreCase) OrElse attr.Name.Equals("memberOf", StringComparison.OrdinalIgnoreCase)
                For Each v As String In attr.StringValueArray
                    Item(attr.Name).Add(If(dnValued, AdDn(v), v))
                Next
            Next
        End Sub

        Default Public ReadOnly Property Item(ByVal propertyName As String) As PropertyValueCollection
            Get
                If Not _values.ContainsKey(propertyName) Then _values(propertyName) = New PropertyValueCollection()
                Return _values(propertyName)
            End Get
        End Property

        Friend ReadOnly Property Values As Dictionary(Of String, PropertyValueCollection)
            Get
                Return _values
            End Get
        End Property
    End Class

    Public Class DirectoryEntries
        Private ReadOnly _parent As DirectoryEntry

        Friend Sub New(ByVal parent As DirectoryEntry)
            _parent = parent
        End Sub

        ''' <summary>A new entry under the parent, written to the directory by its CommitChanges.</summary>
        Public Function Add(ByVal name As String, ByVal schemaClassName As String) As DirectoryEntry
            Dim entry As New DirectoryEntry("LDAP://" & name & "," & _parent.Dn)
            entry.NewClass = schemaClassName
            Return entry
        End Function
    End Class

    Public Class DirectoryEntry
        Implements IDisposable

        Private _path As String = ""
        Private _properties As PropertyCollection
        Friend NewClass As String

        Public Sub New()
        End Sub

        Public Sub New(ByVal path As String)
            Me.Path = path
        End Sub

        ''' <summary>Wraps an ADSI object, such as one that Invoke("Members") gives.</summary>
        Public Sub New(ByVal adsObject As Object)
            Me.Path = CType(adsObject, AdsObject).Path
        End Sub

        Public Property Path As String
            Get
                Return _path
            End Get
            Set(ByVal value As String)
                _path = value
                _properties = Nothing
            End Set
        End Property

        Friend ReadOnly Property Dn As String
            Get
                Return DnOf(_path)
            End Get
        End Property

        ''' <summary>The relative name, e.g. "CN=Ann Lee".</summary>
        Public ReadOnly Property Name As String
            Get
                Dim comma As Integer = FirstComma(Dn)
                Return AdDn(If(comma < 0, Dn, Dn.Substring(0, comma)))
            End Get
        End Property

        Public ReadOnly Property Parent As DirectoryEntry
            Get
                Return New DirectoryEntry("LDAP://" & AdDn(Dn.Substring(FirstComma(Dn) + 1)))
            End Get
        End Property

        ''' <summary>Read from the directory when first asked for, with memberOf as AD gives it.</summary>
        Public ReadOnly Property Properties As PropertyCollection
            Get
                If _properties Is Nothing Then
                    _properties = New PropertyCollection(If(NewClass Is Nothing, Run(Function(conn) conn.Read(Dn, New String() {"*", "memberOf"})), Nothing))
                End If
                Return _properties
            End Get
        End Property

        Public ReadOnly Property Children As DirectoryEntries
            Get
                Return New DirectoryEntries(Me)
            End Get
        End Property

        ''' <summary>Adds an entry made by Children.Add: objectClass top and its class, cn from its relative name,
        ''' objectCategory from its class as AD sets it, and the properties set on it (enum values as their number).</summary>
        Public Sub CommitChanges()
            If NewClass Is Nothing Then Return
            Dim attrs As New LdapAttributeSet()
            attrs.Add(New LdapAttribute("objectClass", New String() {"top", NewClass.ToLowerInvariant()}))
            attrs.Add(New LdapAttribute("cn", Name.Substring(Name.IndexOf("="c) + 1)))
            attrs.Add(New LdapAttribute("objectCategory", NewClass.ToLowerInvariant()))
            For Each prop In Properties.Values
                If prop.Value.Count = 0 Then Continue For
                Dim texts As New List(Of String)
                For Each v As Object In prop.Value
                    texts.Add(If(TypeOf v Is [Enum], Convert.ToInt64(v).ToString(), v.ToString()))
                Next
                attrs.Add(New LdapAttribute(prop.Key, texts.ToArray()))
            Next
            Run(Function(conn)
                    conn.Add(New LdapEntry(Dn, attrs))
                    Return True
                End Function)
            NewClass = Nothing
            _properties = Nothing
        End Sub

        ''' <summary>Renames the entry to newName under newParent.</summary>
        Public Sub MoveTo(ByVal newParent As DirectoryEntry, ByVal newName As String)
            Run(Function(conn)
                    conn.Rename(Dn, newName, newParent.Dn, True)
                    Return True
                End Function)
            Path = "LDAP://" & newName & "," & newParent.Dn
        End Sub

        ''' <summary>The ADSI group methods: "Members" gives the members as ADSI objects; "Add" and "Remove" change
        ''' the group's member attribute. Failures come as .NET gives them, a TargetInvocationException around a
        ''' COMException with AD's text.</summary>
        Public Function Invoke(ByVal methodName As String, ByVal ParamArray args() As Object) As Object
            Select Case methodName.ToLowerInvariant()
                Case "members"
                    Return New AdsObject(Path).Members
                Case "add", "remove"
                    Try
                        Dim change As New LdapModification(If(methodName.ToLowerInvariant() = "add", LdapModification.ADD, LdapModification.DELETE), New LdapAttribute("member", DnOf(CStr(args(0)))))
                        Return Run(Function(conn)
                                       conn.Modify(Dn, change)
                                       Return CObj(Nothing)
                                   End Function)
                    Catch ex As LdapException
                        Dim text As String = ex.Message
                        Select Case ex.ResultCode
                            Case LdapException.ATTRIBUTE_OR_VALUE_EXISTS
                                text = "The object already exists."
                            Case LdapException.NO_SUCH_ATTRIBUTE
                                text = "The server is unwilling to process the request."
                            Case LdapException.INSUFFICIENT_ACCESS_RIGHTS
                                text = "Access is denied."
                        End Select
                        Throw New TargetInvocationException(New COMException(text))
                    End Try
            End Select
            Throw New TargetInvocationException(New COMException("Unknown name."))
        End Function

        Public Sub Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class SearchResult
        Private ReadOnly _entry As LdapEntry

        Friend Sub New(ByVal entry As LdapEntry)
            _entry = entry
        End Sub

        Public ReadOnly Property Path As String
            Get
                Return "LDAP://" & AdDn(_entry.DN)
            End Get
        End Property

        Public ReadOnly Property Properties As PropertyCollection
            Get
                Return New PropertyCollection(_entry)
            End Get
        End Property

        Public Function GetDirectoryEntry() As DirectoryEntry
            Return New DirectoryEntry(Path)
        End Function
    End Class

    Public Class SearchResultCollection
        Inherits List(Of SearchResult)
    End Class

    Public Class DirectorySearcher
        Implements IDisposable

        Public Property SearchRoot As DirectoryEntry
        Public Property Filter As String = "(objectClass=*)"
        Public ReadOnly Property PropertiesToLoad As New Collections.Specialized.StringCollection()
        Public ReadOnly Property Sort As New SortOption()

        Public Sub New()
        End Sub

        Public Sub New(ByVal searchRoot As DirectoryEntry)
            Me.SearchRoot = searchRoot
        End Sub

        ''' <summary>The entries of the subtree under SearchRoot that match Filter, in sort order.</summary>
        Public Function FindAll() As SearchResultCollection
            Dim attrs As New List(Of String) From {"*", "memberOf"}
            If PropertiesToLoad.Count > 0 Then
                attrs = PropertiesToLoad.Cast(Of String)().ToList()
                If Sort.PropertyName IsNot Nothing Then attrs.Add(Sort.PropertyName)
            End If
            Dim found As IEnumerable(Of LdapEntry) = Search(If(SearchRoot Is Nothing, NamingContext(), SearchRoot.Dn), LdapConnection.SCOPE_SUB, Filter, attrs.ToArray())
            If Sort.PropertyName IsNot Nothing Then
                Dim key = Function(e As LdapEntry) If(e.getAttribute(Sort.PropertyName)?.StringValue, "")
                found = If(Sort.Direction = SortDirection.Descending, found.OrderByDescending(key, StringComparer.OrdinalIgnoreCase), found.OrderBy(key, StringComparer.OrdinalIgnoreCase))
            End If
            Dim results As New SearchResultCollection()
            results.AddRange(found.Select(Function(e) New SearchResult(e)))
            Return results
        End Function

        ''' <summary>The first of FindAll, or Nothing.</summary>
        Public Function FindOne() As SearchResult
            Return FindAll().FirstOrDefault()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
