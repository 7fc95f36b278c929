' Reads a Shift-JIS settings file named RkSystemCommon.ini from a given folder and copies the
' license string and four folder paths it defines into public fields. Callers create the object,
' call RkSystemCommon with the folder, then read the fields. A missing folder leaves the fields
' unset without any message, while open failures and a missing ini-folder entry are reported in
' message boxes. Sharing violations and other I/O errors on open are retried with a pause.
Imports System.IO

Public Class Rk2Systemcommon

    Private copyright As String

    ''' <summary>
    ''' Only RkSystemCommon sets these fields, and only when a matching key line is found; otherwise
    ''' they keep their previous value, which is Nothing on a new instance.
    ''' </summary>
    Public Rk2ini As String
    Public Rk2env As String
    Public Rk2log As String
    Public Rk2Data As String
    Public Rk2license As String

    Public Sub New()
        copyright = "copyright Sample Works"

    End Sub

    Public Sub RkSystemCommon(ByVal RkSysComPath As String)

        Dim fileData As String
        Dim RkSysCometc As String

        Dim fs As FileStream
        Dim sr As StreamReader = Nothing
        Dim iValue As Integer

        Dim linedata As String
        Dim line As List(Of String)
        Dim yoko As Integer
        Dim ilen As Integer
        Const SleepTime As Integer = 3000 '処理を停止する時間（ミリ秒）
        Const FileOpenRetryCount As Integer = 60 'リトライ回数


        If IO.Directory.Exists(RkSysComPath) = False Then
            Return

        End If

        RkSysCometc = RkSysComPath & "\RkSystemCommon.ini"

        iValue = 0

        Do
            Try
                ' The not-found handlers must come before IOException because both derive from it;
                ' otherwise a missing file would be retried for minutes.
                fs = New FileStream(RkSysCometc, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
                sr = New System.IO.StreamReader(fs, System.Text.Encoding.GetEncoding("shift_jis"))

            Catch ex As IO.DirectoryNotFoundException
                MsgBox(RkSysCometc & " というフォルダが存在しませ" & vbCrLf & vbCrLf & "動作環境設定から初期設定を行ってから再度実行して下さい。", _
                       MsgBoxStyle.Critical, "Rk2SystemCommon")
                Return
            Catch ex As IO.FileNotFoundException
                MsgBox(RkSysCometc & " というファイルが存在しません" & vbCrLf & vbCrLf & "動作環境設定から動作環境設定を行ってから再度実行して下さい。", _
                       MsgBoxStyle.Critical, "Rk2SystemCommon")
                Return
            Catch ex As IO.IOException
                ' With 60 retries and a 3000 ms sleep, the 61st failed open gives up after about
                ' three minutes of waiting.
                iValue = iValue + 1
                If iValue > FileOpenRetryCount Then
                    MsgBox(RkSysCometc & "　のOpen処理でエラーが発生しました。" & vbCrLf & _
                           "エラー内容：" & ex.Message & vbCrLf & _
                           "エラーの対処を行ってから再度実行してください", MsgBoxStyle.Critical, "Rk2SystemCommon")
                    Return
                End If
                System.Threading.Thread.Sleep(SleepTime)
                Continue Do
            End Try
            Exit Do
        Loop

        If iValue > 0 Then
            iValue = 0
        End If
        ' sr is set here because the loop above only reaches Exit Do after a successful open.
        fileData = sr.ReadLine

        line = New List(Of String)


        Do While Not fileData Is Nothing

            line.Add(fileData)
            fileData = sr.ReadLine

        Loop

        '後始末
        sr.Close()
        sr.Dispose()

        For yoko = 0 To line.Count - 1

            linedata = line(yoko)

            ilen = linedata.Length
            If linedata.StartsWith("LicenseInfo=") Then
                If ilen - 10 > 0 Then
                    Rk2license = linedata.Substring(12, ilen - 12)
                End If
            End If
            If linedata.StartsWith("SysteminiFolder=") Then
                If ilen - 17 > 0 Then
                    ' Reading starts one character past the key and drops the last character, so a
                    ' wrapped value is unwrapped: SysteminiFolder="C:\ini" has length 24 and gives
                    ' Substring(17, 6) = C:\ini.
                    Rk2ini = linedata.Substring(17, ilen - 18)
                End If
            End If
            If linedata.StartsWith("SystemEnvFolder=") Then
                If ilen - 17 > 0 Then
                    Rk2env = linedata.Substring(17, ilen - 18)
                End If
            End If
            If linedata.StartsWith("SystemLogFolder=") Then
                If ilen - 17 > 0 Then
                    Rk2log = linedata.Substring(17, ilen - 18)
                End If
            End If
            If linedata.StartsWith("SystemDataFolder=") Then
                If ilen - 18 > 0 Then
                    Rk2Data = linedata.Substring(18, ilen - 19)
                End If
            End If
        Next

        ' In Visual Basic, Nothing compares equal to "", so this also catches a file with no
        ' SysteminiFolder line.
        If Rk2ini = "" Then
            MsgBox(RkSysComPath & "\RkSystemCommon.ini の中に　　　" & vbCrLf & _
                    "RkSystemCtl.iniの格納場所が定義されていません。" & vbCrLf & _
                    vbCrLf & _
                    "本プログラムが正しくインストールされていない可能性があります" & vbCrLf & _
                    "動作環境設定を行ってから再度実行して下さい。", MsgBoxStyle.Critical)
            Return

        End If

    End Sub

End Class
