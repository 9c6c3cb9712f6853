' Stand-in for Cjwdev.ActiveDirectory's AdTreeView, which can't be had here: only what FormDomainTree and its
' designer use. A tree of the directory's organizational units and containers under a root path, read through
' the directory stand-in (LdapServer.vb) and bound as the rest of the program is; AuthUsername and AuthPassword
' are kept and not used to bind.
Namespace Cjwdev.ActiveDirectory

    Public Class AdTreeNode
        Inherits TreeNode
        Public Property DistinguishedName As String
        Friend Loaded As Boolean
    End Class

    Public Class AdTreeView
        Inherits TreeView

        Public Property AuthUsername As String
        Public Property AuthPassword As String
        Public Property ExpandGroups As Boolean
        Public Property LdapPrefix As String
        Public Property LoadOnDemand As Boolean
        Public Property ShowContainersAndOUsOnly As Boolean

        Public Shadows Property SelectedNode As AdTreeNode
            Get
                Return TryCast(MyBase.SelectedNode, AdTreeNode)
            End Get
            Set(ByVal value As AdTreeNode)
                MyBase.SelectedNode = value
            End Set
        End Property

        ''' <summary>A root node for the path and the level under it; while LoadOnDemand is True each deeper level
        ''' is read when its node is expanded, else all at once.</summary>
        Public Sub LoadDirectoryObjectsAsync(ByVal ldapPath As String)
            Nodes.Clear()
            Dim dn As String = AdDn(DnOf(ldapPath))
            Dim root As New AdTreeNode With {.Text = dn, .DistinguishedName = dn, .ImageKey = "RootImage", .SelectedImageKey = "RootImage"}
            Nodes.Add(root)
            LoadChildren(root)
            root.Expand()
        End Sub

        Private Sub LoadChildren(ByVal node As AdTreeNode)
            node.Nodes.Clear()
            node.Loaded = True
            Dim filter As String = If(ShowContainersAndOUsOnly, "(|(objectClass=organizationalUnit)(objectClass=container))", "(objectClass=*)")
            Dim children As New List(Of AdTreeNode)
            For Each entry As LdapEntry In Search(node.DistinguishedName, LdapConnection.SCOPE_ONE, filter, New String() {"objectClass"})
                Dim dn As String = AdDn(entry.DN)
                Dim image As String = If(entry.getAttribute("objectClass").StringValueArray.Contains("organizationalUnit"), "OrgImage", "ContainerImage")
                children.Add(New AdTreeNode With {.Text = dn.Substring(dn.IndexOf("="c) + 1, FirstComma(dn) - dn.IndexOf("="c) - 1), .DistinguishedName = dn, .ImageKey = image, .SelectedImageKey = image})
            Next
            For Each child As AdTreeNode In children.OrderBy(Function(c) c.Text)
                node.Nodes.Add(child)
                If LoadOnDemand Then
                    child.Nodes.Add(New TreeNode())
                Else
                    LoadChildren(child)
                End If
            Next
        End Sub

        Protected Overrides Sub OnBeforeExpand(ByVal e As TreeViewCancelEventArgs)
            Dim node As AdTreeNode = TryCast(e.Node, AdTreeNode)
            If node IsNot Nothing AndAlso Not node.Loaded Then LoadChildren(node)
            MyBase.OnBeforeExpand(e)
        End Sub
    End Class

End Namespace
