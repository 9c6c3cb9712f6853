<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJRGWiz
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmJRGWiz))
        Me.Wizard1 = New LogicNP.ShellObjects.Wizard
        Me.pageWelcome = New LogicNP.ShellObjects.WizardPage
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.pageGroupName = New LogicNP.ShellObjects.WizardPage
        Me.gbBuildJRGname = New System.Windows.Forms.GroupBox
        Me.lblJRGN = New System.Windows.Forms.Label
        Me.tbJRGN = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.tbJobCode = New System.Windows.Forms.TextBox
        Me.lblJobCode = New System.Windows.Forms.Label
        Me.lblDept2 = New System.Windows.Forms.Label
        Me.tbDept = New System.Windows.Forms.TextBox
        Me.lblDept = New System.Windows.Forms.Label
        Me.lblSite2 = New System.Windows.Forms.Label
        Me.tbSite = New System.Windows.Forms.TextBox
        Me.lblSite = New System.Windows.Forms.Label
        Me.rtbCriteria = New System.Windows.Forms.RichTextBox
        Me.pageDepartment = New LogicNP.ShellObjects.WizardPage
        Me.gbTeamAndDept = New System.Windows.Forms.GroupBox
        Me.lblUsersTeam2 = New System.Windows.Forms.Label
        Me.lblUSersDepartment2 = New System.Windows.Forms.Label
        Me.tbUsersTeam = New System.Windows.Forms.TextBox
        Me.tbUsersDepartment = New System.Windows.Forms.TextBox
        Me.lblUsersTeam = New System.Windows.Forms.Label
        Me.lblUsersDepartment = New System.Windows.Forms.Label
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        CType(Me.Wizard1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Wizard1.SuspendLayout()
        Me.pageWelcome.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pageGroupName.SuspendLayout()
        Me.gbBuildJRGname.SuspendLayout()
        Me.pageDepartment.SuspendLayout()
        Me.gbTeamAndDept.SuspendLayout()
        Me.SuspendLayout()
        '
        'Wizard1
        '
        Me.Wizard1.Location = New System.Drawing.Point(1, 1)
        Me.Wizard1.Name = "Wizard1"
        Me.Wizard1.Pages.AddRange(New LogicNP.ShellObjects.WizardPage() {Me.pageWelcome, Me.pageGroupName, Me.pageDepartment})
        Me.Wizard1.Size = New System.Drawing.Size(731, 489)
        Me.Wizard1.TabIndex = 0
        '
        'pageWelcome
        '
        Me.pageWelcome.BackColor = System.Drawing.Color.White
        Me.pageWelcome.Controls.Add(Me.PictureBox1)
        Me.pageWelcome.Controls.Add(Me.Label1)
        Me.pageWelcome.Controls.Add(Me.Label2)
        Me.pageWelcome.Controls.Add(Me.Label3)
        Me.pageWelcome.HelpButtonEnabled = LogicNP.ShellObjects.AutoBoolean.[True]
        Me.pageWelcome.HelpButtonVisible = LogicNP.ShellObjects.AutoBoolean.[True]
        Me.pageWelcome.Location = New System.Drawing.Point(0, 0)
        Me.pageWelcome.Name = "pageWelcome"
        Me.pageWelcome.PageType = LogicNP.ShellObjects.WizardPageType.Custom
        Me.pageWelcome.Size = New System.Drawing.Size(731, 439)
        Me.pageWelcome.TabIndex = 8
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Left
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(200, 439)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 16.0!)
        Me.Label1.Location = New System.Drawing.Point(210, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(823, 80)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Welcome to the Create a Job Role Wizard"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(210, 90)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(823, 50)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Using the rights and permissioms of the user you've selected, a job role group wi" & _
            "th these same abilities will be created."
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(210, 566)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(823, 25)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "To continue, click Next"
        '
        'pageGroupName
        '
        Me.pageGroupName.Caption = "Provide the new Job Role Group's name"
        Me.pageGroupName.Controls.Add(Me.gbBuildJRGname)
        Me.pageGroupName.Controls.Add(Me.rtbCriteria)
        Me.pageGroupName.Description = "Create a new job role group name using the following criteria"
        Me.pageGroupName.HelpButtonEnabled = LogicNP.ShellObjects.AutoBoolean.[True]
        Me.pageGroupName.HelpButtonVisible = LogicNP.ShellObjects.AutoBoolean.[True]
        Me.pageGroupName.Location = New System.Drawing.Point(0, 60)
        Me.pageGroupName.Name = "pageGroupName"
        Me.pageGroupName.Size = New System.Drawing.Size(731, 379)
        Me.pageGroupName.TabIndex = 9
        '
        'gbBuildJRGname
        '
        Me.gbBuildJRGname.Controls.Add(Me.lblJRGN)
        Me.gbBuildJRGname.Controls.Add(Me.tbJRGN)
        Me.gbBuildJRGname.Controls.Add(Me.Label4)
        Me.gbBuildJRGname.Controls.Add(Me.tbJobCode)
        Me.gbBuildJRGname.Controls.Add(Me.lblJobCode)
        Me.gbBuildJRGname.Controls.Add(Me.lblDept2)
        Me.gbBuildJRGname.Controls.Add(Me.tbDept)
        Me.gbBuildJRGname.Controls.Add(Me.lblDept)
        Me.gbBuildJRGname.Controls.Add(Me.lblSite2)
        Me.gbBuildJRGname.Controls.Add(Me.tbSite)
        Me.gbBuildJRGname.Controls.Add(Me.lblSite)
        Me.gbBuildJRGname.Location = New System.Drawing.Point(3, 225)
        Me.gbBuildJRGname.Name = "gbBuildJRGname"
        Me.gbBuildJRGname.Size = New System.Drawing.Size(771, 146)
        Me.gbBuildJRGname.TabIndex = 3
        Me.gbBuildJRGname.TabStop = False
        '
        'lblJRGN
        '
        Me.lblJRGN.AutoSize = True
        Me.lblJRGN.Location = New System.Drawing.Point(2, 115)
        Me.lblJRGN.Name = "lblJRGN"
        Me.lblJRGN.Size = New System.Drawing.Size(109, 13)
        Me.lblJRGN.TabIndex = 24
        Me.lblJRGN.Text = "New Job Role Group:"
        '
        'tbJRGN
        '
        Me.tbJRGN.Enabled = False
        Me.tbJRGN.Location = New System.Drawing.Point(111, 112)
        Me.tbJRGN.Name = "tbJRGN"
        Me.tbJRGN.ReadOnly = True
        Me.tbJRGN.Size = New System.Drawing.Size(235, 20)
        Me.tbJRGN.TabIndex = 23
        Me.tbJRGN.Text = "New Job Role group's name will be shown here."
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(241, 83)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(486, 13)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "A unique Identifier for this group. I usually use a 3 letter abreviation like DST " & _
            "(Desktop Services Team)"
        '
        'tbJobCode
        '
        Me.tbJobCode.Location = New System.Drawing.Point(111, 81)
        Me.tbJobCode.Name = "tbJobCode"
        Me.tbJobCode.Size = New System.Drawing.Size(120, 20)
        Me.tbJobCode.TabIndex = 21
        '
        'lblJobCode
        '
        Me.lblJobCode.AutoSize = True
        Me.lblJobCode.Location = New System.Drawing.Point(54, 83)
        Me.lblJobCode.Name = "lblJobCode"
        Me.lblJobCode.Size = New System.Drawing.Size(55, 13)
        Me.lblJobCode.TabIndex = 20
        Me.lblJobCode.Text = "Job Code:"
        '
        'lblDept2
        '
        Me.lblDept2.AutoSize = True
        Me.lblDept2.Location = New System.Drawing.Point(239, 55)
        Me.lblDept2.Name = "lblDept2"
        Me.lblDept2.Size = New System.Drawing.Size(468, 13)
        Me.lblDept2.TabIndex = 19
        Me.lblDept2.Text = "The department in which you wish to create the job role (Selected Users departmen" & _
            "t is the default)"
        '
        'tbDept
        '
        Me.tbDept.Location = New System.Drawing.Point(111, 51)
        Me.tbDept.Name = "tbDept"
        Me.tbDept.Size = New System.Drawing.Size(120, 20)
        Me.tbDept.TabIndex = 18
        '
        'lblDept
        '
        Me.lblDept.AutoSize = True
        Me.lblDept.Location = New System.Drawing.Point(44, 53)
        Me.lblDept.Name = "lblDept"
        Me.lblDept.Size = New System.Drawing.Size(65, 13)
        Me.lblDept.TabIndex = 17
        Me.lblDept.Text = "Department:"
        '
        'lblSite2
        '
        Me.lblSite2.AutoSize = True
        Me.lblSite2.Location = New System.Drawing.Point(239, 25)
        Me.lblSite2.Name = "lblSite2"
        Me.lblSite2.Size = New System.Drawing.Size(347, 13)
        Me.lblSite2.TabIndex = 16
        Me.lblSite2.Text = "Typically four characters that specify your location. (HART is the default)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'tbSite
        '
        Me.tbSite.Location = New System.Drawing.Point(111, 21)
        Me.tbSite.Name = "tbSite"
        Me.tbSite.Size = New System.Drawing.Size(120, 20)
        Me.tbSite.TabIndex = 15
        Me.tbSite.Text = "HART"
        '
        'lblSite
        '
        Me.lblSite.AutoSize = True
        Me.lblSite.Location = New System.Drawing.Point(79, 22)
        Me.lblSite.Name = "lblSite"
        Me.lblSite.Size = New System.Drawing.Size(28, 13)
        Me.lblSite.TabIndex = 14
        Me.lblSite.Text = "Site:"
        '
        'rtbCriteria
        '
        Me.rtbCriteria.BackColor = System.Drawing.SystemColors.Menu
        Me.rtbCriteria.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtbCriteria.Location = New System.Drawing.Point(10, 3)
        Me.rtbCriteria.Name = "rtbCriteria"
        Me.rtbCriteria.ReadOnly = True
        Me.rtbCriteria.Size = New System.Drawing.Size(686, 226)
        Me.rtbCriteria.TabIndex = 2
        Me.rtbCriteria.Text = resources.GetString("rtbCriteria.Text")
        '
        'pageDepartment
        '
        Me.pageDepartment.Caption = "Provide the Team & Department Names"
        Me.pageDepartment.Controls.Add(Me.gbTeamAndDept)
        Me.pageDepartment.Description = "On this page youe specify the team and department data used to populate users fi" & _
            "elds."
        Me.pageDepartment.HelpButtonVisible = LogicNP.ShellObjects.AutoBoolean.[True]
        Me.pageDepartment.Location = New System.Drawing.Point(0, 60)
        Me.pageDepartment.Name = "pageDepartment"
        Me.pageDepartment.Size = New System.Drawing.Size(731, 379)
        Me.pageDepartment.TabIndex = 10
        '
        'gbTeamAndDept
        '
        Me.gbTeamAndDept.Controls.Add(Me.lblUsersTeam2)
        Me.gbTeamAndDept.Controls.Add(Me.lblUSersDepartment2)
        Me.gbTeamAndDept.Controls.Add(Me.tbUsersTeam)
        Me.gbTeamAndDept.Controls.Add(Me.tbUsersDepartment)
        Me.gbTeamAndDept.Controls.Add(Me.lblUsersTeam)
        Me.gbTeamAndDept.Controls.Add(Me.lblUsersDepartment)
        Me.gbTeamAndDept.Controls.Add(Me.RichTextBox1)
        Me.gbTeamAndDept.Location = New System.Drawing.Point(4, 4)
        Me.gbTeamAndDept.Name = "gbTeamAndDept"
        Me.gbTeamAndDept.Size = New System.Drawing.Size(724, 429)
        Me.gbTeamAndDept.TabIndex = 0
        Me.gbTeamAndDept.TabStop = False
        '
        'lblUsersTeam2
        '
        Me.lblUsersTeam2.AutoSize = True
        Me.lblUsersTeam2.Location = New System.Drawing.Point(120, 248)
        Me.lblUsersTeam2.Name = "lblUsersTeam2"
        Me.lblUsersTeam2.Size = New System.Drawing.Size(312, 13)
        Me.lblUsersTeam2.TabIndex = 6
        Me.lblUsersTeam2.Text = "Populates the Job Title field of each user created with this group."
        '
        'lblUSersDepartment2
        '
        Me.lblUSersDepartment2.AutoSize = True
        Me.lblUSersDepartment2.Location = New System.Drawing.Point(120, 199)
        Me.lblUSersDepartment2.Name = "lblUSersDepartment2"
        Me.lblUSersDepartment2.Size = New System.Drawing.Size(324, 13)
        Me.lblUSersDepartment2.TabIndex = 5
        Me.lblUSersDepartment2.Text = "Populates the Department field of each user created with this group"
        '
        'tbUsersTeam
        '
        Me.tbUsersTeam.Location = New System.Drawing.Point(119, 227)
        Me.tbUsersTeam.Name = "tbUsersTeam"
        Me.tbUsersTeam.Size = New System.Drawing.Size(333, 20)
        Me.tbUsersTeam.TabIndex = 4
        '
        'tbUsersDepartment
        '
        Me.tbUsersDepartment.Location = New System.Drawing.Point(119, 179)
        Me.tbUsersDepartment.Name = "tbUsersDepartment"
        Me.tbUsersDepartment.Size = New System.Drawing.Size(333, 20)
        Me.tbUsersDepartment.TabIndex = 3
        '
        'lblUsersTeam
        '
        Me.lblUsersTeam.AutoSize = True
        Me.lblUsersTeam.Location = New System.Drawing.Point(50, 229)
        Me.lblUsersTeam.Name = "lblUsersTeam"
        Me.lblUsersTeam.Size = New System.Drawing.Size(68, 13)
        Me.lblUsersTeam.TabIndex = 2
        Me.lblUsersTeam.Text = "Team Name:"
        '
        'lblUsersDepartment
        '
        Me.lblUsersDepartment.AutoSize = True
        Me.lblUsersDepartment.Location = New System.Drawing.Point(23, 181)
        Me.lblUsersDepartment.Name = "lblUsersDepartment"
        Me.lblUsersDepartment.Size = New System.Drawing.Size(95, 13)
        Me.lblUsersDepartment.TabIndex = 1
        Me.lblUsersDepartment.Text = "Users Department:"
        '
        'RichTextBox1
        '
        Me.RichTextBox1.BackColor = System.Drawing.SystemColors.Menu
        Me.RichTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox1.Location = New System.Drawing.Point(6, 19)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ReadOnly = True
        Me.RichTextBox1.Size = New System.Drawing.Size(729, 150)
        Me.RichTextBox1.TabIndex = 0
        Me.RichTextBox1.Text = resources.GetString("RichTextBox1.Text")
        '
        'frmJRGWiz
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(733, 491)
        Me.Controls.Add(Me.Wizard1)
        Me.Name = "frmJRGWiz"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.Text = "Job Role Creation Wizzard"
        CType(Me.Wizard1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Wizard1.ResumeLayout(False)
        Me.Wizard1.PerformLayout()
        Me.pageWelcome.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pageGroupName.ResumeLayout(False)
        Me.gbBuildJRGname.ResumeLayout(False)
        Me.gbBuildJRGname.PerformLayout()
        Me.pageDepartment.ResumeLayout(False)
        Me.gbTeamAndDept.ResumeLayout(False)
        Me.gbTeamAndDept.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Wizard1 As LogicNP.ShellObjects.Wizard
    Friend WithEvents pageWelcome As LogicNP.ShellObjects.WizardPage
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pageGroupName As LogicNP.ShellObjects.WizardPage
    Friend WithEvents pageDepartment As LogicNP.ShellObjects.WizardPage
    Friend WithEvents rtbCriteria As System.Windows.Forms.RichTextBox
    Friend WithEvents gbBuildJRGname As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tbJobCode As System.Windows.Forms.TextBox
    Friend WithEvents lblJobCode As System.Windows.Forms.Label
    Friend WithEvents lblDept2 As System.Windows.Forms.Label
    Friend WithEvents tbDept As System.Windows.Forms.TextBox
    Friend WithEvents lblDept As System.Windows.Forms.Label
    Friend WithEvents lblSite2 As System.Windows.Forms.Label
    Friend WithEvents tbSite As System.Windows.Forms.TextBox
    Friend WithEvents lblSite As System.Windows.Forms.Label
    Friend WithEvents gbTeamAndDept As System.Windows.Forms.GroupBox
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents tbUsersTeam As System.Windows.Forms.TextBox
    Friend WithEvents tbUsersDepartment As System.Windows.Forms.TextBox
    Friend WithEvents lblUsersTeam As System.Windows.Forms.Label
    Friend WithEvents lblUsersDepartment As System.Windows.Forms.Label
    Friend WithEvents lblJRGN As System.Windows.Forms.Label
    Friend WithEvents tbJRGN As System.Windows.Forms.TextBox
    Friend WithEvents lblUsersTeam2 As System.Windows.Forms.Label
    Friend WithEvents lblUSersDepartment2 As System.Windows.Forms.Label
End Class
