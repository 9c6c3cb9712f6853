<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMembersOf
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
        Me.lvMembersOf = New System.Windows.Forms.ListView()
        Me.chMName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.chMDescription = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.SuspendLayout()
        '
        'lvMembersOf
        '
        Me.lvMembersOf.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chMName, Me.chMDescription})
        Me.lvMembersOf.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvMembersOf.Location = New System.Drawing.Point(0, 0)
        Me.lvMembersOf.Name = "lvMembersOf"
        Me.lvMembersOf.Size = New System.Drawing.Size(637, 530)
        Me.lvMembersOf.TabIndex = 0
        Me.lvMembersOf.UseCompatibleStateImageBehavior = False
        Me.lvMembersOf.View = System.Windows.Forms.View.Details
        '
        'chMName
        '
        Me.chMName.Text = "Name:"
        Me.chMName.Width = 148
        '
        'chMDescription
        '
        Me.chMDescription.Text = "Description:"
        Me.chMDescription.Width = 485
        '
        'frmMembersOf
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(637, 530)
        Me.Controls.Add(Me.lvMembersOf)
        Me.Name = "frmMembersOf"
        Me.Text = "Member(s)"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvMembersOf As System.Windows.Forms.ListView
    Friend WithEvents chMName As System.Windows.Forms.ColumnHeader
    Friend WithEvents chMDescription As System.Windows.Forms.ColumnHeader
End Class
