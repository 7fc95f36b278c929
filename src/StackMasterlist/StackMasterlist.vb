Imports System.IO
Imports System.Text

''' <summary>
''' Reads a file line by line into a list, as Shift_JIS like every ini file of the binder library.
''' </summary>
Public Class StackMasterlist

    ''' <summary>
    ''' Masterlist is replaced by a new list holding each line of the file, so lines from an earlier
    ''' file never stay in it. A missing file gives an empty list.
    ''' </summary>
    Public Sub StackDBlist(ByVal FilePath As String, ByRef Masterlist As List(Of String))
        Dim line As String

        Masterlist = New List(Of String)
        If File.Exists(FilePath) = False Then
            Exit Sub
        End If

        Using sr As New StreamReader(FilePath, Encoding.GetEncoding("shift_jis"))
            line = sr.ReadLine()
            Do While line IsNot Nothing
                Masterlist.Add(line)
                line = sr.ReadLine()
            Loop
        End Using
    End Sub

End Class
