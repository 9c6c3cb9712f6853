Public Class frmMembersOf
    ''' <summary>
    ''' Lists the direct members of the group double-clicked in ATGM, found by its cn under ATGM.strDomain.
    ''' </summary>
    Private Sub frmMembersOf_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Member(s) of " & ATGM.strGName
        Using srSearch As New DirectorySearcher(ATGM.GetDEnt(ATGM.strDomain))
            srSearch.Filter = "(&(objectClass=group)(cn=" & ATGM.EscapeLdapFilter(ATGM.strGName) & "))"
            For Each M As Object In srSearch.FindOne.GetDirectoryEntry.Invoke("Members")
                Dim deMember As New DirectoryEntry(M)
                Dim item As ListViewItem = lvMembersOf.Items.Add(deMember.Name.Remove(0, 3))
                item.SubItems.Add(ATGM.GetADProperty(deMember, "description"))
            Next
        End Using
    End Sub
End Class
