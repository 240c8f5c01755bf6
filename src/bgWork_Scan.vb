' Finds duplicate files under the folders in ScanFolders on a background thread started by Start.
' It first gathers every non-empty file that matches FileTypes into _scanList, which holds one
' group per file size in ascending size order, located by binary search. Then it passes each group
' holding more than one file to a TempFileList scan and collects the results in RepeatList.
' Progress and completion are reported through the events, which run on the worker thread. Span
' holds the time taken by a finished run, or by one ended through Stop.
Imports Microsoft.VisualBasic.FileIO
Imports System.Threading
Imports System.Diagnostics

Public Class bgWork_Scan
	Delegate Sub CompleteGetFileEventHandler(ByVal scanListCount As Integer)
	Delegate Sub GetFileEventHandler(ByVal file As String, ByVal fileCount As Integer)
	Delegate Sub ScanFileEventHandler(ByVal file As String, ByVal progress As Integer)
	Delegate Sub CompleteEventHandler()
	Event CompleteGetFile As CompleteGetFileEventHandler
	Event GetFile As GetFileEventHandler
	Event ScanFile As ScanFileEventHandler
	Event Complete As CompleteEventHandler

	Private _scanFolders As New List(Of String)		'扫描目录
	Private _scanList As New List(Of TempFileList)	'文件列表
	Private _fileTypes As String()					'文件类型
	Private _searchOption As SearchOption			'是否搜索子文件夹

	Private _bgThread As Thread						'后台扫描线程
	Private _fileCount As Integer					'文件数量
	Private _repeatList As New List(Of RepeatFileList)	'重复文件列表
	Private _timespan As TimeSpan
	Private _sw As New Stopwatch

#Region "属性"
	Public Property ScanFolders() As List(Of String)
		Set(ByVal Value As List(Of String))
			_scanFolders = Value
		End Set
		Get
			Return _scanFolders
		End Get
	End Property

	Public Property FileTypes() As String()
		Set(ByVal Value As String())
			_fileTypes = Value
		End Set
		Get
			Return _fileTypes
		End Get
	End Property

	Public Property SearchOption() As SearchOption
		Set(ByVal Value As SearchOption)
			_searchOption = Value
		End Set
		Get
			Return _searchOption
		End Get
	End Property

	Public ReadOnly Property RepeatList() As List(Of RepeatFileList)
		Get
			Return _repeatList
		End Get
	End Property

	Public ReadOnly Property Span() As TimeSpan
		Get
			Return _timespan
		End Get
	End Property
#End Region

	'重写二分查找函数
	Private Function getindexfromlist(ByVal size As Long, ByRef insertindex As Integer) As Integer
		Dim i As Integer = 0
		Dim j As Integer = _scanList.Count - 1
		Dim mid As Integer = CInt((i + j) / 2)
		Dim thissize As Long

		Do While i <= j
			If (j - i) <= 1 Then 'find index
				thissize = _scanList.Item(j).Size
				If thissize > size Then
					thissize = _scanList.Item(i).Size
					If thissize > size Then
						insertindex = i
						Return -1
					ElseIf thissize < size Then
						insertindex = j
						Return -1
					Else
						Return i
					End If
				ElseIf thissize < size Then
					insertindex = j + 1
					Return -1
				Else
					Return j
				End If
			Else
				mid = CInt((j + i) / 2)
				thissize = _scanList.Item(mid).Size
				If thissize > size Then
					j = mid
				ElseIf thissize < size Then
					i = mid
				Else
					Return mid
				End If
			End If
		Loop

		' Reached only when the list is empty (j=-1, thissize 0). File sizes are above zero, so
		' insertindex becomes 0.
		If size > thissize Then
			insertindex = j + 1
		Else
			insertindex = j
		End If

		Return -1
	End Function

	Private Sub getfiletolist(ByVal dirName As String)
		Dim i As Integer = 0
		Dim listIndex, insertIndex As Integer
		Dim fileSize As Long

		Try
			' Only the top level is listed here, and subfolders are handled below by recursion.
			' Files already grouped before an exception stay in the list.
			For Each File As String In My.Computer.FileSystem.GetFiles(dirName, SearchOption.SearchTopLevelOnly, _fileTypes)
				fileSize = FileLen(File)
				If fileSize > 0 Then '排除空文件
					'折半查找目录
					listIndex = getindexfromlist(fileSize, insertIndex)
					If listIndex >= 0 Then '有的话就添加文件
						_scanList.Item(listIndex).Files.Add(File)
					Else '没有的话就新建目录
						Dim tempFlist As New TempFileList(File, fileSize)
						_scanList.Insert(insertIndex, tempFlist)
					End If
					_fileCount += 1
					i += 1
					' GetFile fires once per 47 files counted in this call. The counter restarts
					' for each folder.
					If i = 47 Then '取质数写入日志
						i = 0
						RaiseEvent GetFile(File, _fileCount)
					End If
				End If
			Next

			If _searchOption = SearchOption.SearchAllSubDirectories Then
				' Recursing one folder per call means a folder that is denied or fails to read (a
				' file gone since the listing, a path too long) loses only its remaining files and
				' subfolders.
				For Each SubDirName As String In My.Computer.FileSystem.GetDirectories(dirName, SearchOption.SearchTopLevelOnly)
					getfiletolist(SubDirName)
				Next
			End If
		Catch ex As System.UnauthorizedAccessException
		Catch ex As System.IO.IOException
		End Try
	End Sub

	Public Sub Start()
		' Each call makes a new thread. The scan state is shared, so a second Start while one is
		' running would clear and fill the same lists.
		_bgThread = New Thread(AddressOf bgWork)
		_bgThread.Start()
	End Sub

	Public Sub [Stop]()
		If Not _bgThread Is Nothing AndAlso _bgThread.IsAlive Then
			' Aborting ends bgWork before it raises Complete, so the elapsed time is recorded here
			' instead.
			_bgThread.Abort()
			_sw.Stop()	'计时器停止
			_timespan = _sw.Elapsed
		End If
	End Sub

	Private Sub bgWork()
		Dim List As List(Of RepeatFileList)

		'初始化
		_sw.Reset()	'重置计时器
		_sw.Start()	'计时器开始
		_scanList.Clear()
		_fileCount = 0

		'遍历目录
		For Each scanFolder As String In _scanFolders
			getfiletolist(scanFolder)
		Next
		' The count passed is the number of size groups, not files. ScanFile's progress value runs
		' from 1 to this number.
		RaiseEvent CompleteGetFile(_scanList.Count)

		'检查目录写入日志
		_repeatList.Clear()
		For i As Integer = 0 To _scanList.Count - 1
			RaiseEvent ScanFile(_scanList.Item(i).Files(0), i + 1)
			' A file whose size no other file shares cannot have a duplicate, so single-file
			' groups are skipped.
			If _scanList.Item(i).Files.Count > 1 Then
				' Groups larger than 100 MiB (104,857,600 bytes) with two to four files take
				' ScanRepeatFile2, and all other groups take ScanRepeatFile.
				If _scanList.Item(i).Size > 1024 * 1024 * 100 AndAlso _scanList.Item(i).Files.Count < 5 Then
					List = _scanList.Item(i).ScanRepeatFile2()
				Else
					List = _scanList.Item(i).ScanRepeatFile()
				End If
				If List.Count > 0 Then
					_repeatList.AddRange(List)
				End If
			End If
		Next
		_sw.Stop()	'计时器停止
		_timespan = _sw.Elapsed

		RaiseEvent Complete()
	End Sub
End Class
