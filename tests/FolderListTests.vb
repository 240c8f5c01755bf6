''' <summary>
''' Checks how dropped paths enter the folder list, where files and repeats are ignored. While
''' CheckBox1 is on, a folder inside a listed one is refused and a listed folder inside a new one is
''' removed. The tests also cover deleting a folder and switching CheckBox1 on after folders are
''' listed.
''' </summary>
Public Class FolderListTests
    Inherits FormTest

    Private Function Listed() As String()
        Dim rtn As New List(Of String)
        For Each item As Object In Main.ListBox1.Items
            rtn.Add(CStr(item))
        Next
        Return rtn.ToArray()
    End Function

    Private Function Folder(ByVal name As String) As String
        Return Directory.CreateDirectory(Path.Combine(Root, name)).FullName
    End Function

    <Fact>
    Public Sub DropFollowsAddDirRules()
        Dim a As String = Folder("a"), ab As String = Folder("ab"), inner As String = Folder("a/b")
        Drop(a, a, Put("file.txt", "x"))
        Assert.Equal({a}, Listed())
        ' ab shares a's text prefix but is not inside it, so only inner is refused.
        Drop(inner, ab)
        Assert.Equal({a, ab}, Listed())
        Main.CheckBox1.Checked = False
        Drop(inner)
        Assert.Equal({a, ab, inner}, Listed())
    End Sub

    <Fact>
    Public Sub ParentReplacesItsListedChild()
        Dim inner As String = Folder("a/b"), other As String = Folder("c")
        Drop(inner, other, Path.Combine(Root, "a"))
        ' The parent is appended after other, not put where inner was.
        Assert.Equal({other, Path.Combine(Root, "a")}, Listed())
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheSelectedFolderOnly()
        Dim a As String = Folder("a"), c As String = Folder("c")
        Drop(a, c)
        ' With nothing selected, the delete button leaves the list alone.
        Main.ListBox1.SelectedIndex = -1
        Main.btnDeleteFolder.PerformClick()
        Assert.Equal({a, c}, Listed())
        Main.ListBox1.SelectedIndex = 0
        Main.btnDeleteFolder.PerformClick()
        Assert.Equal({c}, Listed())
    End Sub

    <Fact>
    Public Sub IncludingSubfoldersRemovesNestedFolders()
        Dim a As String = Folder("a"), inner As String = Folder("a/b"), ab As String = Folder("ab")
        Main.CheckBox1.Checked = False
        Drop(inner, ab, a)
        Main.CheckBox1.Checked = True
        ' Switching CheckBox1 on drops inner because a is listed, and keeps the others in order.
        Assert.Equal({ab, a}, Listed())
        Main.CheckBox1.Checked = False
        Drop(inner)
        Main.CheckBox1.Checked = True
        Assert.Equal({ab, a}, Listed())
    End Sub
End Class
