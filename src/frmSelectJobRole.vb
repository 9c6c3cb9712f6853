Public Class frmSelectJobRole
    ''' <summary>
    ''' Lists the job role groups, those whose cn holds "-JR-" as the Create Job Role wizard names them, in name order.
    ''' </summary>
    Private Sub frmSelectJobRole_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objRoot = GetObject("LDAP://RootDSE")
        Using srSearch As New DirectorySearcher(ATGM.GetDEnt(objRoot.Get("defaultNamingContext").ToString))
            srSearch.Filter = "(&(objectClass=group)(cn=*-JR-*))"
            srSearch.Sort.Direction = SortDirection.Ascending
            srSearch.Sort.PropertyName = "cn"
            For Each srResult As SearchResult In srSearch.FindAll
                lbJobRoles.Items.Add(srResult.Properties("cn")(0))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Searches the double-clicked job role in the main window.
    ''' </summary>
    Private Sub lbJobRoles_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbJobRoles.DoubleClick
        If lbJobRoles.SelectedItem Is Nothing Then Exit Sub
        ATGM.tbGroupName.Text = lbJobRoles.SelectedItem.ToString
        ATGM.btnSearch_Click(sender, e)
        Close()
    End Sub
End Class
