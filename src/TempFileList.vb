' Holds file paths plus a byte count, and finds which files have identical content in two ways.
' ScanRepeatFile hashes each readable file with MD5 and groups paths whose hashes match.
' ScanRepeatFile2 compares files pairwise through CompareFile, reading only Size bytes, and
' removes matched paths from Files as it goes. Both return only groups of two or more paths, each
' headed by the earliest matching path.
Option Explicit On
Option Strict On
Imports System.Collections.Generic
Imports System.IO
Imports System.Security.Cryptography

Public Class TempFileList
    ''' <summary>
    ''' Number of bytes CompareFile reads from each file in ScanRepeatFile2; ScanRepeatFile does not
    ''' use it.
    ''' </summary>
    Public Size As Long
    Public Files As New List(Of String)
    Public Sub New(ByVal fileName As String, ByVal size As Long)
        Me.Files.Add(fileName)
        Me.Size = size
    End Sub

    ''' <summary>
    ''' Groups files by MD5 hash. Files that cannot be opened or read are skipped, and only hashes
    ''' seen at least twice produce a group.
    ''' </summary>
    Public Function ScanRepeatFile() As List(Of RepeatFileList)
        Dim rtn As New List(Of RepeatFileList)
        Dim dic As New Dictionary(Of String, String)
        Dim idx As String, file As String
        Dim st As FileStream, hash As Byte()
        Dim hashStr As String, i As Integer

        Dim md5 As New MD5CryptoServiceProvider()
        For i = 0 To Me.Files.Count - 1
            file = Files(i)
            Try
                ' 按照既定格式生成文件流
                st = New FileStream(file, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Catch ex As Exception
                Continue For
            End Try
            ' 计算文件流的哈希值
            Try
                hash = md5.ComputeHash(st)
            Catch ex As Exception
                Continue For
            Finally
                ' Finally runs even after Continue For, so the stream is closed whether hashing
                ' succeeds or throws.
                st.Close()
            End Try

            ' Turns the hash bytes into hex text, one key per hash, to serve as the dictionary key.
            hashStr = BitConverter.ToString(hash)
            ' 如果该索引存在于哈希值集合中，则添加到结果集中
            If dic.ContainsKey(hashStr) Then
                Dim isNew As Boolean = True
                idx = dic(hashStr)

                ' Finds the group headed by the path stored for this hash; for A, B, C with equal
                ' hashes, B creates [A, B], then C finds that group and gives [A, B, C].
                For j As Integer = 0 To rtn.Count - 1
                    If rtn(j).Files(0) = idx Then
                        rtn(j).Files.Add(file)
                        isNew = False
                    End If
                Next

                If isNew Then
                    Dim rpl As New RepeatFileList(idx)
                    rpl.Files.Add(file)
                    rtn.Add(rpl)
                End If
            Else '如果不存在则添加到集合中
                dic.Add(hashStr, file)
            End If
        Next
        Return rtn
    End Function


    Public Function ScanRepeatFile2() As List(Of RepeatFileList)
        Dim rtn As New List(Of RepeatFileList)
        Dim file1 As String, file2 As String
        Dim i As Integer = 1
        Dim j As Integer = 2
        Do While i < Me.Files.Count
            file1 = Me.Files(i - 1)
            Dim item As New RepeatFileList(file1)
            j = i + 1
            Do While j <= Me.Files.Count
                file2 = Me.Files(j - 1)
                Dim b As Boolean = TempFileList.CompareFile(file1, file2, Me.Size)
                If b Then
                    item.Files.Add(file2)
                    ' Removing the match shifts the next path into position j, so j is not
                    ' advanced, and the removed path is never used again as file1.
                    Me.Files.RemoveAt(j - 1)
                Else
                    j = j + 1
                End If
            Loop
            If item.Files.Count > 1 Then rtn.Add(item)
            i = i + 1
        Loop
        Return rtn
    End Function


    Public Shared Function CompareFile(ByVal file1 As String, ByVal file2 As String, ByVal size As Long) As Boolean
        Dim i As Long = 1
        Dim st1, st2 As FileStream
        st1 = Nothing
        st2 = Nothing
        Try
            st1 = New FileStream(file1, FileMode.Open, FileAccess.Read, FileShare.Read)
            st2 = New FileStream(file2, FileMode.Open, FileAccess.Read, FileShare.Read)
            ' ReadByte returns -1 past the end, so bytes beyond both files' ends compare equal; a
            ' size of zero or less returns True.
            For i = 1 To size
                If st1.ReadByte <> st2.ReadByte Then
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

End Class
