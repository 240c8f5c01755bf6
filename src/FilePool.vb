''' <summary>
''' Serves a file's bytes through a 1-based indexer, reading lazily in chunks sized by the module's
''' UnitData and keeping every byte read so far in a buffer that only grows from the file's start.
''' Open must come before indexing past the buffered bytes, and Close releases the file number.
''' </summary>
Public Class FilePool
    Public FileName As String
    Private fileData As Byte() = New Byte() {}
    Private FileNum As Integer = 0
    Public FileSize As Long

    Default Public ReadOnly Property Data(ByVal pos As Long) As Byte
        Get
            Dim tem() As Byte = New Byte() {}
            Dim DataSize As Long = fileData.Length

            ' Positions beyond FileSize return 0 without touching the file.
            If pos > FileSize Then Return 0

            If pos <= DataSize Then
                Return fileData(pos - 1)
            Else
                Dim size As Integer
                ' Reads start at DataSize + 1 and reach at least pos, or the file end when pos lies
                ' in its last UnitData bytes. FileSize 25, UnitData 10, DataSize 10, pos 21 reads the
                ' last 15 bytes.
                If pos > FileSize - UnitData Then
                    size = FileSize - DataSize
                Else
                    ' With FileSize 100, UnitData 10 and 10 bytes held, pos 12 reads bytes 11 to
                    ' 20 while pos 35 reads bytes 11 to 35.
                    size = Math.Max(UnitData, pos - DataSize)
                End If
                ReDim tem(size - 1)
                ReDim Preserve fileData(DataSize + size - 1)
                FileGet(FileNum, tem, DataSize + 1)
                Array.Copy(tem, 0, fileData, DataSize, tem.Length)
                Return fileData(pos - 1)
            End If
        End Get
    End Property


    Public Sub New(ByVal fileName As String, ByVal fileSize As Integer)
        Me.FileName = fileName
        Me.FileNum = 0
        Me.FileSize = fileSize

    End Sub

    Public Sub Close()
        ' FileNum 0 marks a closed pool, so a second Close does nothing.
        If FileNum > 0 Then
            FileClose(FileNum)
            FileNum = 0
        End If
    End Sub

    Public Sub Open()
        FileNum = FreeFile()
        FileOpen(FileNum, FileName, OpenMode.Binary, OpenAccess.Read)
    End Sub
End Class
