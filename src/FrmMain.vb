' A form that collects folders to scan, hands them with file patterns and a recursion choice to a
' bgWork_Scan worker, and shows the duplicate groups it reports in TreeView1 for opening or
' deleting. Worker events are handled in small bgWork_* handlers that pass the data through
' Me.Invoke to a matching UI method. The bgWork field is replaced on every scan and is read again
' by complete(). CheckBox1 controls both whether the scan recurses and whether nested folders are
' pruned from ListBox1.
Imports System.IO

Public Class FrmMain

    Private Sub FrmMain_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Closing the main form ends the whole application, so any other open forms close too.
        Application.Exit()
    End Sub

    Private Sub FrmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Setting the index raises ComboBox1_SelectedIndexChanged, which fills TextBox1 with the
        ' first entry's pattern list.
        ComboBox1.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Returns True only if newFolder was appended; info controls whether rejections show a message
    ''' box, and drag-drop passes False. With CheckBox1 checked, a folder inside an existing one is
    ''' rejected and existing folders inside it are removed. Example: list [C:\a\b, C:\c] plus C:\a
    ''' removes C:\a\b, keeps C:\c, then appends C:\a.
    ''' </summary>
    Private Function AddDir(ByVal newFolder As String, ByVal info As Boolean) As Boolean
        Dim i As Integer = 0
        While i < ListBox1.Items.Count
            ' This equality is case-sensitive; a path differing only in case passes here but is
            ' then caught as "already included", because Sondir treats equal paths as nested.
            If ListBox1.Items.Item(i) = newFolder Then
                If info Then MsgBox("所选目录已存在！", MsgBoxStyle.Information)
                Return False
            Else
                If CheckBox1.Checked Then
                    If Sondir(ListBox1.Items.Item(i), newFolder) Then
                        If info Then MsgBox("所选目录已被包含!", MsgBoxStyle.Information)
                        Return False
                    ElseIf Sondir(newFolder, ListBox1.Items.Item(i)) Then
                        ' i is not advanced, because removing an entry shifts the next one into
                        ' slot i.
                        ListBox1.Items.RemoveAt(i)
                    Else
                        i = i + 1
                    End If
                Else
                    i = i + 1
                End If
            End If
        End While
        ListBox1.Items.Add(newFolder)
        Return True
    End Function

    Private Sub btnAddFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddFolder.Click
        Using FBD As New FolderBrowserDialog
            FBD.Description = "请选择要扫描的文件夹"
            FBD.ShowNewFolderButton = True
            If FBD.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                AddDir(FBD.SelectedPath, True)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Both paths get a trailing separator of the platform (Path.DirectorySeparatorChar) so that
    ''' a sibling sharing a prefix does not count: "/x/ab" is not inside "/x/a", since "/x/ab/" does
    ''' not start with "/x/a/" (on Windows "C:\ab\" and "C:\a\"). The match ignores case, and two
    ''' equal paths also return True.
    ''' </summary>
    Private Function Sondir(ByVal dir1 As String, ByVal dir2 As String) As Boolean
        If Not dir1.EndsWith(Path.DirectorySeparatorChar) Then
            dir1 = dir1 & Path.DirectorySeparatorChar
        End If

        If Not dir2.EndsWith(Path.DirectorySeparatorChar) Then
            dir2 = dir2 & Path.DirectorySeparatorChar
        End If

        If dir2.StartsWith(dir1, StringComparison.CurrentCultureIgnoreCase) Then
            Return True
        End If

        Return False
    End Function

    Private Sub btnDeleteFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteFolder.Click
        Try
            ' With nothing selected, SelectedIndex is -1 and RemoveAt throws; the empty Catch
            ' turns the click into a no-op.
            ListBox1.Items.RemoveAt(ListBox1.SelectedIndex)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' When recursion is switched on, entries nested inside another entry are removed, leaving only
    ''' outermost folders. Example: [C:\a, C:\a\b] with n=1, i=0 finds C:\a\b inside C:\a, removes
    ''' slot 1 and leaves [C:\a]. Unchecking leaves the list unchanged.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked Then
            Dim n As Integer = ListBox1.Items.Count - 1

            While n >= 0
                Dim i As Integer = ListBox1.Items.Count - 1
                ' Once slot n is removed from the end of the list, it has nothing left to compare.
                While i >= 0 AndAlso n < ListBox1.Items.Count
                    If n <> i Then
                        If Sondir(ListBox1.Items.Item(i), ListBox1.Items.Item(n)) Then
                            ListBox1.Items.RemoveAt(n)
                            ' Removing slot n shifts every later entry down one place, so i is
                            ' moved back to keep pointing at the same folder.
                            If n < i Then
                                i = i - 1
                            End If
                        ElseIf Sondir(ListBox1.Items.Item(n), ListBox1.Items.Item(i)) Then
                            ListBox1.Items.RemoveAt(i)
                            ' Likewise, removing an earlier slot i moves the entry at n down to
                            ' n-1.
                            If i < n Then
                                n = n - 1
                            End If
                        End If
                    End If
                    i = i - 1
                End While
                n = n - 1
            End While
        End If
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Drops the first four characters of the chosen entry and strips surrounding parentheses;
        ' the rest becomes the editable pattern list that btnScan_Click splits on semicolons.
        TextBox1.Text = ComboBox1.Text.Substring(4).Trim(New Char() {"("c, ")"c})
    End Sub

    ''' <summary>
    ''' A new instance is assigned for each scan; reassigning a WithEvents field detaches the
    ''' handlers from the previous worker.
    ''' </summary>
    Private WithEvents bgWork As bgWork_Scan

    Private Sub btnScan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnScan.Click
        If ListBox1.Items.Count = 0 Then
            MsgBox("请先选择要扫描的目录!", MsgBoxStyle.Information)
            Return
        End If

        ' Stays disabled until complete() or btnStop_Click enables Scan again.
        btnScan.Enabled = False
        btnStop.Enabled = True

        Dim searchOption As FileIO.SearchOption
        If CheckBox1.Checked Then
            searchOption = FileIO.SearchOption.SearchAllSubDirectories
        Else
            searchOption = FileIO.SearchOption.SearchTopLevelOnly
        End If
        bgWork = New bgWork_Scan
        For Each item As Object In ListBox1.Items
            bgWork.ScanFolders.Add(item)
        Next

        bgWork.FileTypes = TextBox1.Text.Split(";"c)
        bgWork.SearchOption = searchOption
        bgWork.Start()
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Raising this event calls Plus on the form itself.
    ''' </summary>
    Public Event AddProgress()

    Public Sub Plus() Handles Me.AddProgress
        ProgressBar1.Value += 1
        ' Example: Value 25 of Maximum 200 gives 12.5, Fix makes 12, and Str adds a leading space,
        ' so the label reads " 12%".
        Label5.Text = Str(Fix(ProgressBar1.Value / ProgressBar1.Maximum * 100)) & "%"
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Checks only child nodes, so the top node of each group (its first file) stays unchecked and
    ''' one copy per group is kept.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        For i As Integer = 0 To TreeView1.Nodes.Count - 1
            For j As Integer = 0 To TreeView1.Nodes(i).Nodes.Count - 1
                TreeView1.Nodes(i).Nodes(j).Checked = True
            Next
        Next
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        For i As Integer = 0 To TreeView1.Nodes.Count - 1
            TreeView1.Nodes(i).Checked = False

            For j As Integer = 0 To TreeView1.Nodes(i).Nodes.Count - 1
                TreeView1.Nodes(i).Nodes(j).Checked = False
            Next
        Next
    End Sub

    ''' <summary>
    ''' Deletes every checked file at both tree levels; CheckBox2 chooses the recycle bin over
    ''' permanent deletion.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        If TreeView1.Nodes.Count = 0 Then
            MsgBox("无重复文件！", MsgBoxStyle.Information)
            Return
        End If

        Dim rc As FileIO.RecycleOption
        If CheckBox2.Checked Then
            rc = FileIO.RecycleOption.SendToRecycleBin
        Else
            rc = FileIO.RecycleOption.DeletePermanently
        End If

        For n As Integer = 0 To TreeView1.Nodes.Count - 1
            If TreeView1.Nodes(n).Checked Then
                Try
                    ' Node text is the full file path. A failure only skips that file, so the loop
                    ' goes on with the rest.
                    FileIO.FileSystem.DeleteFile(TreeView1.Nodes(n).Text, _
                                                Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, _
                                                rc)
                Catch ex As Exception
                End Try

            End If

            For ic As Integer = 0 To TreeView1.Nodes(n).Nodes.Count - 1
                If TreeView1.Nodes(n).Nodes(ic).Checked Then
                    Try
                        FileIO.FileSystem.DeleteFile(TreeView1.Nodes(n).Nodes(ic).Text, _
                                                    Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, _
                                                    rc)
                    Catch ex As Exception
                    End Try
                End If
            Next
        Next
        ' The whole tree is cleared, including files that were not deleted; a new scan is needed
        ' to list them again.
        TreeView1.Nodes.Clear()
        MsgBox("所选文件清理完毕！", MsgBoxStyle.Information)
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Try
            ' Opens the file with its associated program; with no selected node, SelectedNode is
            ' Nothing and the exception is swallowed.
            Process.Start(TreeView1.SelectedNode.Text)
        Catch ex As Exception
        End Try

    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        Try
            ' The /select switch opens the containing folder in Explorer with the file
            ' highlighted.
            Process.Start("Explorer.exe", "/select," & TreeView1.SelectedNode.Text)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        FrmAbout.ShowDialog()
    End Sub

    ''' <summary>
    ''' Also called from FrmMain_FormClosing. After stopping the worker it calls complete()
    ''' directly, so the tree shows whatever bgWork.RepeatList holds at that moment.
    ''' </summary>
    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        btnStop.Enabled = False
        If Not bgWork Is Nothing Then
            bgWork.Stop()
        End If
        btnScan.Enabled = True
        complete()
    End Sub

    Private Sub ListBox1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListBox1.DragDrop
        ' Dropped files are ignored; each dropped directory goes through AddDir without message
        ' boxes.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim s() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
            For Each item As String In s
                If Directory.Exists(item) Then
                    AddDir(item, False)
                End If
            Next
        End If
    End Sub

    Private Sub ListBox1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListBox1.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' Without setting an effect here, the list refuses the drop and DragDrop never fires.
            e.Effect = DragDropEffects.All
        End If
    End Sub

    Delegate Sub dcomplete()
    ''' <summary>
    ''' Each worker event handler passes its work through Me.Invoke, so controls are touched only on
    ''' the UI thread; Invoke waits until the call returns.
    ''' </summary>
    Private Sub bgWork_Complete() Handles bgWork.Complete
        Dim d As New dcomplete(AddressOf complete)
        Me.Invoke(d)
    End Sub

    Private Sub complete()
        ' Image i in the new list belongs to group i, so every node of that group shows the same
        ' icon.
        Dim il As New ImageList
        TreeView1.Nodes.Clear()
        TreeView1.ImageList = il
        ' With zero groups the array has length zero and the tree stays empty.
        Dim tvn(bgWork.RepeatList.Count - 1) As TreeNode
        For i As Integer = 0 To bgWork.RepeatList.Count - 1
            il.Images.Add(bgWork.RepeatList(i).Icon)
            ' The group's first file becomes the parent node, and files 1 onward become its
            ' children, keyed and labelled by their paths.
            tvn(i) = New TreeNode(bgWork.RepeatList(i).Files(0), i, i)
            With tvn(i)
                For j As Integer = 1 To bgWork.RepeatList(i).Files.Count - 1
                    .Nodes.Add(bgWork.RepeatList(i).Files(j), bgWork.RepeatList(i).Files(j), i, i)
                Next
            End With
        Next
        TreeView1.Nodes.AddRange(tvn)
        LblInfo.Text = "共发现" & bgWork.RepeatList.Count.ToString & "组重复文件,共用时" & bgWork.Span.ToString
        btnScan.Enabled = True
        btnStop.Enabled = False
    End Sub

    Delegate Sub dsetmaxprogress(ByVal count As Integer)

    ''' <summary>
    ''' The total from the listing phase becomes the bar's maximum before ScanFile progress arrives.
    ''' </summary>
    Private Sub bgWork_CompleteGetFile(ByVal scanListCount As Integer) Handles bgWork.CompleteGetFile
        Dim d As New dsetmaxprogress(AddressOf SetMaxProgress)
        Me.Invoke(d, scanListCount)
    End Sub

    Private Sub SetMaxProgress(ByVal count As Integer)
        ProgressBar1.Value = 0
        ProgressBar1.Maximum = count
    End Sub

    Delegate Sub dsetgetfileprogress(ByVal file As String, ByVal count As Integer)
    Private Sub bgWork_GetFile(ByVal file As String, ByVal fileCount As Integer) Handles bgWork.GetFile
        Dim d As New dsetgetfileprogress(AddressOf SetGetFileProgress)
        Me.Invoke(d, file, fileCount)
    End Sub

    ''' <summary>
    ''' During file listing, Label5 shows a running file count instead of a percentage.
    ''' </summary>
    Public Sub SetGetFileProgress(ByVal file As String, ByVal count As Integer)
        LblInfo.Text = file
        Label5.Text = count.ToString
    End Sub

    Delegate Sub dsetprogress(ByVal file As String, ByVal progress As Integer)
    Private Sub bgWork_ScanFile(ByVal file As String, ByVal progress As Integer) Handles bgWork.ScanFile
        Dim d As New dsetprogress(AddressOf setprogress)
        Me.Invoke(d, file, progress)
    End Sub

    Private Sub setprogress(ByVal file As String, ByVal progress As Integer)
        LblInfo.Text = file
        ProgressBar1.Value = progress
        ' The "0%" format multiplies by 100; progress 30 of maximum 120 gives 0.25, shown as
        ' "25%".
        Label5.Text = (progress / ProgressBar1.Maximum).ToString("0%")
    End Sub

    Private Sub FrmMain_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' btnStop is enabled only while a scan runs, so a running scan is stopped before the form
        ' closes.
        If btnStop.Enabled Then
            btnStop_Click(btnStop, e)
        End If
    End Sub
End Class
