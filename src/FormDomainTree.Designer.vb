<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormDomainTree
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormDomainTree))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnOK = New System.Windows.Forms.Button()
        Me.CNetHelpProvider = New System.Windows.Forms.HelpProvider()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.AdTreeView1 = New Cjwdev.ActiveDirectory.AdTreeView()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "ContainerImage")
        Me.ImageList1.Images.SetKeyName(1, "GroupImage")
        Me.ImageList1.Images.SetKeyName(2, "OrgImage")
        Me.ImageList1.Images.SetKeyName(3, "RootImage")
        Me.ImageList1.Images.SetKeyName(4, "UserImage")
        '
        'btnOK
        '
        Me.btnOK.Enabled = False
        Me.CNetHelpProvider.SetHelpKeyword(Me.btnOK, "UserProvisioningTool_Form_frmDomainTree.htm#frmDomainTree_btnOK")
        Me.CNetHelpProvider.SetHelpNavigator(Me.btnOK, System.Windows.Forms.HelpNavigator.Topic)
        Me.btnOK.Location = New System.Drawing.Point(155, 699)
        Me.btnOK.Name = "btnOK"
        Me.CNetHelpProvider.SetShowHelp(Me.btnOK, True)
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'CNetHelpProvider
        '
        Me.CNetHelpProvider.HelpNamespace = "UserProvisioningTool.chm"
        '
        'btnCancel
        '
        Me.CNetHelpProvider.SetHelpKeyword(Me.btnCancel, "UserProvisioningTool_Form_frmDomainTree.htm#frmDomainTree_btnCancel")
        Me.CNetHelpProvider.SetHelpNavigator(Me.btnCancel, System.Windows.Forms.HelpNavigator.Topic)
        Me.btnCancel.Location = New System.Drawing.Point(248, 699)
        Me.btnCancel.Name = "btnCancel"
        Me.CNetHelpProvider.SetShowHelp(Me.btnCancel, True)
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "Close"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'AdTreeView1
        '
        Me.AdTreeView1.AllowDrop = True
        Me.AdTreeView1.AuthPassword = "<password>"
        Me.AdTreeView1.AuthUsername = "<username>"
        Me.AdTreeView1.ExpandGroups = False
        Me.CNetHelpProvider.SetHelpKeyword(Me.AdTreeView1, "UserProvisioningTool_Form_frmDomainTree.htm#frmDomainTree_AdTreeView1")
        Me.CNetHelpProvider.SetHelpNavigator(Me.AdTreeView1, System.Windows.Forms.HelpNavigator.Topic)
        Me.AdTreeView1.ImageIndex = 0
        Me.AdTreeView1.ImageList = Me.ImageList1
        Me.AdTreeView1.LdapPrefix = ""
        Me.AdTreeView1.LoadOnDemand = True
        Me.AdTreeView1.Location = New System.Drawing.Point(1, 1)
        Me.AdTreeView1.Name = "AdTreeView1"
        Me.AdTreeView1.SelectedImageIndex = 0
        Me.AdTreeView1.SelectedNode = Nothing
        Me.AdTreeView1.ShowContainersAndOUsOnly = True
        Me.CNetHelpProvider.SetShowHelp(Me.AdTreeView1, True)
        Me.AdTreeView1.Size = New System.Drawing.Size(477, 692)
        Me.AdTreeView1.TabIndex = 9
        '
        'FormDomainTree
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(479, 728)
        Me.Controls.Add(Me.AdTreeView1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Name = "FormDomainTree"
        Me.Text = "Browse to select new location. Click OK when ready."
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CNetHelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents AdTreeView1 As Cjwdev.ActiveDirectory.AdTreeView
End Class
