' Loads settings from RkSystemCtl.ini, a Shift_JIS text file in a caller-given folder, into the
' public string fields of this class. GetSystemctlini opens the file with retries, reads every
' line into memory, closes it, then checks each line against nine fixed keys. Callers must run it
' before reading the fields. A key that never appears leaves its field unchanged, and a missing
' file or folder leaves every field unchanged with no message.
Option Strict On

Imports System.IO
Imports System.Text
Public Class Rk2Systemctlini
    Private copyright As String = "copyright Contoso Works"
    ''' <summary>
    ''' GetSystemctlini is the only code here that fills these fields. Each holds the text of a
    ''' matching line after its key text and all double quotes are removed, and stays Nothing on a
    ''' new instance until such a line is read.
    ''' </summary>
    Public Raku2Model As String
    Public LinkFolder As String
    Public 作業用_リンクフォルダ As String
    Public 出力先_PathName As String '印刷イメージ出力先
    Public 移行先_PathName As String
    Public 移行後のDocumentRoot As String
    Public PFURaku2OutputTool As String
    Public eDocPutFlag As String
    Public DspPFUToolGuide As String

    ''' <summary>
    ''' RkSystemCtl.iniファイルを読み込みます
    ''' </summary>
    ''' <param name="RkSysComPath">RkSystemComの書き込み先フォルダ</param>
    ''' <remarks></remarks>
    Public Sub GetSystemctlini(ByVal RkSysComPath As String)

        Dim s As String       '1行ずつ読み込むための変数
        Dim ijou As Integer = 0      'エラーが発生した場合はリトライし、60回を超えたらメッセージを表示して終了する

        Dim RkSystemctlPath As String = RkSysComPath & "\RkSystemCtl.ini"
        Dim myFs As FileStream
        Dim sr As StreamReader = Nothing
        ijou = 0
        Do
            Try
                'RkSystemCtl.iniを開く
                ' Opened for reading only, so a read-only file or another reader does not stop it.
                myFs = New FileStream(RkSystemctlPath, FileMode.Open, FileAccess.Read, FileShare.Read)
                sr = New StreamReader(myFs, System.Text.Encoding.GetEncoding("shift_jis"))
            Catch ex As FileNotFoundException
                Exit Sub
            Catch ex As DirectoryNotFoundException
                Exit Sub
            Catch ex As IOException
                ' Only IO errors other than a missing file or folder reach here, because those two
                ' derive from IOException and are caught first. ijou counts failures: failures 1
                ' to 60 each wait 3 seconds and retry, so the 61st failure, after about 180
                ' seconds of waiting, shows the message and returns.
                ijou = ijou + 1
                If ijou > 60 Then
                    MsgBox(RkSystemctlPath & "　のOpen処理でエラーが発生しました。" & vbCrLf & "エラー内容：" & ex.Message & vbCrLf _
                & "エラーの対処を行ってから再度実行してください", MsgBoxStyle.Critical, "GetSystemCtlini.dll")
                    Exit Sub
                End If
                System.Threading.Thread.Sleep(3000)      '3秒ずつSleepで待ちます
                Continue Do
            End Try
            ' Reached only when both the stream and the reader were created, since every retry
            ' path skips it with Continue Do.
            Exit Do
        Loop
        If (ijou > 0) Then
            ijou = 0
        End If

        '最初の1行を読み込む
        s = sr.ReadLine()
        ' All lines are buffered so the file can be closed before parsing, and closing the
        ' StreamReader also closes the FileStream beneath it.
        Dim dest1 As System.Collections.Generic.List(Of String) = New System.Collections.Generic.List(Of String)
        While Not s Is Nothing
            dest1.Add(s)
            s = sr.ReadLine()
        End While
        'ファイルを閉じる
        sr.Close()
        sr.Dispose()
        Dim dest As String
        For i As Integer = 0 To dest1.Count - 1
            dest = dest1.Item(i)
            ' A key matches if its text occurs anywhere in the line, not only at the start, and
            ' the value is the whole line with that text removed. For example,
            ' LinkFolder="C:\Link" yields C:\Link. A later matching line overwrites an earlier
            ' one, so the last match wins.
            If dest.Length <> dest.Replace("Raku2Model=", "").Length Then
                Raku2Model = dest.Replace("Raku2Model=", "")
                Raku2Model = Raku2Model.Replace("""", "")
            End If
            If dest.Length <> dest.Replace("LinkFolder=", "").Length Then
                LinkFolder = dest.Replace("LinkFolder=", "")
                LinkFolder = LinkFolder.Replace("""", "")
            End If
            If dest.Length <> dest.Replace("作業用_リンクフォルダ=", "").Length Then
                作業用_リンクフォルダ = dest.Replace("作業用_リンクフォルダ=", "")
                作業用_リンクフォルダ = 作業用_リンクフォルダ.Replace("""", "")
            End If
            If dest.Length <> dest.Replace("出力先_PathName=", "").Length Then
                出力先_PathName = dest.Replace("出力先_PathName=", "")
                出力先_PathName = 出力先_PathName.Replace("""", "")
            End If
            If dest.Length <> dest.Replace("移行先_PathName=", "").Length Then
                移行先_PathName = dest.Replace("移行先_PathName=", "")
                移行先_PathName = 移行先_PathName.Replace("""", "")
            End If
            If dest.Length <> dest.Replace("移行後のDocumentRoot=", "").Length Then
                移行後のDocumentRoot = dest.Replace("移行後のDocumentRoot=", "")
                移行後のDocumentRoot = 移行後のDocumentRoot.Replace("""", "")
            End If
            If dest.Length <> dest.Replace("PFURaku2OutputTool=", "").Length Then
                PFURaku2OutputTool = dest.Replace("PFURaku2OutputTool=", "")
                PFURaku2OutputTool = PFURaku2OutputTool.Replace("""", "")
            End If
            If dest.Length <> dest.Replace("eDocPutFlag=", "").Length Then
                eDocPutFlag = dest.Replace("eDocPutFlag=", "")
                eDocPutFlag = eDocPutFlag.Replace("""", "")
            End If
            If dest.Length <> dest.Replace("DspPFUToolGuide=", "").Length Then
                DspPFUToolGuide = dest.Replace("DspPFUToolGuide=", "")
                DspPFUToolGuide = DspPFUToolGuide.Replace("""", "")
            End If

            '引数以外の設定項目埋め込みはここまで
        Next
    End Sub
End Class
