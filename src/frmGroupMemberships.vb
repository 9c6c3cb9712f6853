' Lists the groups that one directory object belongs to, with each group's description, and lets
' the user sort that list by column. Loading the form calls Populate_Groups, which searches under
' ATGM.strUsersDN and takes the first match's memberOf values. It then opens each group entry
' through ATGM to read its description. Column clicks keep the current sort column in
' ATGM.sortColumn, so the toggle state is stored outside this form.
Imports System.DirectoryServices
Public Class frmGroupMemberships
    Public Sub Populate_Groups()
        Me.Text = "Group Membership(s) of " & ATGM.strName
        Dim strGroupName As String = Nothing
        Dim nGroupsIndex As Integer
        Dim strGroupPathAndcn As String
        Dim idxEnd As Integer
        Dim nGroups As Integer
        Using objChildEntAD As DirectoryEntry = ATGM.GetDEnt(ATGM.strUsersDN)
            Using objADSearch As New DirectorySearcher(objChildEntAD)
                ' The filter names no account, so FindOne returns the first person or group under
                ' strUsersDN in ascending cn order.
                objADSearch.Filter = "(|(objectCategory=person)(objectCategory=group))"
                objADSearch.PropertiesToLoad.Add("memberOf")
                objADSearch.Sort.Direction = SortDirection.Ascending
                objADSearch.Sort.PropertyName = "cn"
                Try
                    ' If nothing matches, FindOne returns Nothing, and reading Properties on it
                    ' raises the NullReferenceException handled in the Catch below.
                    Dim objSearchResult As SearchResult = objADSearch.FindOne()
                    nGroups = objSearchResult.Properties("memberOf").Count
                    Dim objDirEntGroup As DirectoryEntry
                    Dim idxStart As Integer
                    Dim strDescription As String = Nothing
                    For Each eachItem In lvGroupMemberships.Items
                        eachItem.Remove()
                    Next

                    If nGroups = 0 Then
                        MessageBox.Show(ATGM.strName & " isn't a member of any groups at this time.", "No groups listed", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ' Close does not leave the method; the loop below then runs zero times
                        ' because nGroups is 0.
                        Close()
                    End If
                    For nGroupsIndex = 0 To nGroups - 1
                        strGroupPathAndcn = objSearchResult.Properties("memberOf")(nGroupsIndex)
                        ' The name is the text between the first "=" and the first ",". For
                        ' "CN=Sales,OU=Groups,DC=x", idxStart is 2 and idxEnd is 8, so
                        ' Substring(3, 5) gives "Sales".
                        idxStart = strGroupPathAndcn.IndexOf("=", 1)
                        idxEnd = strGroupPathAndcn.IndexOf(",", 1)
                        If idxStart = -1 Then
                            ' Leaving here keeps the rows already added and skips every remaining
                            ' membership.
                            Exit Sub
                        End If
                        strGroupName = strGroupPathAndcn.Substring(idxStart + 1, idxEnd - idxStart - 1)
                        objDirEntGroup = ATGM.GetDEnt(strGroupPathAndcn)
                        strDescription = ATGM.GetADProperty(objDirEntGroup, "description")
                        ' Each group entry is disposed once its description is read, since the
                        ' Using blocks cover only the search root and searcher.
                        objDirEntGroup.Dispose()
                        Dim item As ListViewItem = lvGroupMemberships.Items.Add(strGroupName)
                        item.SubItems.Add(strDescription)
                    Next
                Catch ex As Exception
                    ' A missing search result is reported as having no groups instead of showing
                    ' the raw exception text.
                    If (ex.GetType() Is GetType(NullReferenceException)) Then
                        MessageBox.Show(ATGM.strName & " isn't a member of any groups at this time.", "No groups listed", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show(ex.Message, "No group Memberships.", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End Try
            End Using
        End Using
    End Sub
    Private Sub frmGroupMemberships_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Populate_Groups()
    End Sub

    ''' <summary>
    ''' Clicking a new column sorts it ascending. Clicking the same column again flips the
    ''' direction. A new comparer is then built from the column and the chosen order.
    ''' </summary>
    Private Sub lvGroupMemberships_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvGroupMemberships.ColumnClick
        ' Determine whether the column is the same as the last column clicked.
        If e.Column <> ATGM.sortColumn Then
            ' Set the sort column to the new column.
            ATGM.sortColumn = e.Column
            ' Set the sort order to ascending by default.
            lvGroupMemberships.Sorting = SortOrder.Ascending
        Else
            ' Determine what the last sort order was and change it.
            If lvGroupMemberships.Sorting = SortOrder.Ascending Then
                lvGroupMemberships.Sorting = SortOrder.Descending
            Else
                lvGroupMemberships.Sorting = SortOrder.Ascending
            End If
        End If

        ' Call the sort method to manually sort.
        lvGroupMemberships.Sort()
        ' Set the ListViewItemSorter property to a new ListViewItemComparer
        ' object. Setting this property immediately sorts the 
        ' ListView using the ListViewItemComparer object.
        lvGroupMemberships.ListViewItemSorter = New ListViewItemComparer(e.Column, lvGroupMemberships.Sorting)
    End Sub
End Class
