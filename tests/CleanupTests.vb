''' <summary>
''' Tests the selection and cleanup buttons on a scanned tree. Button7 checks every copy below each
''' root and leaves the roots unchecked, and Button8 clears all checks. Button9 deletes the checked
''' copies, empties the tree and reports; with nothing scanned it only reports and deletes nothing.
''' </summary>
Public Class CleanupTests
    Inherits FormTest

    <Fact>
    Public Sub SelectionAndCleanupDeleteOnlyTheCopies()
        ' These make two groups, three 4-byte files and two 2-byte files, so the tree has two
        ' roots and three children.
        Dim files() As String = {Put("a1", "AAAA"), Put("sub/a2", "AAAA"), Put("sub/a3", "AAAA"), Put("b1", "BB"), Put("sub/b2", "BB")}
        Drop(Root)
        Scan()
        Main.Button7.PerformClick()
        Dim firsts As New List(Of String)
        For Each root As TreeNode In Main.TreeView1.Nodes
            Assert.False(root.Checked)
            firsts.Add(root.Text)
            For Each child As TreeNode In root.Nodes
                Assert.True(child.Checked)
            Next
        Next
        Assert.Equal(2, firsts.Count)
        Main.Button8.PerformClick()
        For Each root As TreeNode In Main.TreeView1.Nodes
            Assert.False(root.Checked)
            For Each child As TreeNode In root.Nodes
                Assert.False(child.Checked)
            Next
        Next
        Main.Button7.PerformClick()
        ' A copy removed by hand since the scan cannot be deleted; the other copies still go.
        System.IO.File.Delete(Main.TreeView1.Nodes(0).Nodes(0).Text)
        Assert.Equal("所选文件清理完毕！", Answer(AddressOf Main.Button9.PerformClick))
        Assert.Empty(Main.TreeView1.Nodes)
        For Each file As String In files
            ' A file survives exactly when it was a root, which is 2 of the 5 here, including the
            ' copy deleted by hand.
            Assert.Equal(firsts.Contains(file), System.IO.File.Exists(file))
        Next
    End Sub

    <Fact>
    Public Sub CleanupWithEmptyTreeDeletesNothing()
        Dim file As String = Put("a1", "AAAA")
        Assert.Equal("无重复文件！", Answer(AddressOf Main.Button9.PerformClick))
        Assert.True(System.IO.File.Exists(file))
    End Sub
End Class
