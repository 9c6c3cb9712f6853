' A Windows form that finds a directory group by its exact common name and lists its direct
' members. It then builds a second list of every group those members belong to directly, counting
' how many listed members share each one. When a listed group also directly contains the searched
' group, it offers to remove the redundant direct memberships or to unnest the searched group.
' Context menus add or remove selected members in selected groups through AddUserToGroup, and
' clicking a row highlights related rows in the other list. strDomain is filled from RootDSE by
' each search and then used as the search root by every later cn lookup, so a search must run
' first.
Imports System.DirectoryServices
Public Class ATGM
    ''' <summary>
    ''' Last clicked column of lvGroups. The search resets it to -1 so that the next header click
    ''' always starts an ascending sort.
    ''' </summary>
    Public sortColumn As Int32
    ''' <summary>
    ''' strName, strGName and strUsersDN are public and are set just before a child form is shown
    ''' from a double-click or a menu item.
    ''' </summary>
    Public strName As String = ""
    Public strGName As String = ""
    Public strUsersDN As String = ""
    ''' <summary>
    ''' Default naming context taken from RootDSE by btnSearch_Click. Check_If_Member_Of_AD_Group
    ''' and AddUserToGroup bind to it as their search root.
    ''' </summary>
    Public strDomain As String = ""
    ''' <summary>
    ''' Row index into lvGroups during the padding pass at the end of btnSearch_Click.
    ''' </summary>
    Private X As Integer = 0
    ''' <summary>
    ''' UWC and GWC count the forms opened so far, so each equals its list's count and indexes the
    ''' form that was just added.
    ''' </summary>
    Private UWC As Integer = 0
    Private GWC As Integer = 0
    Dim newFormMembers As New List(Of frmGroupMemberships)
    Dim newFormGroups As New List(Of frmMembersOf)
    ''' <summary>
    ''' Entry of the group found by the last search. AddToJobRoleGrpToolStripMenuItem_Click adds it
    ''' as a member of other groups.
    ''' </summary>
    Dim deTargetGroup As New DirectoryEntry
    ''' <summary>
    ''' Never assigned in this class, so it stays 0 and always picks the first highlight colour.
    ''' </summary>
    Dim colr As Integer
    Public highlightColors() As Color = {Color.Blue, Color.Red, Color.Green, Color.DarkBlue, Color.DarkGreen, _
                                  Color.DarkViolet, Color.DeepPink, Color.Gold, Color.OrangeRed}

    Public Shared Function GetDEnt(ByVal strDomain As String) As DirectoryEntry
        ' Moved to a separate function
        ' Occurs multiple times throughout code.

        strDomain = Replace(strDomain, "LDAP://", "")

        Dim deTemp As New DirectoryEntry
        deTemp.Path = "LDAP://" & strDomain
        Return deTemp

    End Function

    ''' <summary>
    ''' The backslash is replaced first so that the escapes added by the later replacements are not
    ''' escaped again. For example, "a*(b)" becomes "a\2a\28b\29".
    ''' </summary>
    Friend Shared Function EscapeLdapFilter(ByVal value As String) As String
        ' Escapes the characters that have a meaning inside an LDAP search filter
        If value Is Nothing Then Return value
        Return value.Replace("\", "\5c").Replace("*", "\2a").Replace("(", "\28").Replace(")", "\29").Replace(vbNullChar, "\00")
    End Function

    ''' <summary>
    ''' Works in two passes. The first fills lvMembers from the group's ADSI Members collection. The
    ''' second reads each member's memberOf to fill lvGroups, counting repeats, and may offer to
    ''' change the nesting. A final pass replaces each group's DN column with its total member count
    ''' and pads the numbers.
    ''' </summary>
    Public Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click

        Hourglass(True)

        sortColumn = -1
        lvMembers.Items.Clear()
        lvGroups.Items.Clear()

        ' Late-bound ADSI bind to RootDSE, used to learn the naming context of the domain the
        ' process is logged on to.
        Dim objRoot = GetObject("LDAP://RootDSE")
        Me.strDomain = objRoot.Get("defaultNamingContext").ToString
        Dim deSearchRoot As DirectoryEntry
        Dim srSearchResults As DirectorySearcher
        Dim newItem As ListViewItem
        Dim i As Integer
        Dim AddMembers As Integer = 0
        srSearchResults = New DirectorySearcher()
        deSearchRoot = GetDEnt(strDomain)

        Try

            With srSearchResults
                .SearchRoot = deSearchRoot
                ' Exact cn match on a group. The user text is escaped so that characters such as
                ' "*" cannot widen the match.
                .Filter = "(&(ObjectClass=Group)(CN=" & EscapeLdapFilter(tbGroupName.Text) & "))"

            End With

            srSearchResults.Sort.Direction = DirectoryServices.SortDirection.Ascending
            srSearchResults.Sort.PropertyName = "cn"
            ' FindOne returns Nothing when no group matches, and GetDirectoryEntry then throws.
            ' The outer Catch turns that, or any other error in this block, into the "Group not
            ' found" message.
            deTargetGroup = srSearchResults.FindOne.GetDirectoryEntry()
            ' A second FindOne is made for the same entry. The ADSI "Members" method returns a COM
            ' collection, and each item is wrapped in a DirectoryEntry below.
            Dim colMembers As Object = srSearchResults.FindOne.GetDirectoryEntry.Invoke("Members")
            Dim strObjectType As String = Nothing
            Dim deChild As DirectoryEntry
            i = 0
            'write members to list box
            For Each M As Object In colMembers
                deChild = New DirectoryEntry(M)
                'this is a member, add it as a subitem
                newItem = lvMembers.Items.Add(deChild.Name.Remove(0, 3))
                'get object class
                Try
                    ' Takes the fourth objectClass value. When the attribute has fewer than four
                    ' values the index throws, and the Catch labels the row GROUP.
                    strObjectType = deChild.Properties("objectClass")(3).ToUpper
                Catch
                    'during the deleted domain issue the object class collection errors, use strObjectType = group to get past this
                    strObjectType = "GROUP"
                End Try

                ' Column 1 holds the object class only until the second pass, which overwrites it
                ' with the member's count of direct group memberships.
                newItem.SubItems.Add(strObjectType)
                newItem.SubItems.Add(GetADProperty(deChild, "Description"))
                newItem.SubItems.Add(deChild.Parent.Path)

                ' Column 4 holds the member's full ADsPath. Every later per-member bind, add and
                ' remove reads this column.
                newItem.SubItems.Add(deChild.Path)
                newItem.SubItems.Add(GetADProperty(deChild, "Department"))
                newItem.SubItems.Add(GetADProperty(deChild, "title"))
                AddMembers += 1
            Next

            ' Leaves the handler when there are no members. This Exit Sub sits inside the Try, so
            ' the Catch message is not shown.
            If AddMembers < 1 Then
                MessageBox.Show(tbGroupName.Text & " has no members." & vbCr & vbCr & "There is nothing to do.", "Empty Group.", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub

            End If

        Catch
            MessageBox.Show("The group could not be located, please check the name and try again", "Group not found", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Exit Sub

        End Try

        Me.lblNoOfMembers.Text = "There are " & AddMembers & " objects in this group."
        ' gIndex tracks the same row as the For Each, because the body reads the row by index
        ' rather than through the loop variable.
        Dim gIndex As Int32 = 0
        For Each row As Object In lvMembers.Items

            Dim strGroup As String = Nothing

            Using deUser As DirectoryEntry = GetDEnt(lvMembers.Items(gIndex).SubItems(4).Text)
                ' The searcher is rooted at the member itself and only memberOf is loaded, so
                ' FindOne yields that member's own record.
                Using rsSearchResults As New DirectorySearcher(deUser)

                    rsSearchResults.PropertiesToLoad.Add("memberOf")
                    rsSearchResults.Sort.Direction = DirectoryServices.SortDirection.Ascending
                    rsSearchResults.Sort.PropertyName = "cn"
                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    ' Instead of calling on multiple columns for each piece of
                    'data it is recommended that a single search result be created
                    ' for each user, putting each returned piece of data in its own
                    'variable, then looking up inside of that variable for the data needed
                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    Dim rRecord As Boolean = False
                    Dim mUserGroupProps As SearchResult = rsSearchResults.FindOne
                    Dim mMemberCount As Int32 = mUserGroupProps.Properties("memberOf").Count
                    ' Replaces the object class text in column 1 with the number of memberOf
                    ' values, converted to text.
                    lvMembers.Items(gIndex).SubItems(1).Text = mMemberCount
                    Dim deGroup As DirectoryEntry
                    Dim strGroupName As String = Nothing

                    For i = 0 To mMemberCount - 1
                        strGroup = mUserGroupProps.Properties("memberOf")(i)
                        ' Takes the text between the first "=" and the first ",". For example,
                        ' "CN=Sales,OU=Groups,DC=x" gives idxStart 2, idxEnd 8 and the name
                        ' "Sales".
                        Dim idxStart As Integer = strGroup.IndexOf("=", 1)
                        Dim idxEnd As Integer = strGroup.IndexOf(",", 1)
                        ' A value with no "=" ends the whole handler, not just this loop.
                        If idxStart = -1 Then Exit Sub
                        strGroupName = strGroup.Substring(idxStart + 1, idxEnd - idxStart - 1)
                        deGroup = GetDEnt(strGroup)
                        Dim itemDescription = GetADProperty(deGroup, "description")
                        deGroup.Dispose()

                        ' Looks for an existing row with the same cn and raises its column 2
                        ' count. For example, if a second member is also in Sales, "1" becomes 2,
                        ' because VB converts the string to a number before adding.
                        If gIndex >= 1 Then
                            For GChk = 0 To (lvGroups.Items.Count - 1)

                                If strGroupName = lvGroups.Items.Item(GChk).Text Then
                                    rRecord = True
                                    lvGroups.Items.Item(GChk).SubItems(2).Text += 1

                                End If

                            Next

                        End If

                        ' Only a group seen for the first time gets a row, so the nesting prompt
                        ' below appears at most once per distinct group.
                        If Not rRecord Then
                            Dim LvGrp As ListViewItem = lvGroups.Items.Add(strGroupName)

                            ' Checks whether the target group itself is a direct member of this
                            ' group.
                            If Check_If_Member_Of_AD_Group(tbGroupName.Text, strGroupName) Then

                                ' Users are members of this group both directly and through the target group

                                Dim ALResp As DialogResult = MessageBox.Show("There are users in the Target Group " & tbGroupName.Text.ToUpper & _
                                                                       vbCr & "that are members of " & strGroupName & "." & vbCr & vbCr & _
                                                                       "Membership in this group is redundant since they're" & vbCr & "already members via the " & _
                                                                       tbGroupName.Text.ToUpper & " group." & vbCr & vbCr & _
                                                                       "Do you wish to remove them from " & strGroupName.ToUpper & "?", "Already members through nesting.", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                                Select Case ALResp
                                    ' Removes every listed member's direct membership in
                                    ' strGroupName, one AddUserToGroup call each, so a failure
                                    ' shows a message per member.
                                    Case DialogResult.Yes 'remove from current groups
                                        Dim mMembers As Int32 = 0
                                        Dim deAdMembers As DirectoryEntry
                                        For Each row2 As Object In lvMembers.Items
                                            deAdMembers = GetDEnt(lvMembers.Items(mMembers).SubItems(4).Text)
                                            AddUserToGroup(deAdMembers, strGroupName, "Remove")
                                            deAdMembers.Dispose()
                                            mMembers += 1

                                        Next

                                    ' The second prompt offers the other resolution: take the
                                    ' searched group out of strGroupName and give its members
                                    ' direct membership instead.
                                    Case DialogResult.No 'remove the target group from the selected group

                                        Dim ADResp As DialogResult = MessageBox.Show("Then do you want me to remove " & tbGroupName.Text.ToUpper & _
                                                                               vbCr & " From " & strGroupName.ToUpper & "." & vbCr & vbCr & _
                                                                               "Any users from " & tbGroupName.Text.ToUpper & " that aren't in " & _
                                                                               strGroupName.ToUpper & " will be added to it to preserve membership.", _
                                                                               "Already members through nesting.", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                                        Select Case ADResp

                                            Case DialogResult.Yes

                                                Dim deMembers As DirectoryEntry = GetDEnt(strDomain)

                                                Using srDESearcher As New DirectorySearcher(deMembers)
                                                    ' Finds the searched group again by cn. Its entry is
                                                    ' removed from strGroupName first, and then each
                                                    ' listed member is added. Members who are already
                                                    ' present hit the "already exist" error, which
                                                    ' AddUserToGroup suppresses without a message.
                                                    srDESearcher.Filter = "(&(objectClass=group)(cn=" & EscapeLdapFilter(tbGroupName.Text) & "))"
                                                    Dim srDESearchResult As SearchResult = srDESearcher.FindOne
                                                    Using deMGMembers As New DirectoryEntry(srDESearchResult.Path)
                                                        AddUserToGroup(deMGMembers, strGroupName, "Remove")

                                                        Dim mMembers As Int32 = 0
                                                        Dim deAdMembers As DirectoryEntry
                                                        For Each row2 As Object In lvMembers.Items
                                                            deAdMembers = GetDEnt(lvMembers.Items(mMembers).SubItems(4).Text)
                                                            AddUserToGroup(deAdMembers, strGroupName, "Add")
                                                            deAdMembers.Dispose()
                                                            mMembers += 1

                                                        Next

                                                    End Using
                                                End Using

                                                deMembers.Dispose()


                                            Case DialogResult.No
                                                ' Declining both prompts leaves the nesting in place
                                                ' and marks the row in bold.
                                                LvGrp.Font = New Font(LvGrp.Font, FontStyle.Bold)

                                        End Select

                                End Select

                            End If

                            ' Group row columns: 1 holds the description, 2 the count of listed
                            ' members who are in the group, 3 the DN (replaced later by the total
                            ' member count), and 4 the DN kept for the memberOf form.
                            LvGrp.SubItems.Add(itemDescription)

                            LvGrp.SubItems.Add("1")
                            LvGrp.SubItems.Add(strGroup) 'distinquishedName subitem
                            LvGrp.SubItems.Add(strGroup)
                            rRecord = False

                        End If

                        ' Cleared after every memberOf value so the next value starts unmatched.
                        rRecord = False

                    Next

                    gIndex += 1

                End Using
            End Using

        Next

        X = 0

        For Each lvm In lvGroups.Items

            ' Replaces the DN in column 3 with the group's total direct member count, or 0 if the
            ' bind fails.
            lvGroups.Items(X).SubItems(3).Text = GetMemberCount(lvGroups.Items(X).SubItems(3).Text)


            ' Left-pads with spaces so that text sorting follows numeric order. Column 3 is padded
            ' to four characters: "7" becomes "   7", "42" becomes "  42" and "123" becomes "
            ' 123". Column 2 is padded to two characters.
            If Len(lvGroups.Items(X).SubItems(2).Text) = 1 Then

                lvGroups.Items(X).SubItems(2).Text = " " & lvGroups.Items(X).SubItems(2).Text

            End If
            If Len(lvGroups.Items(X).SubItems(3).Text) = 1 Then

                lvGroups.Items(X).SubItems(3).Text = "   " & lvGroups.Items(X).SubItems(3).Text

            End If
            If Len(lvGroups.Items(X).SubItems(3).Text) = 2 Then
                lvGroups.Items(X).SubItems(3).Text = "  " & lvGroups.Items(X).SubItems(3).Text
            End If
            If Len(lvGroups.Items(X).SubItems(3).Text) = 3 Then
                lvGroups.Items(X).SubItems(3).Text = " " & lvGroups.Items(X).SubItems(3).Text
            End If

            X += 1
        Next

        Hourglass(False)

    End Sub

    ''' <summary>
    ''' Late-bound ADSI bind to the DN, returning the count of its Members collection. Any error,
    ''' such as a path that is not a group or denied access, returns 0.
    ''' </summary>
    Private Function GetMemberCount(ByVal strDN As String) As Integer

        Try
            Dim mstrGrp = "LDAP://" & strDN
            Dim mdeGrp = GetObject(mstrGrp)
            Return mdeGrp.Members.count
        Catch
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' The object is found by its exact cn; FindOne uses the first of any that share it. Only
    ''' direct memberOf entries are compared, by cn and ignoring case. Any error, including no
    ''' match, returns False.
    ''' </summary>
    Public Function Check_If_Member_Of_AD_Group(ByVal username As String, ByVal grouptoCheck As String) As Boolean

        Try

            ' Searches from the domain set by the last search, so its scope is the whole default
            ' naming context.
            Dim cPath As String = "LDAP://" & strDomain
            grouptoCheck = grouptoCheck.ToLower
            Using de As New DirectoryEntry(cPath), ds As New DirectorySearcher(de)
                ds.Filter = "(cn=" & EscapeLdapFilter(username) & ")"
                ds.PropertiesToLoad.Add("MemberOf")
                Dim result As SearchResult = ds.FindOne
                ' Walks the memberOf values from last to first and returns on the first match.
                For gplace = result.Properties("memberOf").Count - 1 To 0 Step -1
                    Dim Name As String = result.Properties.Item("MemberOf").Item(gplace)
                    ' Keeps the text before the first comma, drops "CN=", then lowercases and
                    ' trims it. For example, "CN=Sales,OU=G,DC=x" becomes "sales", which is
                    ' compared with the lowercased group name.
                    Name = Name.Substring(0, Name.IndexOf(",", 0))
                    Name = Name.Replace("CN=", "")
                    Name = Name.ToLower
                    Name = Name.Trim
                    If grouptoCheck = Name Then
                        Return True
                    End If
                Next
            End Using
            Return False
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Action is the ADSI group method name, "Add" or "Remove", and is given the member's ADsPath.
    ''' Returns True on success and False otherwise.
    ''' </summary>
    Public Function AddUserToGroup(ByVal deObject As DirectoryEntry, ByVal GroupName As String, ByVal Action As String) As Boolean
        ' This function is used to add or remove membership
        'to or from an Active Directory Group.
        Dim strMsg As String = Nothing

        Using de As DirectoryEntry = GetDEnt(strDomain)

            Using srDESearcher As New DirectorySearcher(de)

                ' Finds the target group by exact cn under the domain root, so GroupName must be a
                ' cn and not a DN.
                srDESearcher.Filter = "(&(objectClass=group)(cn=" & EscapeLdapFilter(GroupName) & "))"

                Dim srDESearchResult As SearchResult = srDESearcher.FindOne

                Using deGroup As New DirectoryEntry(srDESearchResult.Path)

                    Try
                        ' Invoke calls the ADSI group's Add or Remove method by name. A directory
                        ' error arrives wrapped in an exception whose inner exception carries the
                        ' directory message.
                        deGroup.Invoke(Action, _
                                       deObject.Path)
                        Return True

                    Catch exError As Exception

                        Try
                            ' Joins each message in the chain. When InnerException runs out,
                            ' reading Message on Nothing throws, and that exception is what passes
                            ' control to the Catch below. For example, a wrapper message plus an
                            ' inner "Access is denied." gives two lines.
                            While exError.Message <> Nothing
                                strMsg += exError.Message & vbCr
                                exError = exError.InnerException
                            End While
                        Catch
                            ' An access-denied error gets a specific prompt to restart with other
                            ' credentials.
                            If InStr(strMsg, "Access is denied") Then
                                Dim strText As String = "Access has been denied." & vbCr & vbCr & _
                                                        "Please restart this application with credentials" & vbCr & _
                                                        "authorized to make these changes."
                                Dim strCaption As String = "ATGM - Add,Remove or Change group memberships"
                                MessageBox.Show(strText, strCaption, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                                Return False
                            ElseIf (InStr(strMsg, "The server is unwilling") Or InStr(strMsg, "The object already exist")) _
                                Then
                            Else
                                ' Any other failure shows the whole joined message chain.
                                Dim eText As String = strMsg & vbCr
                                Dim eCaption As String = "ATGM - Add,Remove or Change group memberships"
                                MessageBox.Show(eText, eCaption, MessageBoxButtons.OK, MessageBoxIcon.Stop)


                            End If

                        End Try
                        Return False

                    End Try

                End Using

            End Using

        End Using


    End Function

    ''' <summary>
    ''' Decodes groupType flags. Scope is chosen by the first set bit in the order 1, 2, 4, then
    ''' universal, so only one scope name is returned. The security bit is the sign bit, so security
    ''' groups are negative. For example, -2147483646 gives "Global/Security", 2 gives
    ''' "Global/Distribution" and 0 gives "".
    ''' </summary>
    Public Function GetGroupType(ByVal intType As Int32) As String
        ' This function is used to determine the type
        'of group modeled per Microsoft's documented bitwise
        'flags for the property
        Dim strGType As String = Nothing

        If intType = 0 Then
            strGType = ""

        Else
            ' Use
            'and with mask. Because each mask does not overlap
            'with another, many will never be returned and there
            'is no fear of a different combination meaning
            'something different.

            If (intType And 1) Then
                strGType = "Built-In"

            ElseIf (intType And 2) Then
                strGType = "Global"

            ElseIf (intType And 4) Then
                strGType = "Local"

            ElseIf (intType And ActiveDs.ADS_GROUP_TYPE_ENUM.ADS_GROUP_TYPE_UNIVERSAL_GROUP) Then
                strGType = "Universal"

            End If 'Else Error - no or incorrect property bit set.

            If (intType And ActiveDs.ADS_GROUP_TYPE_ENUM.ADS_GROUP_TYPE_SECURITY_ENABLED) Then
                ' Use and with mask. Because each mask does not overlap
                'with another, many will never be returned and there
                'is no fear of a different combination meaning
                'something different.
                strGType = strGType & "/Security"

            Else
                strGType = strGType & "/Distribution"

            End If

        End If

        Return strGType

    End Function

    Private Sub lvMembers_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvMembers.MouseClick

        ' Shows the member context menu where the right-click landed.
        If e.Button = MouseButtons.Right Then

            cmUsers.Show(Me.lvMembers, New Point(e.X, e.Y))

        End If

    End Sub

    Private Sub lvGroups_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvGroups.MouseClick

        If e.Button = MouseButtons.Right Then

            cmGroups.Show(Me.lvGroups, New Point(e.X, e.Y))
        End If

    End Sub

    Public Sub lvMembers_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvMembers.DoubleClick

        ' Finds the row under the cursor. The child form is opened for that row, using its cn and
        ' its ADsPath from column 4.
        Dim pt As Point = lvMembers.PointToClient(Cursor.Position)
        Dim s As ListViewItem
        s = Me.lvMembers.GetItemAt(pt.X, pt.Y)
        strName = s.Text
        strUsersDN = s.SubItems(4).Text
        newFormMembers.Add(New frmGroupMemberships)
        newFormMembers(UWC).Show()
        UWC += 1
    End Sub

    Public Sub lvGroups_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvGroups.DoubleClick

        Dim pt As Point = lvGroups.PointToClient(Cursor.Position)
        Dim s As ListViewItem
        s = Me.lvGroups.GetItemAt(pt.X, pt.Y)
        ' Opens a new frmMembersOf for the clicked group after storing its cn in strGName. Earlier
        ' windows stay referenced in newFormGroups.
        strGName = s.Text
        newFormGroups.Add(New frmMembersOf)
        newFormGroups(GWC).Show()
        GWC += 1

    End Sub

    ''' <summary>
    ''' A new column sorts ascending, and a repeat click on the same column toggles the order.
    ''' </summary>
    Private Sub lvGroups_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvGroups.ColumnClick
        If e.Column <> sortColumn Then
            sortColumn = e.Column
            lvGroups.Sorting = System.Windows.Forms.SortOrder.Ascending
        ElseIf lvGroups.Sorting = System.Windows.Forms.SortOrder.Ascending Then
            lvGroups.Sorting = System.Windows.Forms.SortOrder.Descending
        Else
            lvGroups.Sorting = System.Windows.Forms.SortOrder.Ascending

        End If
        lvGroups.Sort()
        ' Assigning ListViewItemSorter sorts the list again with the new comparer. The Sort call
        ' above runs with whatever sorter was set before this click.
        lvGroups.ListViewItemSorter = New ListViewItemComparer(e.Column, lvGroups.Sorting)
    End Sub

    ''' <summary>
    ''' A missing property has a Nothing Value, so ToString throws and the Catch returns "".
    ''' </summary>
    Public Shared Function GetADProperty(ByVal de As DirectoryEntry, ByVal pName As String) As String
        ' An efficient AD info collection function
        ' Wraps the checking of null properties into a nice
        ' Format to let this program only have one line per
        ' property per user
        Dim strTempPropertyResult As String

        Try
            strTempPropertyResult = de.Properties(pName).Value.ToString

        Catch exError As Exception
            strTempPropertyResult = ""

        End Try

        Return strTempPropertyResult

    End Function

    Private Sub cmUsers_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmUsers.ItemClicked

        Dim tItemClicked As String = e.ClickedItem.Text

        ' Dispatches on the first letter of the menu item's text. "A" adds every selected member
        ' to every selected group and raises the group's column 2 count on each success; for
        ' example, two groups and three members make six calls.
        If Microsoft.VisualBasic.Left(tItemClicked, 1) = "A" And lvGroups.SelectedItems.Count > 0 And lvMembers.SelectedItems.Count > 0 Then
            For Each GRow In lvGroups.SelectedItems
                For Each MRow In lvMembers.SelectedItems
                    Using newDirectoryPath As DirectoryEntry = GetDEnt(MRow.SubItems(4).Text)
                        If AddUserToGroup(newDirectoryPath, GRow.SubItems(0).Text, "Add") Then GRow.SubItems(2).Text += 1

                    End Using
                Next
            Next

        ElseIf Microsoft.VisualBasic.Left(tItemClicked, 1) = "R" And lvGroups.SelectedItems.Count > 0 And lvMembers.SelectedItems.Count > 0 Then
            For Each GRow In lvGroups.SelectedItems
                For Each MRow In lvMembers.SelectedItems
                    Using newDirectoryPath As DirectoryEntry = GetDEnt(MRow.SubItems(4).Text)
                        If AddUserToGroup(newDirectoryPath, GRow.SubItems(0).Text, "Remove") Then GRow.SubItems(2).Text -= 1
                    End Using
                Next

            Next

        ElseIf Microsoft.VisualBasic.Left(tItemClicked, 1) = "C" And lvMembers.SelectedItems.Count = 1 Then

            frmJRGWiz.Show()

        ElseIf Microsoft.VisualBasic.Left(tItemClicked, 1) = "C" And lvMembers.SelectedItems.Count <> 1 Then

            MsgBox("You must select one, and only one, User to perform this acction")

        ElseIf Microsoft.VisualBasic.Left(tItemClicked, 1) = "M" Then
            Dim domainTree As New FormDomainTree
            domainTree.ShowDialog()

        Else
            MsgBox("You must select at least one User and one Group to perform this acction")

        End If

    End Sub

    ''' <summary>
    ''' Both locations pass through GetDEnt, so each may be a DN or an ADsPath. MoveTo keeps the
    ''' object's own relative name under the new parent.
    ''' </summary>
    Sub MoveObj(ByVal objectLocation As String, ByVal newLocation As String)
        ' A quick way to move an AD object to one of your specified OU's

        Dim deLocation As DirectoryEntry
        Dim deTempDes As DirectoryEntry
        Dim strRelativeName As String
        deLocation = GetDEnt(objectLocation)
        deTempDes = GetDEnt(newLocation)

        'Get the relative name from deLocation
        strRelativeName = deLocation.Name

        'Then add it to the newLocation by using the MoveTo method
        deLocation.MoveTo(deTempDes, strRelativeName)

        deTempDes.Close()
        deLocation.Close()

    End Sub

    ''' <summary>
    ''' Cursor.Current applies only while the handler is busy and reverts once the form processes
    ''' messages again.
    ''' </summary>
    Sub Hourglass(ByVal Show As Boolean)

        If Show = True Then

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Else

            System.Windows.Forms.Cursor.Current = Cursors.Default

        End If

    End Sub

    Private Sub AddToJobRoleGrpToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AddToJobRoleGrpToolStripMenuItem.Click
        If lvGroups.SelectedItems.Count = 0 Then Exit Sub
        ' Only the first selected group is compared with the searched group name, ignoring case.
        If lvGroups.SelectedItems(0).Text.ToUpper <> tbGroupName.Text.ToUpper Then
            For Each grp In lvGroups.SelectedItems

                ' Nests the searched group into each selected group. The listed members'
                ' now-redundant direct memberships are then removed, and the row is taken off the
                ' list.
                Call AddUserToGroup(deTargetGroup, grp.SubItems(0).Text, "Add")

                For Each user In lvMembers.Items
                    Using sDomain As DirectoryEntry = GetDEnt(user.SubItems(4).Text)
                        Call AddUserToGroup(sDomain, grp.Text, "remove")

                    End Using
                Next

                grp.Remove()

            Next
        Else
            Dim ceText As String = "You can not add a Job Role to itself." & vbCr & vbCr & _
                                    "Please select a different group" & vbCr & "and try again."
            Dim ceCaption As String = "ATGM - Add group to Job Role Group"
            MessageBox.Show(ceText, ceCaption, MessageBoxButtons.OK, MessageBoxIcon.Stop)

        End If

    End Sub

    Private Sub ThisGroupIsAMemberOfToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ThisGroupIsAMemberOfToolStripMenuItem.Click
        If lvGroups.SelectedItems.Count = 0 Then Exit Sub
        strName = lvGroups.SelectedItems(0).Text
        ' For a group row, column 4 holds its DN, which is passed on as strUsersDN.
        strUsersDN = lvGroups.SelectedItems(0).SubItems(4).Text
        newFormMembers.Add(New frmGroupMemberships)
        newFormMembers(UWC).Show()
        UWC += 1
    End Sub

    Private Sub btnShowJobRoles_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnShowJobRoles.Click
        frmSelectJobRole.Show()
    End Sub

    Private Sub tbGroupName_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles tbGroupName.LostFocus

        ' The name is uppercased, and the cn filter still matches because the directory compares
        ' cn without regard to case.
        tbGroupName.Text = tbGroupName.Text.ToUpper

    End Sub

    ''' <summary>
    ''' Clears all highlighting, then bolds and colours every group the clicked member belongs to
    ''' directly, with one directory query per group.
    ''' </summary>
    Private Sub lvMembers_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvMembers.Click

        Dim GRow As Int32 = 0
        Dim MRow As Int32 = 0

        Call Hourglass(True)
        ' Determine if We should highlight Appropriate Groups
        If lvMembers.SelectedItems.Count = 1 Then
            For Each GItem In lvGroups.Items
                lvGroups.Items(GRow).ForeColor = Color.Black
                GItem.Font = New Font(lvGroups.Font, FontStyle.Regular)
                GRow += 1
            Next

            ' Member rows are reset as well, clearing any highlighting left by a group click.
            For Each MItem In lvMembers.Items
                lvMembers.Items(MRow).ForeColor = Color.Black
                MItem.Font = New Font(lvMembers.Font, FontStyle.Regular)
                MRow += 1
            Next

            GRow = 0
            Dim pt As Point = lvMembers.PointToClient(Cursor.Position)
            Dim s As ListViewItem
            ' GetItemAt returns Nothing when the click is not on a row. The empty Catch then
            ' leaves everything unhighlighted.
            s = Me.lvMembers.GetItemAt(pt.X, pt.Y)

            Try
                Dim sName As String = s.SubItems(0).Text
                Dim gName As String = Nothing
                For Each G In lvGroups.Items
                    gName = lvGroups.Items(GRow).Text

                    ' The lookup is by cn, which matches because column 0 holds the member's cn.
                    If Check_If_Member_Of_AD_Group(sName, gName) Then
                        ' colr is not changed in this class, so the highlight colour is always
                        ' highlightColors(0), blue.
                        lvGroups.Items(GRow).ForeColor = highlightColors(colr)
                        G.Font = New Font(lvGroups.Font, FontStyle.Bold)

                    End If
                    GRow += 1
                Next

            Catch
            End Try

        Else
            Call Hourglass(True)

            For Each GItem In lvGroups.Items
                lvGroups.Items(GRow).ForeColor = Color.Black
                GItem.Font = New Font(lvGroups.Font, FontStyle.Regular)
                GRow += 1
            Next
        End If
        Call Hourglass(False)

    End Sub

    Private Sub lvGroups_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvGroups.Click

        Dim MRow As Int32 = 0
        Dim GRow As Int32

        Call Hourglass(True)
        ' Determine if We should highlight Appropriate Members
        If lvGroups.SelectedItems.Count = 1 Then
            For Each MItem In lvMembers.Items
                lvMembers.Items(MRow).ForeColor = Color.Black
                MItem.Font = New Font(lvMembers.Font, FontStyle.Regular)
                MRow += 1
            Next

            For Each GItem In lvGroups.Items
                lvGroups.Items(GRow).ForeColor = Color.Black
                GItem.Font = New Font(lvGroups.Font, FontStyle.Regular)
                GRow += 1
            Next

            MRow = 0
            Dim pt As Point = lvGroups.PointToClient(Cursor.Position)
            Dim s As ListViewItem
            s = Me.lvGroups.GetItemAt(pt.X, pt.Y)

            Try
                Dim gName As String = s.SubItems(0).Text
                Dim mName As String = Nothing
                For Each M In lvMembers.Items
                    mName = lvMembers.Items(MRow).Text

                    ' Checks the member's own direct memberOf for the clicked group's cn, so
                    ' members who belong only through nesting are not highlighted.
                    If Check_If_Member_Of_AD_Group(mName, gName) Then
                        lvMembers.Items(MRow).ForeColor = highlightColors(colr)
                        M.Font = New Font(lvGroups.Font, FontStyle.Bold)

                    End If
                    MRow += 1
                Next

            Catch
            End Try

        Else
            ' With zero or several groups selected, only the member highlighting is cleared.
            Call Hourglass(True)
            For Each MItem In lvMembers.Items
                lvMembers.Items(MRow).ForeColor = Color.Black
                MItem.Font = New Font(lvGroups.Font, FontStyle.Regular)
                MRow += 1
            Next

        End If

        Call Hourglass(False)

    End Sub

End Class
