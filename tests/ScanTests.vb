Imports 重复文件扫描器

Public Class ScanTests
    Inherits FormTest

    ''' <summary>Each root node with its children, as a sorted list of paths.</summary>
    Private Function Groups() As List(Of String)
        Dim rtn As New List(Of String)
        For Each root As TreeNode In Main.TreeView1.Nodes
            Dim files As New List(Of String) From {root.Text}
            For Each child As TreeNode In root.Nodes
                files.Add(child.Text)
            Next
            files.Sort()
            rtn.Add(String.Join("|", files))
        Next
        ' Sorting both levels makes the comparison ignore scan order and tree order.
        rtn.Sort()
        Return rtn
    End Function

    Private Function Joined(ByVal ParamArray files() As String) As String
        ' Sorts in place, matching the per-group order that Groups builds.
        Array.Sort(files)
        Return String.Join("|", files)
    End Function

    <Fact>
    Public Sub StartShowsAllFilesAndPresetsFillThePattern()
        Assert.Equal("所有文件(*.*)", Main.ComboBox1.Text)
        Assert.Equal("*.*", Main.TextBox1.Text)
        ' Choosing a preset rewrites the pattern box.
        Main.ComboBox1.SelectedIndex = 1
        Assert.Equal("*.doc;*.xls;*.ppt;*.pdf", Main.TextBox1.Text)
    End Sub

    <Fact>
    Public Sub ScanWithNoFolderAsksForOne()
        Assert.Equal("请先选择要扫描的目录!", Answer(AddressOf Main.btnScan.PerformClick))
        ' No scan starts, so the button stays enabled.
        Assert.True(Main.btnScan.Enabled)
    End Sub

    <Fact>
    Public Sub ScanGroupsEqualFilesAcrossSubfolders()
        ' c.txt has a1's size but other content, and unique.txt has no same-size partner. The two
        ' empty files are not grouped, so only the a and b groups are expected.
        Dim a1 As String = Put("a1.txt", "AAAA"), a2 As String = Put("sub/a2.txt", "AAAA"), a3 As String = Put("sub/deep/a3.dat", "AAAA")
        Dim b1 As String = Put("b1.txt", "BBBBBBBB"), b2 As String = Put("sub/b2", "BBBBBBBB")
        Put("c.txt", "CCCC")
        Put("unique.txt", "only one of its size")
        Put("empty1.txt", "")
        Put("sub/empty2.txt", "")
        Drop(Root)
        Scan()
        Assert.Equal({Joined(a1, a2, a3), Joined(b1, b2)}, Groups())
        Assert.StartsWith("共发现2组重复文件,共用时", Main.LblInfo.Text)
        ' The finished scan leaves Stop disabled.
        Assert.False(Main.btnStop.Enabled)
        ' A folder deleted during its scan, once its 47th file shows, costs only its own files.
        Dim gone As String = Path.Combine(Root, "gone")
        ' These fifty equal files would form a third group if any survived.
        For i As Integer = 1 To 50
            Put("gone/f" & i, "gone!")
        Next
        ' The handler stays attached, but the Exists check means it deletes the folder once.
        AddHandler Main.LblInfo.TextChanged, Sub() If Main.LblInfo.Text.StartsWith(gone) AndAlso Directory.Exists(gone) Then Directory.Delete(gone, True)
        Scan()
        ' The same two groups show that the deleted folder's files dropped out without ending the
        ' scan.
        Assert.Equal({Joined(a1, a2, a3), Joined(b1, b2)}, Groups())
    End Sub

    <Fact>
    Public Sub ScanFollowsSubfolderOptionAndPattern()
        Dim a1 As String = Put("a1.txt", "AAAA"), a2 As String = Put("sub/a2.txt", "AAAA")
        Put("sub/a3.dat", "AAAA")
        Dim b1 As String = Put("b1.txt", "BBBBBBBB"), b2 As String = Put("b2.dat", "BBBBBBBB")
        Drop(Root)
        ' With subfolders on, a3.dat and b2.dat fail the pattern, so b1 is alone and only a1 and
        ' a2 group.
        Main.TextBox1.Text = "*.txt"
        Scan()
        Assert.Equal({Joined(a1, a2)}, Groups())
        Main.CheckBox1.Checked = False
        Main.TextBox1.Text = "*.*"
        Scan()
        ' With subfolders off only root files count, so a1 loses its partners while b1 and b2 now
        ' match.
        Assert.Equal({Joined(b1, b2)}, Groups())
    End Sub

    <Fact>
    Public Sub StopEndsARunningScan()
        ' Two hundred equal files keep the scan busy long enough to stop it.
        For i As Integer = 1 To 200
            Put("f" & i & ".txt", "same")
        Next
        Drop(Root)
        Main.btnScan.PerformClick()
        ' No messages are pumped, so the scan is still running here.
        Assert.False(Main.btnScan.Enabled)
        Main.btnStop.PerformClick()
        ' Stop restores the buttons and writes a summary before PerformClick returns.
        Assert.True(Main.btnScan.Enabled)
        Assert.False(Main.btnStop.Enabled)
        Assert.StartsWith("共发现", Main.LblInfo.Text)
    End Sub

    <Fact>
    Public Sub ScanRepeatFile2GroupsEqualFilesAndDropsTheMatches()
        Dim x1 As String = Put("x1", "xxxx"), y1 As String = Put("y1", "yyyy"), x2 As String = Put("x2", "xxxx"), y2 As String = Put("y2", "yyyy")
        ' The list is seeded with x1 and the length 4. It yields groups in first-seen order, each
        ' holding its first file and that file's matches. Matches leave the list, so x1 and y1
        ' remain.
        Dim list As New TempFileList(x1, 4)
        list.Files.AddRange({y1, x2, y2})
        Dim found As List(Of RepeatFileList) = list.ScanRepeatFile2()
        Assert.Equal(2, found.Count)
        Assert.Equal({x1, x2}, found(0).Files)
        Assert.Equal({y1, y2}, found(1).Files)
        Assert.Equal({x1, y1}, list.Files)
        ' A missing file compares as unequal rather than failing.
        Assert.False(TempFileList.CompareFile(x1, Path.Combine(Root, "missing"), 4))
    End Sub

    <Fact>
    Public Sub GroupOfAFileWithoutIconGetsTheBundledOne()
        Dim missing As String = Path.Combine(Root, "missing")
        Dim group As New RepeatFileList(missing)
        ' A path with no file behind it still gets an icon.
        Assert.NotNull(group.Icon)
        Assert.Equal({missing}, group.Files)
    End Sub

    <Fact>
    Public Sub HelpOpensAbout()
        Dim answers As Integer
        ' The About form is not a message box, so Answer returns its type name, and only one box
        ' opened.
        Assert.Equal("FrmAbout", Answer(AddressOf Main.btnHelp.PerformClick, answers))
        Assert.Equal(1, answers)
    End Sub
End Class
