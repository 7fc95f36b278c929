''' <summary>
''' Checks a shelf, cabinet, title or index name for characters that such a name may not use.
''' </summary>
Public Class Rk2KinsokuStr

    ''' <summary>
    ''' 禁則文字: \ / : * ? " &lt; &gt; | and the half-width space.
    ''' </summary>
    Const KinsokuStr As String = "\/:*?""<>| "

    ''' <summary>
    ''' chkstr is the word "Nothing" when the text holds no 禁則文字, else the first one in the text.
    ''' </summary>
    Public Sub CheckStr(ByVal CheckText As String, ByRef chkstr As String)
        chkstr = "Nothing"
        For i As Integer = 0 To CheckText.Length - 1
            If KinsokuStr.IndexOf(CheckText(i)) >= 0 Then
                chkstr = CheckText(i)
                Exit Sub
            End If
        Next
    End Sub

End Class
