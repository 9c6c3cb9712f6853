' Loads a directory tree of one fixed LDAP domain, enables OK once a node is selected, and on OK
' moves each item selected in ATGM.lvMembers into the chosen container, rewriting the item's
' location and DN columns. A failed move collects the messages along its exception chain and shows
' them.
Imports Cjwdev.ActiveDirectory
Public Class FormDomainTree
    Private Sub frmDomainTree_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AdTreeView1.LoadDirectoryObjectsAsync("LDAP://dc=corp,DC=example")
    End Sub

    Private Sub AdTreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles AdTreeView1.AfterSelect
        btnOK.Enabled = True
    End Sub

    Public Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim ErrorMessage As String = ""
        'Checked/Selected Users
         
        Dim SelitemObj As Object
        For Each SelitemObj In ATGM.lvMembers.SelectedItems
            Try
                    ' Column 4 holds the object's current path and serves as the move source.
                    ATGM.MoveObj(SelitemObj.SubItems.Item(4).text, AdTreeView1.SelectedNode.DistinguishedName)
                    SelitemObj.SubItems(3).Text = "LDAP://" & AdTreeView1.SelectedNode.DistinguishedName
                    SelitemObj.SubItems(4).Text = "LDAP://CN=" & SelitemObj.text & "," & AdTreeView1.SelectedNode.DistinguishedName 'Current DN

            Catch exSl As Exception
                Try
                    ' Once the InnerException chain ends, reading Message on Nothing throws, which
                    ' reaches the inner Catch.
                    Do Until exSl.Message = Nothing
                        ErrorMessage = ErrorMessage + exSl.Message & vbCr
                        exSl = exSl.InnerException
                    Loop
                Catch
                    Dim ErrorMessage2 = ErrorMessage & vbCr & "Probable DC latency issue with object " & SelitemObj.text & " Try again in a few moments."
                    Dim sCaption As String = "User Provisioning Tool - Create/Update user or contact Error"
                    MessageBox.Show(ErrorMessage2, sCaption, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' Returning here skips every remaining selected item.
                    Return
                End Try
            End Try
        Next

         
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
