''' <summary>
''' Finds duplicate files in two phases. Scanning walks directories and groups every non-empty file
''' by exact byte length in ScanList. A compare routine then takes one size group, checks its files
''' pairwise byte by byte and appends each set of identical files to result, which CreateReport
''' turns into a tree. Progress goes to FrmMain labels with Application.DoEvents, which keeps the
''' form responsive and lets the shared stopping flag change mid-run; scans and comparisons return
''' early once it is True. UnitData sets the chunk size here and for FilePool reads.
''' </summary>
Module Module1
    Public UnitData As Integer = 10 '每次比较读取的字节数
    ''' <summary>
    ''' Holds one entry per distinct file size; each new size grows the array by one slot, so
    ''' lookups are linear.
    ''' </summary>
    Public ScanList() As TempFileList = {}
    ''' <summary>
    ''' Each group lists its first file followed by every file found identical to it.
    ''' </summary>
    Public result As New List(Of RepeatFileList)
    Public totalFiles As Integer = 0
    Public stopping As Boolean = False

    Sub AddTempFile(ByVal fileName As String)
        ' 添加文件
        Dim size As Long = FileLen(fileName)
        ' Empty files are neither counted nor grouped.
        If size = 0 Then Exit Sub
        totalFiles += 1
        FrmMain.Label5.Text = totalFiles.ToString
        Application.DoEvents()

        Dim count As Long
        Dim tmp As TempFileList

        For Each tmp In ScanList
            If tmp.Size = size Then
                FrmMain.LblInfo.Text = fileName
                Application.DoEvents()
                tmp.Files.Add(fileName)
                Exit Sub
            End If
        Next tmp

        count = ScanList.Length
        ' Raising the upper bound to the old length adds exactly one slot, at index count.
        ReDim Preserve ScanList(count)

        ScanList(count) = New TempFileList(fileName, size)
        FrmMain.LblInfo.Text = fileName
        Application.DoEvents()
    End Sub

    Sub GetFiles(ByVal dirName As String)
        FrmMain.LblInfo.Text = dirName
        Application.DoEvents()
        Dim file As String
        Dim folder As String

        ' A directory's files are added before its subdirectories are visited, depth first.
        For Each file In System.IO.Directory.GetFiles(dirName)
            AddTempFile(file)
        Next

        For Each folder In System.IO.Directory.GetDirectories(dirName)
            GetFiles(folder)
        Next
    End Sub

    Sub GetFiles(ByVal dirName() As String)
        Dim folder As String
        For Each folder In dirName
            GetFiles(folder)
        Next
    End Sub

    Sub GetFiles(ByVal dirName As String, ByVal searchPattern() As String, ByVal searchOption As Microsoft.VisualBasic.FileIO.SearchOption)
        If stopping = True Then Exit Sub

        Try
            ' Only the top level is listed here and subfolders are recursed below, so an exception
            ' in one folder is swallowed without ending the scan of its siblings or parent.
            For Each file As String In My.Computer.FileSystem.GetFiles(dirName, FileIO.SearchOption.SearchTopLevelOnly, searchPattern)
                AddTempFile(file)
            Next
        Catch ex As Exception

        End Try

        If searchOption = FileIO.SearchOption.SearchAllSubDirectories And stopping = False Then
            Try
                For Each folder As String In System.IO.Directory.GetDirectories(dirName)
                    GetFiles(folder, searchPattern, searchOption)
                Next
            Catch ex As Exception

            End Try
        End If
    End Sub

    Public Sub CompareFiles(ByVal tempList As TempFileList)
        Dim file1 As String
        Dim file2 As String
        Dim i As Integer = 1
        Dim j As Integer = 2
        Dim ok As Boolean
        Dim result1 As RepeatFileList

        ' Indices i and j are 1-based. A matching file is removed, so it joins one group only and
        ' never becomes file1 later; j advances only on a mismatch because RemoveAt shifts the
        ' next file into slot j-1. With A, B, C, D where only C equals A: B fails (j=3), C matches
        ' and is removed, D now sits at j=3 and fails, j=4 ends the loop, giving group A, C.
        Do While i < tempList.Files.Count
            file1 = tempList.Files.Item(i - 1)
            FrmMain.LblInfo.Text = file1
            Application.DoEvents()

            result1 = New RepeatFileList(file1)
            j = i + 1
            Do While j <= tempList.Files.Count
                ' Stopping returns at once and the group being built is dropped.
                If stopping = True Then Exit Sub

                file2 = tempList.Files.Item(j - 1)
                ok = CompareFile(file1, file2, tempList.Size, UnitData)
                If ok Then
                    result1.Files.Add(file2)
                    tempList.Files.RemoveAt(j - 1)
                Else
                    j += 1
                End If
            Loop

            ' result1 always holds file1, so more than one entry means at least one match.
            If result1.Files.Count > 1 Then result.Add(result1)
            i += 1
        Loop
    End Sub

    ''' <summary>
    ''' Same grouping as CompareFiles, but each pair is checked with CompareFile2.
    ''' </summary>
    Public Sub CompareFiles2(ByVal tempList As TempFileList)
        Dim file1 As String
        Dim file2 As String
        Dim i As Integer = 1
        Dim j As Integer = 2
        Dim ok As Boolean
        Dim result1 As RepeatFileList

        Do While i < tempList.Files.Count
            file1 = tempList.Files.Item(i - 1)
            FrmMain.LblInfo.Text = file1
            Application.DoEvents()
            j = i + 1
            result1 = New RepeatFileList(file1)

            Do While j <= tempList.Files.Count
                If stopping = True Then Exit Sub

                file2 = tempList.Files.Item(j - 1)
                ok = CompareFile2(file1, file2, tempList.Size, UnitData)

                If ok Then
                    result1.Files.Add(file2)
                    tempList.Files.RemoveAt(j - 1)
                Else
                    j += 1
                End If
            Loop

            If result1.Files.Count > 1 Then result.Add(result1)
            i += 1
        Loop
    End Sub

    Public Sub CompareFiles3(ByVal tempList As TempFileList)
        ' Works on FilePool objects from tempList.Pool; because each pool keeps the bytes it has
        ' read, file1's bytes fetched for one candidate are reused for the next.
        tempList.CreatePool()
        Dim file1 As String
        Dim file2 As String
        Dim i As Integer = 1
        Dim j As Integer = 2
        Dim ok As Boolean
        Dim result1 As RepeatFileList

        Do While i < tempList.Pool.Count
            file1 = tempList.Pool(i - 1).FileName
            result1 = New RepeatFileList(file1)

            FrmMain.LblInfo.Text = tempList.Pool(i - 1).FileName
            Application.DoEvents()
            j = i + 1
            ' file1 stays open for the whole inner loop, while each candidate is opened and closed
            ' around its single comparison.
            tempList.Pool(i - 1).Open()
            While j <= tempList.Pool.Count
                ' Exit Do leaves both loops, so the partial group is dropped and ClosePool still
                ' runs.
                If stopping = True Then Exit Do

                file2 = tempList.Pool(j - 1).FileName
                tempList.Pool(j - 1).Open()
                ok = CompareFile(tempList.Pool(i - 1), tempList.Pool(j - 1))

                If ok Then
                    result1.Files.Add(file2)
                    tempList.Pool(j - 1).Close()
                    tempList.Pool.RemoveAt(j - 1)
                Else
                    tempList.Pool(j - 1).Close()
                    j += 1
                End If
            End While

            tempList.Pool(i - 1).Close()

            If result1.Files.Count > 1 Then result.Add(result1)
            i += 1
        Loop

        tempList.ClosePool()
    End Sub

    Function CompareFile(ByVal pool1 As FilePool, ByVal pool2 As FilePool) As Boolean
        ' Both pools come from one size group, so only pool1's length is walked; the loop ends at
        ' the first differing byte, so each pool reads only the chunks reached.
        For i As Long = 1 To pool1.FileSize
            If pool1.Data(i) <> pool2.Data(i) Then
                Return False
            End If
        Next
        Return True
    End Function

    Public Function CompareFile2(ByVal file1 As String, ByVal file2 As String, ByVal size As Long, ByVal unitData As Integer) As Boolean
        Dim i As Long = 1
        Dim st1 As System.IO.FileStream = Nothing
        Dim st2 As System.IO.FileStream = Nothing

        Try
            ' unitData is used as the stream buffer size. Any exception, such as a file that
            ' cannot be opened, counts as not identical.
            st1 = New System.IO.FileStream(file1, IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read, unitData)
            st2 = New System.IO.FileStream(file2, IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read, unitData)
            For i = 1 To size
                If st1.ReadByte() <> st2.ReadByte() Then
                    st1.Close()
                    st2.Close()
                    Return False
                End If
            Next
            st1.Close()
            st2.Close()
            Return True
        Catch ex As Exception
            If st1 IsNot Nothing Then st1.Close()
            If st2 IsNot Nothing Then st2.Close()
            Return False
        End Try
    End Function

    Function CompareFile(ByVal File1 As String, ByVal File2 As String, ByVal size As Long, Optional ByVal UnitData As Integer = 100) As Boolean
        Dim data1() As Byte = New Byte() {}
        Dim data2() As Byte = New Byte() {}

        Dim Num As Integer
        Dim i As Long = 1

        ' File numbers 1 and 2 are fixed and must not be held by any other open file.
        ' A failed open or read closes both, so the fixed numbers are free for the next call.
        Try
            FileOpen(1, File1, OpenMode.Binary, OpenAccess.Read)
            FileOpen(2, File2, OpenMode.Binary, OpenAccess.Read)

            ' For size 25 and UnitData 10, chunks start at 1, 11 and 21; the last one is 25 - 21 +
            ' 1 = 5 bytes.
            For i = 1 To size Step UnitData
                Dim size2 As Integer
                If UnitData > size - i + 1 Then
                    size2 = size - i + 1
                Else
                    size2 = UnitData
                End If
                ReDim data1(size2 - 1)
                ReDim data2(size2 - 1)
                FileGet(1, data1, i)
                FileGet(2, data2, i)
                For Num = 0 To data1.GetUpperBound(0)
                    If data1(Num) <> data2(Num) Then
                        FileClose(1)
                        FileClose(2)
                        Return False
                    End If
                Next
            Next

            FileClose(1)
            FileClose(2)
            Return True
        Catch ex As Exception
            FileClose(1, 2)
            Return False
        End Try
    End Function

    Public Sub CreateReport()
        Dim fl As RepeatFileList
        Dim i, j As Integer
        Dim count As Integer = result.Count

        ' Each group becomes one root node labelled with its first file, with the remaining files
        ' as children.
        Dim items(count - 1) As TreeNode
        FrmMain.TreeView1.Nodes.Clear()
        FrmMain.LblInfo.Text = "正在生成扫描结果……"
        FrmMain.TreeView1.ImageList = New ImageList()
        FrmMain.TreeView1.ImageList.ColorDepth = ColorDepth.Depth8Bit

        For i = 0 To count - 1
            fl = result(i)
            ' At i = 0 of 3 groups this shows Math.Round(1/3, 4) * 100 = 33.33%.
            FrmMain.LblInfo.Text = "正在生成扫描结果……" & (Math.Round((i + 1) / count, 4) * 100).ToString & "%"
            ' The icon's image index equals the group index i, which the node and its children use
            ' as both image and selected image.
            FrmMain.TreeView1.ImageList.Images.Add("ICO" & i.ToString, fl.Icon)
            items(i) = New TreeNode(fl.Files.Item(0), i, i)

            For j = 1 To fl.Files.Count - 1
                items(i).Nodes.Add(fl.Files.Item(j), fl.Files.Item(j), i, i)
            Next
        Next
        ' Nodes are added in one call after all groups are built.
        FrmMain.TreeView1.Nodes.AddRange(items)
    End Sub
End Module
