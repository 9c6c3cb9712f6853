<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectJobRole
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
        Me.lbJobRoles = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'lbJobRoles
        '
        Me.lbJobRoles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbJobRoles.Location = New System.Drawing.Point(0, 0)
        Me.lbJobRoles.Name = "lbJobRoles"
        Me.lbJobRoles.Size = New System.Drawing.Size(300, 400)
        Me.lbJobRoles.TabIndex = 0
        '
        'frmSelectJobRole
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(300, 400)
        Me.Controls.Add(Me.lbJobRoles)
        Me.Name = "frmSelectJobRole"
        Me.Text = "Double-click a Job Role to search it"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbJobRoles As System.Windows.Forms.ListBox
End Class
