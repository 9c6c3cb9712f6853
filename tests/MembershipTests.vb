''' <summary>The jobs that change or show memberships: add, remove, nest the target group, and the windows that list them.</summary>
Public Class MembershipTests

    ''' <summary>
    ''' ClickMenu raises the menu strip's ItemClicked and then the item's Click, as a real click
    ''' does. The name says one selected member already belongs to the group, so the job must add
    ''' the other one without any message box.
    ''' </summary>
    <Fact>
    Public Sub AddUsersToGroups_JoinsThemAndPassesOverOneThatIsThere()
        Ui.Run(Sub()
                   Search("SALES-TEAM")
                   SelectRows(Main().lvMembers, "Ann Lee", "Carla Diaz")
                   SelectRows(Main().lvGroups, "VPN-USERS")
                   ClickMenu(Main().AddUsersToGroupsToolStripMenuItem)
                   ' Ui.Answer records every visible message box, so an empty Seen means no error
                   ' or notice appeared.
                   Assert.Empty(Seen)
                   Assert.Contains(Dn("Ann Lee"), Values("VPN-USERS", "member"))
                   ' Values reads slapd directly, and four values means the member who was already
                   ' there was not added a second time.
                   Assert.Equal(4, Values("VPN-USERS", "member").Length)
                   Assert.Equal("2", Row(Main().lvGroups, "VPN-USERS").SubItems(2).Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub RemoveUsersFromGroups_TakesThemOutAndPassesOverOneThatIsNot()
        Ui.Run(Sub()
                   Search("SALES-TEAM")
                   SelectRows(Main().lvMembers, "Ann Lee", "Carla Diaz")
                   SelectRows(Main().lvGroups, "SHARED-DRIVE")
                   ClickMenu(Main().RemoveUsersFromGroupsToolStripMenuItem)
                   Assert.Empty(Seen)
                   ' Comparing with a one-element array checks the whole list, so only one DN
                   ' remains.
                   Assert.Equal({Dn("Bob Stone")}, Values("SHARED-DRIVE", "member"))
                   Assert.Equal("1", Row(Main().lvGroups, "SHARED-DRIVE").SubItems(2).Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub AddOrRemove_WithNothingSelected_AsksForAUserAndAGroup()
        Ui.Run(Sub()
                   Search("SALES-TEAM")
                   SelectRows(Main().lvMembers, "Ann Lee")
                   ' The job then sees one user and no group.
                   Main().lvGroups.SelectedItems.Clear()
                   ClickMenu(Main().AddUsersToGroupsToolStripMenuItem)
                   ' Each Seen entry reads caption, colon, then text, so EndsWith matches the
                   ' text; Single fails if any other box appeared.
                   Assert.EndsWith("You must select at least one User and one Group to perform this acction", Assert.Single(Seen))
               End Sub)
    End Sub

    <Fact>
    Public Sub MakeTargetGroupAMemberOf_NestsItAndTakesTheMembersOut()
        Ui.Run(Sub()
                   Search("SALES-TEAM")
                   SelectRows(Main().lvGroups, "CRM-USERS")
                   Main().AddToJobRoleGrpToolStripMenuItem.PerformClick()
                   ' Directory values come in no fixed order, so they are sorted first; the
                   ' searched group itself is now a member.
                   Assert.Equal({Dn("Dan Fox"), Dn("SALES-TEAM")}, Values("CRM-USERS", "member").OrderBy(Function(m) m))
                   Assert.DoesNotContain("CRM-USERS", Rows(Main().lvGroups))
               End Sub)
    End Sub

    <Fact>
    Public Sub MakeTargetGroupAMemberOf_ItselfIsRefused()
        Ui.Run(Sub()
                   Search("SALES-TEAM")
                   ' With no group selected, nothing happens.
                   Main().AddToJobRoleGrpToolStripMenuItem.PerformClick()
                   SelectRows(Main().lvGroups, "SALES-TEAM")
                   Main().AddToJobRoleGrpToolStripMenuItem.PerformClick()
                   ' Assert.Single also proves that the first click, made with no group selected,
                   ' opened no box.
                   Assert.StartsWith("ATGM - Add group to Job Role Group: You can not add a Job Role to itself.", Assert.Single(Seen))
                   ' Values gives an empty array for an absent attribute, so this shows no
                   ' memberOf was written.
                   Assert.Empty(Values("SALES-TEAM", "memberOf"))
               End Sub)
    End Sub

    <Fact>
    Public Sub DoubleClickingAMember_ShowsItsGroups()
        Ui.Run(Sub()
                   Search("SALES-TEAM")
                   ' ClickRow first selects the row and moves the real cursor over it, so a
                   ' handler that finds the row under the pointer gets this one.
                   ClickRow(Row(Main().lvMembers, "Carla Diaz"), "OnDoubleClick")
                   ' OpenForm demands exactly one such window. It must be modeless, because a
                   ' modal one would block this body and no WhenShown handler is set.
                   Dim window = OpenForm(Of frmGroupMemberships)()
                   Assert.Equal("Group Membership(s) of Carla Diaz", window.Text)
                   Assert.Equal({"SALES-TEAM", "CRM-USERS", "VPN-USERS"}, Rows(window.lvGroupMemberships))
                   Assert.Equal("Remote access", Row(window.lvGroupMemberships, "VPN-USERS").SubItems(1).Text)
                   ' After two clicks on the first column, the rows must be in descending order of
                   ' name.
                   Raise(window.lvGroupMemberships, "OnColumnClick", New ColumnClickEventArgs(0))
                   Raise(window.lvGroupMemberships, "OnColumnClick", New ColumnClickEventArgs(0))
                   Assert.Equal({"VPN-USERS", "SALES-TEAM", "CRM-USERS"}, Rows(window.lvGroupMemberships))
               End Sub)
    End Sub

    <Fact>
    Public Sub DoubleClickingAGroup_ShowsItsMembers()
        Ui.Run(Sub()
                   Search("SALES-TEAM")
                   ClickRow(Row(Main().lvGroups, "VPN-USERS"), "OnDoubleClick")
                   Dim window = OpenForm(Of frmMembersOf)()
                   Assert.Equal("Member(s) of VPN-USERS", window.Text)
                   Assert.Equal({"Carla Diaz", "Dan Fox", "Eve Park"}, Rows(window.lvMembersOf))
                   Assert.Equal("Network Engineer, Information Technology", Row(window.lvMembersOf, "Eve Park").SubItems(1).Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub ThisGroupIsAMemberOf_ShowsTheGroupsOfAGroup()
        Ui.Run(Sub()
                   ' These are the two No answers for the first two message boxes, in order; any
                   ' later box is answered OK.
                   Reply(DialogResult.No, DialogResult.No)
                   Search("IT-TEAM")
                   ' With no group selected, nothing happens.
                   Main().ThisGroupIsAMemberOfToolStripMenuItem.PerformClick()
                   SelectRows(Main().lvGroups, "IT-TEAM")
                   Main().ThisGroupIsAMemberOfToolStripMenuItem.PerformClick()
                   Dim window = OpenForm(Of frmGroupMemberships)()
                   Assert.Equal("Group Membership(s) of IT-TEAM", window.Text)
                   Assert.Equal({"IT-ADMINS"}, Rows(window.lvGroupMemberships))
               End Sub)
    End Sub

    <Fact>
    Public Sub SelectJobRole_SearchesTheDoubleClickedJobRole()
        Ui.Run(Sub()
                   ' No Search runs here, so the main window has to be shown before its button is
                   ' used.
                   Main().Show()
                   Main().btnShowJobRoles.PerformClick()
                   Dim window = OpenForm(Of frmSelectJobRole)()
                   Assert.Equal({"HART-SALES-JR-DST"}, window.lbJobRoles.Items.Cast(Of String)())
                   ' The raised double click carries no position, so the item is chosen by index
                   ' first.
                   window.lbJobRoles.SelectedIndex = 0
                   Raise(window.lbJobRoles, "OnDoubleClick", EventArgs.Empty)
                   Assert.Equal("HART-SALES-JR-DST", Main().tbGroupName.Text)
                   Assert.Equal({"Dan Fox"}, Rows(Main().lvMembers))
                   Assert.Equal({"CRM-USERS", "HART-SALES-JR-DST", "VPN-USERS"}, Rows(Main().lvGroups))
                   ' The picker must close itself after it starts the search.
                   Assert.True(window.IsDisposed)
               End Sub)
    End Sub
End Class
