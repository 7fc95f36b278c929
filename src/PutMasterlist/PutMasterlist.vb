Imports System.IO
Imports System.Text

''' <summary>
''' Writes a list to a file, one entry a line, as Shift_JIS.
''' </summary>
Public Class PutMasterlist

    ''' <summary>
    ''' The file is replaced. An empty list still leaves an empty file.
    ''' </summary>
    Public Sub PutDBlist(ByVal FilePath As String, ByVal Masterlist As List(Of String))
        Using sw As New StreamWriter(FilePath, False, Encoding.GetEncoding("shift_jis"))
            For i As Integer = 0 To Masterlist.Count - 1
                sw.WriteLine(Masterlist(i))
            Next
        End Using
    End Sub

End Class
