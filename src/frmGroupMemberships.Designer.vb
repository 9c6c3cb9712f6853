<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGroupMemberships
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
        Me.lvGroupMemberships = New System.Windows.Forms.ListView()
        Me.chGName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chGDescription = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.SuspendLayout()
        '
        'lvGroupMemberships
        '
        Me.lvGroupMemberships.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chGName, Me.chGDescription})
        Me.lvGroupMemberships.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvGroupMemberships.Location = New System.Drawing.Point(0, 0)
        Me.lvGroupMemberships.Name = "lvGroupMemberships"
        Me.lvGroupMemberships.Size = New System.Drawing.Size(637, 530)
        Me.lvGroupMemberships.TabIndex = 0
        Me.lvGroupMemberships.UseCompatibleStateImageBehavior = False
        Me.lvGroupMemberships.View = System.Windows.Forms.View.Details
        '
        'chGName
        '
        Me.chGName.Text = "Name:"
        Me.chGName.Width = 148
        '
        'chGDescription
        '
        Me.chGDescription.Text = "Description:"
        Me.chGDescription.Width = 485
        '
        'frmGroupMemberships
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(637, 530)
        Me.Controls.Add(Me.lvGroupMemberships)
        Me.Name = "frmGroupMemberships"
        Me.Text = "Group Memberships"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvGroupMemberships As System.Windows.Forms.ListView
    Friend WithEvents chGName As System.Windows.Forms.ColumnHeader
    Friend WithEvents chGDescription As System.Windows.Forms.ColumnHeader
End Class
