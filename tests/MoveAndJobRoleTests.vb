''' <summary>The two jobs that open their own windows: Move User to another OU and the Create Job Role wizard.</summary>
Public Class MoveAndJobRoleTests

    ''' <summary>
    ''' Searches depth-first through nested containers for the first Button whose text matches
    ''' exactly. It returns Nothing when none does, and a caller's PerformClick then fails with a
    ''' NullReferenceException.
    ''' </summary>
    Private Shared Function FindButton(ByVal parent As Control, ByVal text As String) As Button
        For Each c As Control In parent.Controls
            If TypeOf c Is Button AndAlso c.Text = text Then Return CType(c, Button)
            Dim found = FindButton(c, text)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>Searches SALES-TEAM and opens the Create Job Role wizard for Bob Stone.</summary>
    Private Shared Function OpenWizardForBob() As frmJRGWiz
        Search("SALES-TEAM")
        SelectRows(Main().lvMembers, "Bob Stone")
        ClickMenu(Main().CreateJobRoleToolStripMenuItem)
        ' Single requires exactly one wizard to be open. Because ClickMenu returns first, the
        ' wizard must be shown modelessly.
        Return OpenForm(Of frmJRGWiz)()
    End Function

    <Fact>
    Public Sub MoveUser_MovesTheSelectedMembersToThePickedOU()
        Ui.Run(Sub()
                   Search("SALES-TEAM")
                   SelectRows(Main().lvMembers, "Ann Lee", "Bob Stone")
                   Dim okWasEnabled As Boolean
                   ' Ui's timer hands the first visible modal form that is not a message box to
                   ' this handler. The handler must be set before ClickMenu, which does not return
                   ' while the dialog is open, and returning True clears it.
                   WhenShown(Function(dialog)
                                 Dim tree = CType(dialog, FormDomainTree).AdTreeView1
                                 Assert.Equal("DC=corp,DC=example", tree.Nodes(0).Text)
                                 ' The tree is walked as a user clicks it: IT, then its first
                                 ' child, then Users, each expanded before its children are read.
                                 Dim it = tree.Nodes(0).Nodes.Cast(Of TreeNode)().Single(Function(n) n.Text = "IT")
                                 it.Expand()
                                 it.Nodes(0).Expand()
                                 tree.SelectedNode = it.Nodes(0).Nodes.Cast(Of Cjwdev.ActiveDirectory.AdTreeNode)().Single(Function(n) n.Text = "Users")
                                 ' This is captured before the click, because the dialog is closed
                                 ' right after and the check only runs once ClickMenu returns.
                                 okWasEnabled = CType(dialog, FormDomainTree).btnOK.Enabled
                                 CType(dialog, FormDomainTree).btnOK.PerformClick()
                                 ' Calling Close after OK ends the modal call even if OK does not
                                 ' close the dialog itself.
                                 dialog.Close()
                                 Return True
                             End Function)
                   ClickMenu(Main().MoveUserToAnotherOUToolStripMenuItem)
                   Assert.True(okWasEnabled)
                   Assert.Empty(Seen)
                   Dim itUsers As String = "OU=Users,OU=Users & Groups,OU=IT,DC=corp,DC=example"
                   ' Dn lowercases the DN, so the expected value is lowercased too.
                   Assert.Equal("cn=ann lee," & itUsers.ToLower(), Dn("Ann Lee"))
                   Assert.Equal("cn=bob stone," & itUsers.ToLower(), Dn("Bob Stone"))
                   ' The group keeps the moved member under its new DN.
                   Assert.Contains(Dn("Ann Lee"), Values("SHARED-DRIVE", "member"))
                   Dim ann = Row(Main().lvMembers, "Ann Lee")
                   ' The fourth and fifth columns hold the LDAP paths of the container and of the
                   ' entry, and both must point to the new OU.
                   Assert.Equal({"LDAP://" & itUsers, "LDAP://CN=Ann Lee," & itUsers}, {ann.SubItems(3).Text, ann.SubItems(4).Text})
                   ' A member who was not selected keeps the SALES path in its row.
                   Assert.Equal("LDAP://OU=Users,OU=Users & Groups,OU=SALES,DC=corp,DC=example", Row(Main().lvMembers, "Carla Diaz").SubItems(3).Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub CreateJobRole_BuildsTheGroupAndPutsTheUserInIt()
        Ui.Run(Sub()
                   Dim wizard = OpenWizardForBob()
                   FindButton(wizard, "Next >").PerformClick()
                   Assert.Equal("SALES", wizard.tbDept.Text)
                   ' Next is disabled while the job code is empty.
                   Assert.False(FindButton(wizard, "Next >").Enabled)
                   wizard.tbJobCode.Text = "qa"
                   ' The name is built from the department and the uppercased job code, so SALES
                   ' and qa give HART-SALES-JR-QA.
                   Assert.Equal("HART-SALES-JR-QA", wizard.tbJRGN.Text)
                   FindButton(wizard, "Next >").PerformClick()
                   Assert.Equal({"Sales", "Sales Representative"}, {wizard.tbUsersDepartment.Text, wizard.tbUsersTeam.Text})
                   FindButton(wizard, "Finish").PerformClick()
                   Assert.True(wizard.IsDisposed)
                   Assert.Equal("cn=hart-sales-jr-qa,ou=job roles,ou=groups,ou=users & groups,ou=sales,dc=corp,dc=example", Dn("HART-SALES-JR-QA"))
                   ' Values lowercases every value, so the number is compared as text.
                   Assert.Equal({"-2147483640"}, Values("HART-SALES-JR-QA", "groupType"))
                   Assert.Equal({"hart-sales-jr-qa", "sales representative", "sales"}, {"sAMAccountName", "description", "info"}.Select(Function(a) Values("HART-SALES-JR-QA", a).Single()))
                   ' The new group becomes a member of the groups the member was in; they are
                   ' sorted because value order is not fixed.
                   Assert.Equal({Dn("CRM-USERS"), Dn("SALES-TEAM"), Dn("SHARED-DRIVE")}, Values("HART-SALES-JR-QA", "memberOf").OrderBy(Function(g) g))
                   ' The member now belongs only to the new group.
                   Assert.Equal({Dn("HART-SALES-JR-QA")}, Values("Bob Stone", "memberOf"))
               End Sub)
    End Sub

    <Fact>
    Public Sub CreateJobRole_FinishReportsAFailureAsOne()
        Ui.Run(Sub()
                   Dim wizard = OpenWizardForBob()
                   FindButton(wizard, "Next >").PerformClick()
                   ' The code dst gives HART-SALES-JR-DST, a job role name that already exists.
                   wizard.tbJobCode.Text = "dst"
                   FindButton(wizard, "Next >").PerformClick()
                   ' Dan's job role has this name already: nothing changes and the wizard stays open.
                   FindButton(wizard, "Finish").PerformClick()
                   Assert.StartsWith("Job Role Group not created: ", Assert.Single(Seen))
                   ' A failed Finish leaves the wizard open for another try.
                   Assert.False(wizard.IsDisposed)
                   Assert.Equal({Dn("Dan Fox")}, Values("HART-SALES-JR-DST", "member"))
                   Assert.Equal(3, Values("Bob Stone", "memberOf").Length)
                   ' Bob is taken out of the directory before Finish: the error shows, and no success.
                   FindButton(wizard, "< Back").PerformClick()
                   wizard.tbJobCode.Text = "qa"
                   FindButton(wizard, "Next >").PerformClick()
                   Delete("Bob Stone")
                   ' Seen is cleared so that only the boxes from the next Finish are checked.
                   Seen.Clear()
                   FindButton(wizard, "Finish").PerformClick()
                   Assert.StartsWith("No group Memberships.: ", Seen(0))
                   ' Any later box is allowed except the success notice.
                   Assert.DoesNotContain(Seen, Function(m) m.EndsWith("Operation appears to have completed successfully"))
               End Sub)
    End Sub

    <Fact>
    Public Sub CreateJobRole_WithTwoMembersSelected_AsksForOne()
        Ui.Run(Sub()
                   Search("SALES-TEAM")
                   SelectRows(Main().lvMembers, "Ann Lee", "Bob Stone")
                   ClickMenu(Main().CreateJobRoleToolStripMenuItem)
                   ' With two members selected, the job is refused before any wizard opens.
                   Assert.EndsWith("You must select one, and only one, User to perform this acction", Assert.Single(Seen))
                   Assert.Empty(Application.OpenForms.OfType(Of frmJRGWiz)())
               End Sub)
    End Sub
End Class
