<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The main window's own jobs: start, search, the nesting prompt, highlights, sorting, the target group box.</summary>
Public Class MainWindowTests

    ''' <summary>
    ''' The asserts after the entry point use only what the timer's tick captured, so they rely on
    ''' the entry point returning only after the window closes. If no ATGM window is open after 500
    ''' ms, or more than one is, Single throws inside the tick.
    ''' </summary>
    <Fact>
    Public Sub Start_OpensTheMainWindow()
        Ui.Run(Sub()
                   Dim shown As ATGM = Nothing
                   Dim wasVisible As Boolean
                   Dim closer As New Windows.Forms.Timer With {.Interval = 500}
                   AddHandler closer.Tick, Sub()
                                               closer.Stop()
                                               shown = Application.OpenForms.OfType(Of ATGM)().Single()
                                               wasVisible = shown.Visible
                                               shown.Close()
                                           End Sub
                   closer.Start()
                   ' The entry point takes one argument, an empty String array here. Invoke wraps
                   ' it in an Object array, so the empty array is not read as the list of
                   ' arguments.
                   GetType(ATGM).Assembly.EntryPoint.Invoke(Nothing, New Object() {New String() {}})
                   Assert.True(wasVisible)
                   Assert.Equal("Aggregate Team Group Memberships", shown.Text)
                   Assert.Equal({"Search", "Select Job Role"}, {shown.btnSearch.Text, shown.btnShowJobRoles.Text})
                   Assert.Equal({"Members", "Name: (BOLD indicates target group is in this group)"}, {shown.lvMembers.Columns(0).Text, shown.lvGroups.Columns(0).Text})
               End Sub)
    End Sub

    ''' <summary>
    ''' Ann Lee's row reads the count "3", then the description, then the LDAP path of her parent
    ''' OU. The CRM-USERS counts come with leading spaces (" 3" and "   4"), so the search must pad
    ''' them to exactly these widths.
    ''' </summary>
    <Fact>
    Public Sub Search_ListsMembersAndTheirGroups()
        Ui.Run(Sub()
                   Search("SALES-TEAM")
                   Assert.Equal({"Ann Lee", "Bob Stone", "Carla Diaz"}, Rows(Main().lvMembers))
                   Dim ann = Row(Main().lvMembers, "Ann Lee")
                   Assert.Equal({"3", "Account Manager, Sales", "LDAP://OU=Users,OU=Users & Groups,OU=SALES,DC=corp,DC=example"}, {ann.SubItems(1).Text, ann.SubItems(2).Text, ann.SubItems(3).Text})
                   Assert.Equal("There are 3 objects in this group.", Main().lblNoOfMembers.Text)
                   Assert.Equal({"CRM-USERS", "SALES-TEAM", "SHARED-DRIVE", "VPN-USERS"}, Rows(Main().lvGroups))
                   Dim crm = Row(Main().lvGroups, "CRM-USERS")
                   Assert.Equal({"Users of the CRM system", " 3", "   4"}, {crm.SubItems(1).Text, crm.SubItems(2).Text, crm.SubItems(3).Text})
                   ' An ordinary search must show no message at all.
                   Assert.Empty(Seen)
               End Sub)
    End Sub

    ''' <summary>
    ''' Both searches run in one window, so the second message is at index 1. An unknown group
    ''' followed by an empty one must leave lvGroups with no rows.
    ''' </summary>
    <Fact>
    Public Sub Search_ReportsAnUnknownAndAnEmptyGroup()
        Ui.Run(Sub()
                   Search("NO-SUCH-GROUP")
                   Search("EMPTY-GROUP")
                   Assert.Equal(2, Seen.Count)
                   Assert.StartsWith("Group not found: The group could not be located", Seen(0))
                   Assert.StartsWith("Empty Group.: EMPTY-GROUP has no members.", Seen(1))
                   Assert.Empty(Rows(Main().lvGroups))
               End Sub)
    End Sub

    <Fact>
    Public Sub NestingPrompt_YesRemovesTheMembersFromTheGroup()
        Ui.Run(Sub()
                   Reply(DialogResult.Yes)
                   Search("IT-TEAM")
                   ' Assert.Single fails if a second prompt follows the Yes. The member check then
                   ' requires the direct members to be removed from IT-ADMINS, leaving only the
                   ' nested IT-TEAM.
                   Assert.StartsWith("Already members through nesting.: There are users in the Target Group IT-TEAM", Assert.Single(Seen))
                   Assert.Equal({Dn("IT-TEAM")}, Values("IT-ADMINS", "member"))
               End Sub)
    End Sub

    ''' <summary>
    ''' The replies are consumed in turn: the first prompt gets No, and the second, about taking
    ''' IT-TEAM out, gets Yes.
    ''' </summary>
    <Fact>
    Public Sub NestingPrompt_NoThenYesTakesTheTargetGroupOutAndAddsTheMembers()
        Ui.Run(Sub()
                   Reply(DialogResult.No, DialogResult.Yes)
                   Search("IT-TEAM")
                   Assert.Equal(2, Seen.Count)
                   Assert.StartsWith("Already members through nesting.: Then do you want me to remove IT-TEAM", Seen(1))
                   ' The values are sorted before the comparison, so the test does not depend on
                   ' the order the server returns them in. The nested IT-TEAM must be gone, and
                   ' the three people must be direct members.
                   Assert.Equal({Dn("Eve Park"), Dn("Frank Moss"), Dn("Gina Hall")}, Values("IT-ADMINS", "member").OrderBy(Function(m) m))
               End Sub)
    End Sub

    ''' <summary>
    ''' When both prompts are refused, only IT-ADMINS, the group nesting the target, is marked bold,
    ''' and its member values stay at three.
    ''' </summary>
    <Fact>
    Public Sub NestingPrompt_NoThenNoMarksTheGroupBold()
        Ui.Run(Sub()
                   Reply(DialogResult.No, DialogResult.No)
                   Search("IT-TEAM")
                   Assert.Equal(2, Seen.Count)
                   Assert.True(Row(Main().lvGroups, "IT-ADMINS").Font.Bold)
                   Assert.False(Row(Main().lvGroups, "VPN-USERS").Font.Bold)
                   Assert.Equal(3, Values("IT-ADMINS", "member").Length)
               End Sub)
    End Sub

    <Fact>
    Public Sub NestingPrompt_NotForAGroupWhoseNameOnlyBeginsTheTarget()
        Ui.Run(Sub()
                   ' IT-TEAM, not IT, is nested in IT-ADMINS.
                   AddGroup("IT", "OU=Groups,OU=Users & Groups,OU=IT,DC=corp,DC=example", Dn("Eve Park"))
                   ' IT-ADMINS still has to appear as one of the groups, but without a prompt. The
                   ' nesting check must therefore compare whole names, not a prefix such as IT
                   ' against IT-TEAM.
                   Search("IT")
                   Assert.Contains("IT-ADMINS", Rows(Main().lvGroups))
                   Assert.Empty(Seen)
               End Sub)
    End Sub

    <Fact>
    Public Sub ClickingAMember_HighlightsItsGroups()
        Ui.Run(Sub()
                   Search("SALES-TEAM")
                   ClickRow(Row(Main().lvMembers, "Carla Diaz"), "OnClick")
                   ' A highlight counts only when a row is both bold and blue.
                   Dim highlighted = Main().lvGroups.Items.Cast(Of ListViewItem)().Where(Function(i) i.Font.Bold AndAlso i.ForeColor = Drawing.Color.Blue)
                   Assert.Equal({"CRM-USERS", "SALES-TEAM", "VPN-USERS"}, highlighted.Select(Function(i) i.Text))
                   ' A member that the directory no longer holds belongs to none of the groups.
                   Delete("Carla Diaz")
                   ClickRow(Row(Main().lvMembers, "Carla Diaz"), "OnClick")
                   ' The check looks for any bold row, so this click must also clear the
                   ' highlights left by the click on Carla Diaz before.
                   Assert.DoesNotContain(Main().lvGroups.Items.Cast(Of ListViewItem)(), Function(i) i.Font.Bold)
               End Sub)
    End Sub

    <Fact>
    Public Sub ClickingAGroup_HighlightsItsMembers()
        Ui.Run(Sub()
                   Search("SALES-TEAM")
                   ClickRow(Row(Main().lvGroups, "SHARED-DRIVE"), "OnClick")
                   Dim highlighted = Main().lvMembers.Items.Cast(Of ListViewItem)().Where(Function(i) i.Font.Bold AndAlso i.ForeColor = Drawing.Color.Blue)
                   Assert.Equal({"Ann Lee", "Bob Stone"}, highlighted.Select(Function(i) i.Text))
               End Sub)
    End Sub

    ''' <summary>
    ''' Column 2 holds the padded counts. Four groups are listed, so Take(2) is the first pair and
    ''' Skip(2) the last pair: the second click must exactly reverse the first.
    ''' </summary>
    <Fact>
    Public Sub ClickingAColumn_SortsTheGroupsAndAgainReverses()
        Ui.Run(Sub()
                   Search("SALES-TEAM")
                   Raise(Main().lvGroups, "OnColumnClick", New ColumnClickEventArgs(2))
                   Assert.Equal({"VPN-USERS", "SHARED-DRIVE"}, Rows(Main().lvGroups).Take(2))
                   Raise(Main().lvGroups, "OnColumnClick", New ColumnClickEventArgs(2))
                   Assert.Equal({"SHARED-DRIVE", "VPN-USERS"}, Rows(Main().lvGroups).Skip(2))
                   ' This search after sorting fills rows that the comparer may meet before all
                   ' their subitems are added. ColumnText sorts such rows as empty, and all three
                   ' IT-TEAM groups must still be listed.
                   Search("IT-TEAM")
                   Assert.Equal(3, Rows(Main().lvGroups).Length)
               End Sub)
    End Sub

    <Fact>
    Public Sub LeavingTheTargetGroupBox_UpperCasesIt()
        Ui.Run(Sub()
                   Main().Show()
                   Main().tbGroupName.Text = "sales-team"
                   ' Raising OnLostFocus calls the handler directly, without moving focus, so the
                   ' upper-casing must happen in that handler.
                   Raise(Main().tbGroupName, "OnLostFocus", EventArgs.Empty)
                   Assert.Equal("SALES-TEAM", Main().tbGroupName.Text)
               End Sub)
    End Sub
End Class
