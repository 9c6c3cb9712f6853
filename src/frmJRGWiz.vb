Imports System.DirectoryServices

Public Class frmJRGWiz
    ''' <summary>
    ''' These initializers run when the form is built, so ATGM.lvMembers must have a selected item
    ''' by then. Sub-items 2, 3 and 4 hold the description, the parent path and the DN.
    ''' </summary>
    Public strUser As String = ATGM.lvMembers.SelectedItems(0).Text
    Public strUserDes As String = ATGM.lvMembers.SelectedItems(0).SubItems(2).Text
    Public strUsersParent As String = ATGM.lvMembers.SelectedItems(0).SubItems(3).Text
    Public strUserDN As String = ATGM.lvMembers.SelectedItems(0).SubItems(4).Text

    Private Sub pageWelcome_NextButtonClick(ByVal sender As Object, ByVal e As LogicNP.ShellObjects.WizardPageCancelEventArgs) Handles pageWelcome.NextButtonClick
        Dim strDept As String
        Dim strFromUsersAndGroups As String
        Dim strAfterEquals As String
        tbJRGN.Enabled = True

        ' Set tbDept to the text between the first "=" after "Users & Groups" and the next comma.
        ' Example: "...Users & Groups,OU=SALES,DC=corp" becomes "sers & Groups,OU=SALES,DC=corp",
        ' then "SALES,DC=corp", then "SALES". Without a comma after the "=", Left gets -1 and
        ' throws. Setting tbDept fires tbDept_TextChanged, which rebuilds the group name.
        strFromUsersAndGroups = Strings.Right(strUsersParent, Len(strUsersParent) - InStr(strUsersParent, "Users & Groups"))
        strAfterEquals = Strings.Right(strFromUsersAndGroups, Len(strFromUsersAndGroups) - InStr(strFromUsersAndGroups, "="))
        strDept = Strings.Left(strAfterEquals, InStr(strAfterEquals, ",") - 1)
        tbDept.Text = strDept
        pageGroupName.NextButtonEnabled = LogicNP.ShellObjects.AutoBoolean.[False]
    End Sub

    Private Sub frmJRGWiz_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' The name is SITE-DEPT-JR-CODE in upper case, e.g. "hart", "sales", "dst" give
    ''' "HART-SALES-JR-DST". The same expression is in all three handlers and must stay identical.
    ''' </summary>
    Private Sub tbSite_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbSite.TextChanged
        'Re-Calcualte the Job Role Group name
        tbJRGN.Text = tbSite.Text.ToUpper() & "-" & tbDept.Text.ToUpper() & "-JR-" & tbJobCode.Text.ToUpper()
    End Sub

    Private Sub tbDept_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbDept.TextChanged
        tbJRGN.Text = tbSite.Text.ToUpper() & "-" & tbDept.Text.ToUpper() & "-JR-" & tbJobCode.Text.ToUpper()
    End Sub

    Private Sub tbJobCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbJobCode.TextChanged
        tbJRGN.Text = tbSite.Text.ToUpper() & "-" & tbDept.Text.ToUpper() & "-JR-" & tbJobCode.Text.ToUpper()
        pageGroupName.NextButtonEnabled = If(tbJobCode.Text = "", LogicNP.ShellObjects.AutoBoolean.[False], LogicNP.ShellObjects.AutoBoolean.[True])
    End Sub

    Private Sub pageGroupName_NextButtonClick(ByVal sender As Object, ByVal e As LogicNP.ShellObjects.WizardPageCancelEventArgs) Handles pageGroupName.NextButtonClick
        'On the New job role group name page I'm gathering information for the new job role group's name.
        'On the Department page, I'm gathering information with which I will populate fields in the user objects.
        'Folowing up on the above populate these fields wiht the selected users data.
        tbUsersDepartment.Text = ATGM.lvMembers.SelectedItems(0).SubItems(5).Text
        tbUsersTeam.Text = ATGM.lvMembers.SelectedItems(0).SubItems(6).Text

    End Sub

    Private Sub pageDepartment_FinishButtonClick(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles pageDepartment.FinishButtonClick
        'At this point, create the new group
        Dim strOU As String = Replace(strUsersParent, "/OU=Users", "/OU=Job Roles,OU=Groups")
        ' The group goes under the "/OU=Job Roles,OU=Groups" path. If strUsersParent has no
        ' "/OU=Users", it is created in the user's own parent.
        Using Directory As New DirectoryEntry(strOU)
            Using Group As DirectoryEntry = Directory.Children.Add("CN=" & tbJRGN.Text, "Group")
                Group.Properties("sAMAccountName").Value = tbJRGN.Text
                Group.Properties("description").Value = tbUsersTeam.Text
                Group.Properties("info").Value = tbUsersDepartment.Text
                Group.Properties("groupType").Value = ActiveDs.ADS_GROUP_TYPE_ENUM.ADS_GROUP_TYPE_UNIVERSAL_GROUP Or ActiveDs.ADS_GROUP_TYPE_ENUM.ADS_GROUP_TYPE_SECURITY_ENABLED
                ' The group must be committed here before its path is bound to newgroup below.
                Try
                    Group.CommitChanges()
                Catch ex As Exception
                    ' Such as a job role of this name that exists already: nothing has changed, and
                    ' the wizard stays open on this page.
                    MessageBox.Show(ex.Message, "Job Role Group not created", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    e.Cancel = True
                    Return
                End Try
            End Using
            'At this point the group has been created, we now need to populate the group memebrship information
            'Steps:
            'Populate Group object (this is the parent group)
            '   using a search get every group membership of the user.
            '   add them to the new group object and remove the user from them

            Using newgroup As New DirectoryEntry(Replace(strOU, "LDAP://", "LDAP://CN=" & tbJRGN.Text & ","))
                Using deUser As New DirectoryEntry(strUserDN)
                    ' Declares
                    Dim intNoOfGroups As Integer
                    Dim Res As SearchResult = Nothing
                    Dim strGroupDN As String
                    Dim k As Integer
                    Dim strGroupName As String

                    ' The searcher is rooted at the user, so FindOne returns the user's own entry.
                    ' A Nothing result makes Res.Properties throw NullReferenceException, which
                    ' the handler reports as "no groups".
                    Try
                        ' Create a directory searcher within this scope of this routine (then they are disposed of)
                        Using ds As New DirectorySearcher(deUser)

                            ' adds the filter to search for anything where objectCategory equals "person" or "group"
                            '  (note: many different objects can be children of organisationalUnits in AD)
                            ds.Filter = "(|(objectCategory=person)(objectCategory=group))"

                            ' effectively tells the directorySearcher what attributes on each object to bring back in
                            ds.PropertiesToLoad.Add("memberOf")

                            ' sort the output by CN, in ascending order
                            ds.Sort.Direction = SortDirection.Ascending
                            ds.Sort.PropertyName = "cn"

                            ' kick off the search found in the base directoryEntry
                            Res = ds.FindOne

                            ' find out how many groups the selected user belongs to
                            intNoOfGroups = Res.Properties("memberOf").Count

                            'If there aren't ANY groups listed returned then show this window.
                            If intNoOfGroups = 0 Then
                                ' Close does not leave this handler. With zero groups the loop is
                                ' skipped and the user is still added to the new group.
                                MessageBox.Show(ATGM.strName & " isn't a member of any groups at this time.", "No groups listed", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Me.Close()
                            End If

                            ' use a loop to go through each group
                            For k = 0 To intNoOfGroups - 1

                                ' the search pulls back the distinguished name
                                '   so strip out the "CN=" at the front
                                strGroupDN = CStr(Res.Properties("memberOf").Item(k))

                                ' removes everything from the first comma (Left of the LDAP path)
                                '   returning a  Common Name
                                strGroupName = Replace(Strings.Left(strGroupDN, InStr(strGroupDN, ",") - 1), "CN=", "")
                                ' From "CN=Sales Team,OU=Groups,DC=corp" this passes "Sales Team".
                                ' The new group is added first, then the user is removed.
                                ATGM.AddUserToGroup(newgroup, strGroupName, "add")
                                ATGM.AddUserToGroup(deUser, strGroupName, "Remove")
                            Next
                        End Using
                        MsgBox("Operation appears to have completed successfully")
                    Catch ex As Exception

                        If ex.GetType Is GetType(System.NullReferenceException) AndAlso Res Is Nothing Then
                            MessageBox.Show(ATGM.strName & " isn't a member of any groups at this time.", "No groups listed", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            MessageBox.Show(ex.Message, "No group Memberships.", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    End Try

                    '---  add the user to the newly created group.
                    ' After an error too: the groups moved so far now reach the user only through it.

                    ATGM.AddUserToGroup(deUser, tbJRGN.Text, "add")
                End Using
            End Using

        End Using
        MsgBox("Please use Exchange Managment Console to mail-enable this group as necesarry.")
    End Sub


End Class
