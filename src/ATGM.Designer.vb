<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ATGM
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.lblTeam = New System.Windows.Forms.Label
        Me.tbGroupName = New System.Windows.Forms.TextBox
        Me.btnSearch = New System.Windows.Forms.Button
        Me.lvMembers = New System.Windows.Forms.ListView
        Me.chMembersName = New System.Windows.Forms.ColumnHeader
        Me.chType = New System.Windows.Forms.ColumnHeader
        Me.chDescription = New System.Windows.Forms.ColumnHeader
        Me.chLocation = New System.Windows.Forms.ColumnHeader
        Me.chUsersDN = New System.Windows.Forms.ColumnHeader
        Me.lvGroups = New System.Windows.Forms.ListView
        Me.chGroupName = New System.Windows.Forms.ColumnHeader
        Me.chGroupDescription = New System.Windows.Forms.ColumnHeader
        Me.chMembers = New System.Windows.Forms.ColumnHeader
        Me.chTotalMembers = New System.Windows.Forms.ColumnHeader
        Me.GroupDN = New System.Windows.Forms.ColumnHeader
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnShowJobRoles = New System.Windows.Forms.Button
        Me.lblNoOfMembers = New System.Windows.Forms.Label
        Me.cmUsers = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddUsersToGroupsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RemoveUsersFromGroupsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MoveUserToAnotherOUToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CreateJobRoleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.cmGroups = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddToJobRoleGrpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ThisGroupIsAMemberOfToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GroupBox1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.cmUsers.SuspendLayout()
        Me.cmGroups.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTeam
        '
        Me.lblTeam.AutoSize = True
        Me.lblTeam.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblTeam.Location = New System.Drawing.Point(3, 16)
        Me.lblTeam.Name = "lblTeam"
        Me.lblTeam.Size = New System.Drawing.Size(73, 13)
        Me.lblTeam.TabIndex = 0
        Me.lblTeam.Text = "Target Group:"
        '
        'tbGroupName
        '
        Me.tbGroupName.Location = New System.Drawing.Point(78, 14)
        Me.tbGroupName.Margin = New System.Windows.Forms.Padding(0)
        Me.tbGroupName.Name = "tbGroupName"
        Me.tbGroupName.Size = New System.Drawing.Size(224, 20)
        Me.tbGroupName.TabIndex = 1
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(490, 14)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(96, 23)
        Me.btnSearch.TabIndex = 6
        Me.btnSearch.Text = "Search"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'lvMembers
        '
        Me.lvMembers.AllowColumnReorder = True
        Me.lvMembers.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvMembers.BackColor = System.Drawing.SystemColors.Window
        Me.lvMembers.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chMembersName, Me.chType, Me.chDescription, Me.chLocation, Me.chUsersDN})
        Me.lvMembers.FullRowSelect = True
        Me.lvMembers.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvMembers.HideSelection = False
        Me.lvMembers.Location = New System.Drawing.Point(0, 29)
        Me.lvMembers.Name = "lvMembers"
        Me.lvMembers.Size = New System.Drawing.Size(1116, 383)
        Me.lvMembers.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvMembers.TabIndex = 22
        Me.lvMembers.UseCompatibleStateImageBehavior = False
        Me.lvMembers.View = System.Windows.Forms.View.Details
        '
        'chMembersName
        '
        Me.chMembersName.Text = "Members"
        Me.chMembersName.Width = 129
        '
        'chType
        '
        Me.chType.Text = "Total Groups"
        Me.chType.Width = 79
        '
        'chDescription
        '
        Me.chDescription.Text = "Description"
        Me.chDescription.Width = 144
        '
        'chLocation
        '
        Me.chLocation.Text = "Parent Organazationl Unit"
        Me.chLocation.Width = 821
        '
        'chUsersDN
        '
        Me.chUsersDN.Text = "Users DN"
        Me.chUsersDN.Width = 0
        '
        'lvGroups
        '
        Me.lvGroups.AllowColumnReorder = True
        Me.lvGroups.BackColor = System.Drawing.SystemColors.Window
        Me.lvGroups.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chGroupName, Me.chGroupDescription, Me.chMembers, Me.chTotalMembers, Me.GroupDN})
        Me.lvGroups.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvGroups.FullRowSelect = True
        Me.lvGroups.HideSelection = False
        Me.lvGroups.Location = New System.Drawing.Point(0, 0)
        Me.lvGroups.Name = "lvGroups"
        Me.lvGroups.Size = New System.Drawing.Size(1116, 504)
        Me.lvGroups.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvGroups.TabIndex = 23
        Me.lvGroups.UseCompatibleStateImageBehavior = False
        Me.lvGroups.View = System.Windows.Forms.View.Details
        '
        'chGroupName
        '
        Me.chGroupName.Text = "Name: (BOLD indicates target group is in this group)"
        Me.chGroupName.Width = 267
        '
        'chGroupDescription
        '
        Me.chGroupDescription.Text = "Description"
        Me.chGroupDescription.Width = 413
        '
        'chMembers
        '
        Me.chMembers.Text = "Target Group Members"
        Me.chMembers.Width = 122
        '
        'chTotalMembers
        '
        Me.chTotalMembers.Text = "Total Members"
        Me.chTotalMembers.Width = 90
        '
        'GroupDN
        '
        Me.GroupDN.Text = "Group DN"
        Me.GroupDN.Width = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.SplitContainer1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1122, 941)
        Me.GroupBox1.TabIndex = 24
        Me.GroupBox1.TabStop = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 16)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.lvMembers)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.lvGroups)
        Me.SplitContainer1.Size = New System.Drawing.Size(1116, 922)
        Me.SplitContainer1.SplitterDistance = 414
        Me.SplitContainer1.TabIndex = 25
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.btnShowJobRoles)
        Me.GroupBox2.Controls.Add(Me.lblNoOfMembers)
        Me.GroupBox2.Controls.Add(Me.btnSearch)
        Me.GroupBox2.Controls.Add(Me.tbGroupName)
        Me.GroupBox2.Controls.Add(Me.lblTeam)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox2.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1122, 44)
        Me.GroupBox2.TabIndex = 26
        Me.GroupBox2.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(704, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(229, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Click on a group's name to higlight its members."
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(704, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(334, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Click on a user's name to highlight their individual group memberships."
        '
        'btnShowJobRoles
        '
        Me.btnShowJobRoles.Location = New System.Drawing.Point(593, 14)
        Me.btnShowJobRoles.Name = "btnShowJobRoles"
        Me.btnShowJobRoles.Size = New System.Drawing.Size(96, 23)
        Me.btnShowJobRoles.TabIndex = 8
        Me.btnShowJobRoles.Text = "Select Job Role"
        Me.btnShowJobRoles.UseVisualStyleBackColor = True
        '
        'lblNoOfMembers
        '
        Me.lblNoOfMembers.AutoSize = True
        Me.lblNoOfMembers.Location = New System.Drawing.Point(305, 18)
        Me.lblNoOfMembers.Name = "lblNoOfMembers"
        Me.lblNoOfMembers.Size = New System.Drawing.Size(0, 13)
        Me.lblNoOfMembers.TabIndex = 7
        '
        'cmUsers
        '
        Me.cmUsers.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddUsersToGroupsToolStripMenuItem, Me.RemoveUsersFromGroupsToolStripMenuItem, Me.MoveUserToAnotherOUToolStripMenuItem, Me.CreateJobRoleToolStripMenuItem})
        Me.cmUsers.Name = "ContextMenuStrip1"
        Me.cmUsers.Size = New System.Drawing.Size(235, 114)
        '
        'AddUsersToGroupsToolStripMenuItem
        '
        Me.AddUsersToGroupsToolStripMenuItem.Name = "AddUsersToGroupsToolStripMenuItem"
        Me.AddUsersToGroupsToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.AddUsersToGroupsToolStripMenuItem.Text = "Add User(s) to Group(s)"
        '
        'RemoveUsersFromGroupsToolStripMenuItem
        '
        Me.RemoveUsersFromGroupsToolStripMenuItem.Name = "RemoveUsersFromGroupsToolStripMenuItem"
        Me.RemoveUsersFromGroupsToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.RemoveUsersFromGroupsToolStripMenuItem.Text = "Remove User(s) from Group(s)"
        '
        'MoveUserToAnotherOUToolStripMenuItem
        '
        Me.MoveUserToAnotherOUToolStripMenuItem.Name = "MoveUserToAnotherOUToolStripMenuItem"
        Me.MoveUserToAnotherOUToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.MoveUserToAnotherOUToolStripMenuItem.Text = "Move User to another OU"
        '
        'CreateJobRoleToolStripMenuItem
        '
        Me.CreateJobRoleToolStripMenuItem.Name = "CreateJobRoleToolStripMenuItem"
        Me.CreateJobRoleToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.CreateJobRoleToolStripMenuItem.Text = "Create Job Role"
        '
        'cmGroups
        '
        Me.cmGroups.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddToJobRoleGrpToolStripMenuItem, Me.ThisGroupIsAMemberOfToolStripMenuItem})
        Me.cmGroups.Name = "cmGroups"
        Me.cmGroups.Size = New System.Drawing.Size(409, 48)
        '
        'AddToJobRoleGrpToolStripMenuItem
        '
        Me.AddToJobRoleGrpToolStripMenuItem.Name = "AddToJobRoleGrpToolStripMenuItem"
        Me.AddToJobRoleGrpToolStripMenuItem.Size = New System.Drawing.Size(408, 22)
        Me.AddToJobRoleGrpToolStripMenuItem.Text = "Make TG a MemberOf(Add this group(s) to the Job Role Group)"
        '
        'ThisGroupIsAMemberOfToolStripMenuItem
        '
        Me.ThisGroupIsAMemberOfToolStripMenuItem.Name = "ThisGroupIsAMemberOfToolStripMenuItem"
        Me.ThisGroupIsAMemberOfToolStripMenuItem.Size = New System.Drawing.Size(408, 22)
        Me.ThisGroupIsAMemberOfToolStripMenuItem.Text = "This group is a member of"
        '
        'ATGM
        '
        Me.AcceptButton = Me.btnSearch
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1122, 941)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "ATGM"
        Me.Text = "Aggregate Team Group Memberships"
        Me.GroupBox1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.cmUsers.ResumeLayout(False)
        Me.cmGroups.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTeam As System.Windows.Forms.Label
    Friend WithEvents tbGroupName As System.Windows.Forms.TextBox
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents lvMembers As System.Windows.Forms.ListView
    Friend WithEvents chMembersName As System.Windows.Forms.ColumnHeader
    Friend WithEvents chType As System.Windows.Forms.ColumnHeader
    Friend WithEvents chDescription As System.Windows.Forms.ColumnHeader
    Friend WithEvents chLocation As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvGroups As System.Windows.Forms.ListView
    Friend WithEvents chGroupName As System.Windows.Forms.ColumnHeader
    Friend WithEvents chGroupDescription As System.Windows.Forms.ColumnHeader
    Friend WithEvents chMembers As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblNoOfMembers As System.Windows.Forms.Label
    Friend WithEvents chTotalMembers As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmUsers As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddUsersToGroupsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveUsersFromGroupsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmGroups As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddToJobRoleGrpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThisGroupIsAMemberOfToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveUserToAnotherOUToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chUsersDN As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnShowJobRoles As System.Windows.Forms.Button
    Friend WithEvents GroupDN As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CreateJobRoleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
