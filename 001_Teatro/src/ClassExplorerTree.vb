' Shows folders as a lazily loaded tree. Each ShowTree overload adds a root node for every drive,
' for drives of one type, or for a given path, and FillTreeNode lists only that node's direct
' subfolders. Every node keeps its full path in Name while Text shows the short name. Each
' subfolder gets a blank placeholder child, which OnBeforeExpand swaps for the real contents on
' first expansion.
Imports System.IO
Imports System.Windows.Forms
Public Class ClassExplorerTree
    Inherits System.Windows.Forms.TreeView
    Public Sub New()
        MyBase.New()
        Me.Sort()
        Me.HotTracking = True
        Me.HideSelection = False
    End Sub
    Public Sub ShowTree()
        'drive
        Dim drive As String
        Dim di As System.IO.DriveInfo
        For Each di In System.IO.DriveInfo.GetDrives
            drive = di.Name
            Me.ShowTree(drive)
        Next
    End Sub
    ''' <summary>
    ''' The text is the node's name, which FillTreeNode lists, so it must be a real path.
    ''' </summary>
    Public Sub ShowTree(ByVal Path As String)
        Dim dNode As New TreeNode(Path)
        Me.Nodes.Add(dNode)
        dNode.Name = Path
        Me.FillTreeNode(dNode)
    End Sub
    Public Sub ShowTree(ByVal DriveType As System.IO.DriveType)
        'drive
        Dim drive As String
        Dim di As System.IO.DriveInfo
        For Each di In System.IO.DriveInfo.GetDrives
            drive = di.Name
            If di.DriveType = DriveType Then Me.ShowTree(drive)
        Next
    End Sub
    Private Sub FillTreeNode(ByVal dNode As TreeNode)
        Try
            Dim ndirinfo As New System.IO.DirectoryInfo(dNode.Name)
            For Each ndir As System.IO.DirectoryInfo In ndirinfo.GetDirectories
                Dim dChildNode As New TreeNode(ndir.Name)
                dNode.Nodes.Add(dChildNode)
                ' The blank child makes the expand glyph appear before the folder is read.
                dChildNode.Nodes.Add("") 'empty node
                dChildNode.Name = ndir.FullName
            Next
        Catch
        End Try
    End Sub
    Protected Overrides Sub OnBeforeExpand(ByVal e As System.Windows.Forms.TreeViewCancelEventArgs)
        Dim dNode As TreeNode = e.Node
        ' A blank first child means the node is not yet loaded; loaded nodes hold real folder
        ' names, so expanding again does not reread the disk.
        If dNode.Nodes(0).Text = "" Then
            Me.BeginUpdate()
            dNode.Nodes.Clear()
            Me.FillTreeNode(dNode)
            Me.EndUpdate()
        End If
        MyBase.OnBeforeExpand(e)
    End Sub

End Class
