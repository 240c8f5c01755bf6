' Holds a group of paths with matching content, plus the first path's associated icon, or a
' resource icon when extraction throws.
Imports System.Collections.Generic
Imports System.Drawing

Public Class RepeatFileList
    Public Icon As Icon
    Public Files As New List(Of String)

    Public Sub New(ByVal FileName As String)
        Try
            Icon = Icon.ExtractAssociatedIcon(FileName)
        Catch ex As Exception
            Icon = My.Resources.unknownico
        End Try
        Files.Add(FileName)
    End Sub
End Class
