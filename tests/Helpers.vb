Imports System.Reflection
Imports 重复文件扫描器

' Windows Forms under Mono takes one form-owning thread at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test gets a new FrmMain, shown as the program shows it, and a temporary folder; both go
''' when the test ends. xunit runs the constructor, the test and Dispose on one thread, which owns
''' the form.
''' </summary>
Public MustInherit Class FormTest
    Implements IDisposable

    Protected ReadOnly Root As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Protected ReadOnly Main As New FrmMain

    Protected Sub New()
        Directory.CreateDirectory(Root)
        Main.Show()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Main.Dispose()
        Directory.Delete(Root, True)
    End Sub

    ''' <summary>Writes text to name under Root, making its folders, and returns the full path.</summary>
    Protected Function Put(ByVal name As String, ByVal text As String) As String
        Dim file As String = Path.Combine(Root, name)
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        System.IO.File.WriteAllText(file, text)
        Return file
    End Function

    ''' <summary>Clicks 扫描 and pumps messages until the scan ends through Me.Invoke.</summary>
    Protected Sub Scan()
        Main.btnScan.PerformClick()
        Dim sw As Stopwatch = Stopwatch.StartNew()
        While Not Main.btnScan.Enabled AndAlso sw.Elapsed.TotalSeconds < 60
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        End While
        Assert.True(Main.btnScan.Enabled, "the scan did not end")
    End Sub

    ''' <summary>Drops paths on the folder list as Explorer would, through its DragDrop event.</summary>
    Protected Sub Drop(ByVal ParamArray paths() As String)
        Dim e As New DragEventArgs(New DataObject(DataFormats.FileDrop, paths), 0, 0, 0, DragDropEffects.All, DragDropEffects.All)
        GetType(Control).GetMethod("OnDragDrop", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main.ListBox1, New Object() {e})
    End Sub

    ''' <summary>
    ''' Runs click, which may open a modal box, and answers the box from a timer as a user would:
    ''' its accept button first, Close if it is still open. Returns the box's message (a message
    ''' box's text, else the box's type name), or Nothing when no box opened.
    ''' </summary>
    Protected Function Answer(ByVal click As Action, Optional ByRef answers As Integer = 0) As String
        Dim seen As String = Nothing
        Dim count As Integer = 0
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   For Each box As Form In Application.OpenForms
                                       If box.Modal AndAlso box.Visible Then
                                           Dim text As FieldInfo = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                           seen = If(text Is Nothing, box.GetType().Name, CStr(text.GetValue(box)))
                                           count += 1
                                           If count = 1 AndAlso box.AcceptButton IsNot Nothing Then box.AcceptButton.PerformClick() Else box.Close()
                                           Exit For
                                       End If
                                   Next
                               End Sub
            t.Start()
            click()
        End Using
        answers = count
        Return seen
    End Function
End Class
