' Stand-in for ADSI, the COM layer over Active Directory that can't be had here: VB's GetObject("LDAP://...")
' and the objects it gives, and the ActiveDs type library's group type flags. Only what the program calls;
' it reads the directory through slapd (LdapServer.vb).

''' <summary>Shadows Microsoft.VisualBasic's GetObject for the program's LDAP paths, which need COM there.</summary>
Public Module AdsiGetObject
    Public Function GetObject(ByVal PathName As String) As Object
        Return New AdsObject(PathName)
    End Function
End Module

''' <summary>The ADSI object of a directory entry, or of the RootDSE.</summary>
Public Class AdsObject
    Public ReadOnly Property Path As String

    Public Sub New(ByVal path As String)
        Me.Path = path
    End Sub

    ''' <summary>On the RootDSE, "defaultNamingContext" gives the naming context.</summary>
    Public Function [Get](ByVal name As String) As Object
        If DnOf(Path).Equals("RootDSE", StringComparison.OrdinalIgnoreCase) AndAlso name.Equals("defaultNamingContext", StringComparison.OrdinalIgnoreCase) Then Return NamingContext()
        Return New DirectoryServices.DirectoryEntry(Path).Properties(name).Value
    End Function

    ''' <summary>The group's direct members, one ADSI object each.</summary>
    Public ReadOnly Property Members As AdsMembers
        Get
            Dim found As New List(Of AdsObject)
            For Each dn As String In New DirectoryServices.DirectoryEntry(Path).Properties("member")
                found.Add(New AdsObject("LDAP://" & dn))
            Next
            Return New AdsMembers(found)
        End Get
    End Property
End Class

Public Class AdsMembers
    Implements IEnumerable
    Private ReadOnly _members As List(Of AdsObject)

    Friend Sub New(ByVal members As List(Of AdsObject))
        _members = members
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return _members.Count
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return _members.GetEnumerator()
    End Function
End Class

Namespace ActiveDs
    Public Enum ADS_GROUP_TYPE_ENUM
        ADS_GROUP_TYPE_UNIVERSAL_GROUP = 8
        ADS_GROUP_TYPE_SECURITY_ENABLED = &H80000000
    End Enum
End Namespace
