' Lets the user view and edit two Shift_JIS ini files under C:\Rk2BinderInfo\ini.
' RkSystemCommon.ini holds the ini and data folder paths, and RkSystemCtl.ini holds the Raku2Model
' value and a link folder. When the form is shown, it creates the base folders if C:\Rk2BinderInfo
' is missing, writes defaults for any absent ini file, reads both files through syscommon and
' ctlini into the text boxes and radio buttons, and then checks the inputs. The steps share the
' ContinueFlg field: a step sets it to NG on failure so that the Shown handler can stop early. The
' Set button re-checks the inputs and rewrites both files in full from the controls, while the
' return button only closes the form.
Imports System.IO
Imports System.Text
Imports Microsoft.VisualBasic.FileIO
Imports Rk2Systemcommon
Imports Rk2Systemctlini

Public Class frm_EvtSet

    '   プロシージャー   Load()              フォームのロード処理
    '                   Shown                フォームのロード処理後にIniフォルダー等の状態確認と設定を行い
    '                                        フォームの設定を行うプロシージャーを呼び出す
    '                   Create_DefaultDir    Iniフォルダー等の状態確認と設定
    '                   Get_SystemCommon     RkSystemCommon.iniの状態確認と設定
    '                   Get_RkSystemCtl_ini  RkSystemCtl.iniの状態確認と設定
    '                   Check_inputParam     フォームの各トグルの設定値のチェックとトグルへのセット
    '                   Put_SystemCommon     RkSystemCommon.iniの状態確認と設定
    '                   Put_RkSystemCtl      RkSystemCtl.iniの状態確認と設定
    '                   
    '                   Create_Default_RkSystemCommon_ini
    '                                        RkSystemCommon.iniのデフォルト値を作成
    '                   Create_Default_RkSystemCtl_ini
    '                                        RkSystemCtl.iniのデフォルト値を作成
    '

    Public syscommon As New Rk2Systemcommon.Rk2Systemcommon
    ''' <summary>
    ''' syscommon and ctlini are handed RkSysComPath by Get_SystemCommon and Get_RkSystemCtl_ini,
    ''' after which their Rk2Data, Raku2Model and LinkFolder properties are copied into the fields
    ''' and controls below.
    ''' </summary>
    Public ctlini As New Rk2Systemctlini.Rk2Systemctlini

    Dim copyright As String = "copyright PRIBERIX SYSTEM SOLUTION"
    ''' <summary>
    ''' Folder that holds both ini files; every read and write path below appends
    ''' \RkSystemCommon.ini or \RkSystemCtl.ini to it, while the existence checks in Shown and the
    ''' folder-creation code spell out the same path as literals, so a change must be made in both
    ''' places.
    ''' </summary>
    Dim RkSysComPath As String = "C:\Rk2BinderInfo\ini"
    ''' <summary>
    ''' Step result shared by the setup methods: NG makes Shown stop, OK is set only by
    ''' Get_SystemCommon, and an empty string, which several methods reset it to first, also counts
    ''' as success because callers test only for NG.
    ''' </summary>
    Dim ContinueFlg As String = ""
    ''' <summary>
    ''' Copies of values read from the ini files; LinkFolder_PathName also seeds and receives the
    ''' link-folder dialog's choice, while saving takes the data folder straight from its text box.
    ''' </summary>
    Dim System_Data_Folder As String
    Dim Raku2Model As String
    Dim LinkFolder_PathName As String

    Private Sub frm_EvtSet_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Message labels start empty so that Shown and the checks can fill them; only the info
        ' line gets a standing hint.
        ErrMsg1.Text = ""
        lb_Raku2Model.Text = ""
        lb_InfoSaved.Text = ""
        InfoMsg1.Text = "設定内容を変更した場合は、設定内容を保存ボタンをクリックしてください"

    End Sub

    ''' <summary>
    ''' Runs once the form is visible so the progress text in InfoMsg1 can be seen; each stage
    ''' checks a file, creates defaults if needed, reads it, and returns early on NG, leaving
    ''' whatever controls were already filled.
    ''' </summary>
    Private Sub frm_EvtSet_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' ･････････････････････････････････・・・ C:\Rk2BinderInfo の確認と作成 ･････････････････････････････････・・・

        ErrMsg1.Text = ""
        ' Reset so that a flag left by an earlier step cannot stop this run.
        ContinueFlg = ""

        ' ･････････････ C:\Rk2BinderInfo がない場合、動作に必要な基礎フォルダーを作成する ･････････････

        InfoMsg1.Text = "C:\Rk2BinderInfoの存在をチェックしています"
        ' The handler runs on the UI thread, so DoEvents lets the label repaint before the file
        ' work blocks it; each later InfoMsg1 change follows the same pattern.
        Application.DoEvents()

        ' Only a missing root triggers Create_DefaultDir; if the root exists but ini was removed,
        ' Create_Default_RkSystemCommon_ini recreates it, and the data folder is created by
        ' Check_inputParam from whatever path is in the data-folder box.
        If Not Directory.Exists("C:\Rk2BinderInfo") = True Then

            Call Create_DefaultDir()                        '   動作に必要なフォルダーの作成

            If ContinueFlg = "NG" Then
                ErrMsg1.Text = "Get_SystemCommon()でSystemCommonの情報が取得できませんでした"
                Exit Sub
            End If

        End If

        ' ･････････････ C:\Rk2BinderInfo がある場合でも配下の動作に必要なフォルダーが削除されている場合あり ･････････････

        ' ･････････････････････････････ "C:\Rk2BinderInfo\ini\RkSystemCommon.ini"の存在チェックと値の取得 ･････････････････････････････

        InfoMsg1.Text = "C:\Rk2BinderInfo\ini\RkSystemCommon.iniの存在をチェックしています"
        Application.DoEvents()

        If File.Exists("C:\Rk2BinderInfo\ini\RkSystemCommon.ini") = True Then

            Call Get_SystemCommon()                         '   RkSystemCommon.iniの値の取得

            ' Here an NG only sets the message; unlike the other branches, execution goes on to
            ' the RkSystemCtl.ini stage.
            If ContinueFlg = "NG" Then
                ErrMsg1.Text = "Get_SystemCommon()でSystemCommonの情報が取得できませんでした"
            End If

        Else

            '   RkSystemCommon.iniがない場合には初期値を作成し、次にRkSystemCommon.iniの値の取得を行う

            InfoMsg1.Text = "動作環境に必要なフォルダとファイルを作成しています"
            Application.DoEvents()

            ' Writes the default file first so that the following Get_SystemCommon has something
            ' to read.
            Call Create_Default_RkSystemCommon_ini()

            If ContinueFlg = "NG" Then
                ErrMsg1.Text = "動作環境に必要なフォルダとファイルが作成できませんでした"
                Exit Sub
            End If

            Call Get_SystemCommon()                         '   RkSystemCommon.iniの値の取得

            If ContinueFlg = "NG" Then
                ErrMsg1.Text = "Get_SystemCommon()で初期値として作成したSystemCommonの情報が取得できませんでした"
                Exit Sub
            End If

        End If

        ' ･････････････････････････････････ "C:\Rk2BinderInfo\ini\RkSystemCtl.ini"の存在チェックと値の取得 ･････････････････････････････････

        InfoMsg1.Text = "C:\Rk2BinderInfo\ini\RkSystemCtl.iniの存在をチェックしています"
        Application.DoEvents()

        If File.Exists("C:\Rk2BinderInfo\ini\RkSystemCtl.ini") = True Then

            Call Get_RkSystemCtl_ini()                      '   RkSystemCtl.iniの値の取得

            If ContinueFlg = "NG" Then
                ErrMsg1.Text = "Get_SystemCommon()でRkSystemCtl.iniの情報が取得できませんでした"
                Exit Sub
            End If

        Else

            '   RkSystemCtl.iniがない場合には初期値を作成し、次にRkSystemCtl.iniの値の取得を行う

            '   """"RkSystemCtl.ini""を作成する

            InfoMsg1.Text = "C:\Rk2BinderInfo\ini\RkSystemCtl.iniの初期値を設定しています"
            Application.DoEvents()

            Call Create_Default_RkSystemCtl_ini()

            If ContinueFlg = "NG" Then
                ErrMsg1.Text = "C:\Rk2BinderInfo\ini\RkSystemCtl.iniの初期値設定処理でエラーが発生しました"
                Exit Sub
            End If

            Call Get_RkSystemCtl_ini()                      '   RkSystemCtl.iniの値の取得

            If ContinueFlg = "NG" Then
                ErrMsg1.Text = "Get_RkSystemCtl_ini()でRkSystemCtl.iniの初期値情報が取得できませんでした"
                Exit Sub
            End If

        End If

        ' Runs the same checks as the Set button, so missing folders are reported on opening and
        ' the data folder is created if absent; nothing is saved here.
        Call Check_inputParam()                     '   チェック処理

        ' Because progress text is cleared only on reaching the end, the last stage's text stays
        ' visible whenever an earlier Exit Sub was taken.
        InfoMsg1.Text = ""

    End Sub

    '       ････････････････････････････････････････   Create_DefaultDir    Iniフォルダー等の状態確認と設定   ････････････････････････････････････････

    Sub Create_DefaultDir()

        ' Creates the root, ini and Data folders in that order, each only if absent; any exception
        ' shows a message and sets NG, which Shown turns into an early exit.
        Try

            '   ·············· "C:\Rk2BinderInfo" があるか、なければ作成する ··············

            If Not Directory.Exists("C:\Rk2BinderInfo") = True Then
                Directory.CreateDirectory("C:\Rk2BinderInfo")
            End If

            '   ·············· "C:\Rk2BinderInfo\ini" があるか、なければ作成する ··············

            If Not Directory.Exists("C:\Rk2BinderInfo\ini") = True Then
                Directory.CreateDirectory("C:\Rk2BinderInfo\ini")
            End If

            ' ･･････････････････････････ C:\Rk2BinderInfo配下の基礎ディレクトリー作成 ････････････････････････････

            '   ·············· "C:\Rk2BinderInfo\Data" があるか、なければ作成する ············

            If Not Directory.Exists("C:\Rk2BinderInfo\Data") = True Then
                Directory.CreateDirectory("C:\Rk2BinderInfo\Data")
            End If

        Catch ex As Exception

            MessageBox.Show("動作に必要な各フォルダの作成処理でエラーが発生しました。" _
                             & vbCrLf & "エラー内容：" & ex.Message _
                             & vbCrLf & vbCrLf & "フォルダの作成権限の調査を行なってください" _
                             , "Create_DefaultDir()", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ContinueFlg = "NG"

        End Try

    End Sub

    '       ････････････････････････････････････････   /-   Iniフォルダー等の状態確認と設定   /-   ････････････････････････････････････････


    '       ････････････････････････････････････････   Get_SystemCommon     RkSystemCommon.iniの状態確認と設定  /-   ････････････････････････････････････････

    Public Sub Get_SystemCommon()

        Try

            ' Passes the ini folder to syscommon, then takes its Rk2Data as the data folder and
            ' shows it in the box.
            Call syscommon.RkSystemCommon(RkSysComPath)
            System_Data_Folder = syscommon.Rk2Data
            txb_DataFolder.Text = System_Data_Folder
            ' The flag depends only on whether the ini folder exists, not on the data folder
            ' value; an empty Rk2Data still gives OK and is caught later by Check_inputParam's
            ' empty-box test.
            If Not Directory.Exists(RkSysComPath) = True Then
                ContinueFlg = "NG"
            Else
                ContinueFlg = "OK"
            End If

        Catch ex As Exception

            MessageBox.Show("Systemcommonの取得処理でエラーが発生しました。" _
                            & vbCrLf & "エラー内容：" & ex.Message _
                            & vbCrLf & vbCrLf & "行番号　：" & ex.StackTrace _
                            & vbCrLf & vbCrLf & "プログラムの問題が考えられます。恐れ入りますが開発元にお問い合わせ願います。" _
                            , "Get_SystemCommon", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ContinueFlg = "NG"

        End Try

    End Sub

    '       ････････････････････････････････････････  / Get_SystemCommon     RkSystemCommon.iniの状態確認と設定  / ････････････････････････････････････････


    '       ････････････････････････････････････････   Get_RkSystemCtl_ini  RkSystemCtl.iniの状態確認と設定    ･･････････････････････････････････

    Public Sub Get_RkSystemCtl_ini()

        ' Success leaves the flag empty rather than OK; callers test only for NG.
        ContinueFlg = ""

        ' The method tests the file itself, so a missing file yields NG and the setup message
        ' without calling ctlini.
        If File.Exists(RkSysComPath + "\RkSystemCtl.ini") = False Then
            ErrMsg1.Text = "動作環境の設定を行ってください"
            ContinueFlg = "NG"
            Exit Sub
        End If

        Call ctlini.GetSystemctlini(RkSysComPath)

        Try

            '   ･････････････    Raku2Modelのエラー時は初期値であるCSをセットする    ･････････････

            Raku2Model = ctlini.Raku2Model
            ' Only an exact PS or CS changes the radio buttons; any other value, including empty,
            ' leaves them as set on the form. Checking PS fires rbt_Rk2PS_CheckedChanged, which
            ' shows the unsupported note and checks CS instead, so a stored PS is shown as CS and
            ' saved as CS.
            If Raku2Model = "PS" Then
                rbt_Rk2PS.Checked = True
            End If
            If Raku2Model = "CS" Then
                rbt_Rk2CS.Checked = True
            End If

            ' The link folder goes both into the field, which seeds the folder dialog, and into
            ' the box, which is what Check_inputParam and Put_RkSystemCtl read.
            LinkFolder_PathName = ctlini.LinkFolder
            txb_LinkFolder.Text = LinkFolder_PathName

        Catch ex As Exception
            ContinueFlg = "NG"
        End Try

    End Sub

    '       ･････････････････････････････････････････････  /  Get_RkSystemCtl_ini  RkSystemCtl.iniの状態確認と設定    / ･････････････････････････････････････


    '       ･･････････････････････････････････････････････   Create_Default_RkSystemCommon_ini    ･････････････････････････････････････

    Public Sub Create_Default_RkSystemCommon_ini()

        ContinueFlg = ""

        '   ········ "C:\Rk2BinderInfo" がないときは作成する ········

        Try

            ' Both folders are made here as well, since this can run when the root exists but ini
            ' was deleted.
            If Not Directory.Exists("C:\Rk2BinderInfo") = True Then
                Directory.CreateDirectory("C:\Rk2BinderInfo")
            End If

            If Not Directory.Exists("C:\Rk2BinderInfo\ini") = True Then
                Directory.CreateDirectory("C:\Rk2BinderInfo\ini")
            End If

        Catch ex As Exception
            MessageBox.Show("C:\Rk2BinderInfoのフォルファ作成処理でエラーが発生しました。" _
                & vbCrLf & "エラー内容：" & ex.Message _
                & vbCrLf & vbCrLf & "フォルダの作成権限について見直してください", _
                 "Create_Default_RkSystemCommon_ini", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ContinueFlg = "NG"
            Exit Sub
        End Try


        '   ｡:.･ﾟﾟﾟﾟﾟ･..｡:.･ﾟﾟﾟﾟﾟ･..｡:.･ﾟﾟﾟﾟﾟﾟ･..｡:.･ﾟﾟﾟﾟﾟ･..｡:.･ﾟﾟﾟﾟﾟﾟﾟ･..｡:.･ﾟﾟﾟﾟﾟ･..｡:.･ﾟﾟﾟﾟﾟ･..｡:.･ﾟﾟﾟﾟﾟ･..｡:.･ﾟﾟﾟﾟﾟﾟ･..｡:.･ﾟﾟﾟﾟﾟ･..｡:.･ﾟﾟﾟﾟﾟﾟ･..
        '   '   """" RkSystemCommon.ini"を作成する

        Dim strOutPut As String
        Dim Path As String = RkSysComPath & "\RkSystemCommon.ini"
        Dim fs As FileStream
        Dim sw As StreamWriter = Nothing

        ' ･････････････････････････････ RkSystemCommon用の静的ファイルを削除し動的ファイルとしてOpenする ･･･････････････････････

        Try

            ' FileMode.Create replaces any existing file, so the defaults overwrite whatever was
            ' there.
            fs = New FileStream(Path, FileMode.Create)
            ' Written as Shift_JIS, the same encoding Put_SystemCommon uses for this file.
            sw = New StreamWriter(fs, Encoding.GetEncoding("shift_jis"))

        Catch ex As System.IO.IOException
            MessageBox.Show(Path & "　の作成処理でエラーが発生しました。" _
                            & vbCrLf & "エラー内容：" & ex.Message _
                            & vbCrLf & "エラーの対処を行ってから再度実行してください" _
                            , "Create_Default_RkSystemCommon_ini", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ContinueFlg = "NG"
            ' On an open error the form itself is disposed, closing the screen, in addition to
            ' setting NG.
            Me.Dispose()
            Exit Sub
        End Try

        '       ･････････････････････････　"RkSystemCommon.ini" セクション名 [RkSystemCommon_Input]設定 　･････････････････

        strOutPut = "[RkSystemCommon_Input]"
        sw.WriteLine(strOutPut)

        '       ･････････････････････････　"RkSystemCommon.ini" ｲﾝﾌｫﾙﾀﾞ初期値設定 　･････････････････

        strOutPut = "SysteminiFolder=" + ChrW(&H22) & "C:\Rk2BinderInfo\ini" & ChrW(&H22)
        sw.WriteLine(strOutPut)

        strOutPut = "SystemDataFolder=" + ChrW(&H22) & "C:\Rk2BinderInfo\Data" & ChrW(&H22)
        sw.WriteLine(strOutPut)

        ' Closing the writer flushes it and closes the underlying FileStream, so the
        ' Get_SystemCommon call that Shown makes next can open the finished file.
        sw.Close()

    End Sub

    '       ･････････････････････････････････････････････   Create_Default_RkSystemCtl_ini  ･･･････････････････････････････････

    Public Sub Create_Default_RkSystemCtl_ini()

        ContinueFlg = ""

        '   ｡:.･ﾟﾟﾟﾟﾟ･..｡:.･ﾟﾟﾟﾟﾟ･..｡:.･ﾟﾟﾟﾟﾟﾟ･..｡:.･ﾟﾟﾟﾟﾟ･..｡:.･ﾟﾟﾟﾟﾟﾟﾟ･..｡:.･ﾟﾟﾟﾟﾟ･..｡:.･ﾟﾟﾟﾟﾟ･..｡:.･ﾟﾟﾟﾟﾟ･..｡:.･ﾟﾟﾟﾟﾟﾟ･..｡:.･ﾟﾟﾟﾟﾟ･..｡:.･ﾟﾟﾟﾟﾟﾟ･..
        '   '   """" RkSystemCtl.ini"を作成する

        Dim strOutPut As String
        Dim Path As String = RkSysComPath & "\RkSystemCtl.ini"
        Dim sw As StreamWriter = Nothing

        ' ･････････････････････････････ RkSystemCtl用の静的ファイルを削除し動的ファイルとしてOpenする ･･･････････････････････

        Try

            ' Same overwrite-and-encoding setup as the RkSystemCommon default.
            Dim fs As New FileStream(Path, FileMode.Create)
            sw = New StreamWriter(fs, Encoding.GetEncoding("shift_jis"))

        Catch ex As System.IO.IOException
            MessageBox.Show(Path & "　の作成処理でエラーが発生しました。" _
                            & vbCrLf & "エラー内容：" & ex.Message _
                            & vbCrLf & "エラーの対処を行ってから再度実行してください" _
                            , "Create_Default_RkSystemCtl_ini", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ContinueFlg = "NG"
            Me.Dispose()
            Exit Sub
        End Try

        '       ･････････････････････････　"RkSystemCtl.ini" セクション名 [RkSystemCtl_Input]設定 　･････････････････

        strOutPut = "[RkSystemCtl_Input]"
        sw.WriteLine(strOutPut)

        '       ･････････････････････････　"RkSystemCtl.ini" 楽２型式初期値設定 　･････････････････

        '  欄を空白にするとこの欄に続く行が改行されない
        strOutPut = "Raku2Model=CS"
        ' CS is the default model and, unlike the quoted values elsewhere, is written without
        ' quotes, matching the Raku2Model line that Put_RkSystemCtl writes.
        sw.WriteLine(strOutPut)

        ' The link folder is left blank for the user to fill in with the folder button.
        strOutPut = "LinkFolder="
        sw.WriteLine(strOutPut)

        sw.Close()

    End Sub


    '       ･･････････････････････････････････････････････   /-   楽２ライブラリリンクフォルダーへの代入処理   ･･･････････････････････････

    Private Sub btn_LinkFolder_MouseClick(sender As Object, e As MouseEventArgs) Handles btn_LinkFolder.MouseClick
        ErrMsg1.Text = ""
        ' The dialog opens at the last known link folder. Its result is not tested: on cancel
        ' SelectedPath keeps this preset, so the box is reassigned the same value, and only an
        ' empty path ends the handler without change.
        FolderBrowserDialog1.SelectedPath = LinkFolder_PathName
        FolderBrowserDialog1.ShowDialog()
        If FolderBrowserDialog1.SelectedPath = "" Then
            Exit Sub
        Else
            txb_LinkFolder.Text = FolderBrowserDialog1.SelectedPath
            ' Field and box are kept equal so the next dialog opens where this one left off.
            LinkFolder_PathName = txb_LinkFolder.Text
        End If
    End Sub

    '       ･････････････････････････････････････････   /-   楽２ライブラリリンクフォルダーへの代入処理   ･･･････････････････････････


    '       ･････････････････････････････････････････ ･ Set ボタンクリック時の処理  ／ ･････････････････････････

    Private Sub btn_Set_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Set.Click
        ErrMsg1.Text = ""
        InfoMsg1.Text = ""
        Call Check_inputParam()                     ' 入力内容のチェック
        ' Check_inputParam reports problems only through ErrMsg1, so a non-empty label is the
        ' signal to skip saving.
        If Not ErrMsg1.Text = "" Then
            Exit Sub
        End If
        ' SystemCommon is written first; it has no error handling of its own, so an exception
        ' there leaves this handler before Put_RkSystemCtl runs.
        Call Put_SystemCommon()                   ' "RkSystemCommon.ini"への書き込み処理
        Call Put_RkSystemCtl()                     ' "RkSystemCtl.ini"への書き込み処理
    End Sub

    '       ･････････････････････････････････････････   /  Set ボタンクリック時の処理  ／ ･････････････････････

    '   初期画面或いはSetボタンクリック時の入力内容チェック処理

    Public Sub Check_inputParam()

        ' Clearing first makes a non-empty label mean this run found a problem, which
        ' btn_Set_Click relies on.
        ErrMsg1.Text = ""

        '   ･････････････････････ Dataフォルダーの入力チェック ･････････････････････

        If txb_DataFolder.Text = "" Then
            ErrMsg1.Text = "Data履歴格納フォルダが入力されていません"
            Exit Sub
        End If

        '   ･･･････････････････ 楽２ライブラリリンクフォルダーの入力チェック ･･･････････････

        If txb_LinkFolder.Text = "" Then
            ErrMsg1.Text = "楽2ライブラリリンクフォルダが入力されていません"
            Exit Sub
        End If

        '   ･･････････････････････････ 各フォルダーの存在保証   ･･････････････････････････

        ' A folder that cannot be created ends in the Catch below, which shows its message.
        Try

            '   "移行データ格納フォルダー"の存在保証
            If Not Directory.Exists(txb_DataFolder.Text) Then
                ' Only the data folder is created on demand; the link folder must already exist.
                System.IO.Directory.CreateDirectory(txb_DataFolder.Text)
            End If

            '   入力された各フォルダーの消息チェック（トグルにセットされたフォルダーは判定済）
            If Not Directory.Exists(txb_DataFolder.Text) Then
                ErrMsg1.Text = "移行データ格納フォルダが存在しません"
            End If

            If Not Directory.Exists(txb_LinkFolder.Text) Then
                ErrMsg1.Text = "楽2ライブラリリンクフォルダが存在しません"
            End If

        Catch ex As Exception
            ' Any exception, such as one from CreateDirectory on a malformed path in the
            ' data-folder box, ends here with a single generic message.
            ErrMsg1.Text = "動作環境が設定されていません"
        End Try

    End Sub

    '       ･･････････････････････････  RkSystemCommonと RkSystemCtl.ini への書き込み処理   ･･･････････････････････
    '
    '          Dataフォルダー格納先のみで楽２ライブラリリンクフォルダーへの格納は現バージョンサポート対象外
    '          従って"SystemDataFolder"の初期値設定のみの処理とする

    Public Sub Put_SystemCommon()

        Dim strOutPut As String
        Dim Path As String = RkSysComPath & "\RkSystemCommon.ini"
        Dim fs As FileStream
        Dim sw As StreamWriter
        strOutPut = ""

        ' ･････････････････････････････ RkSystemCommon用の静的ファイルを削除し動的ファイルとしてOpenする ･･･････････････････････

        fs = New FileStream(Path, FileMode.Create)
        ' The file is replaced in full on each save; the ini folder written is always
        ' RkSysComPath, and only the data folder comes from the form.
        sw = New StreamWriter(fs, Encoding.GetEncoding("shift_jis"))

        '       ･･･････････････････････  "RkSystemCommon.ini" セクション名 [RkSystemCommon_Input] 設定  　･････････････････‥‥･･

        strOutPut = "[RkSystemCommon_Input]"

        sw.WriteLine(strOutPut)

        '   ･･･････････････････ "RkSystemCommon.ini" ｲﾝﾌｫﾙﾀﾞ初期値設定（RkSysComPathが初期値）  　･････････‥‥･･

        strOutPut = "SysteminiFolder=" + ChrW(&H22) & RkSysComPath & ChrW(&H22)

        sw.WriteLine(strOutPut)

        '   ･･･････････････ "RkSystemCommon.ini" Dataフォルダーのパスをセット  　･･･････････‥‥･･

        strOutPut = "SystemDataFolder=" + ChrW(&H22) & txb_DataFolder.Text & ChrW(&H22)

        sw.WriteLine(strOutPut)

        ' ･･････････････････････････････････････ ファイルをクローズする ﾟ･.｡｡.･ﾟ･.｡｡.･ﾟ･.｡｡.･ﾟ･.｡｡.･ﾟ･.｡｡.･ﾟﾟ･.｡｡.･ﾟ･.｡｡.･ﾟ･.｡｡.･·ﾟﾟ．｡｡ﾟ･‥
        sw.Close()
        sw.Dispose()
    End Sub

    '       ･････････････････････････････ RkSystemCtl.ini　への楽２モデル（CS/PS）の書き込み処理　　･･････････････････････

    Public Sub Put_RkSystemCtl()

        Dim strOutPut As String
        Dim Path As String = RkSysComPath & "\RkSystemCtl.ini"
        Dim sw As StreamWriter = Nothing

        ' ･････････････････････････････ RkSystemctl用の静的ファイルを削除し動的ファイルとしてOpenする ･･･････････････････････

        Try

            ' Replaces the whole file, so both the model and link-folder lines are rewritten on
            ' each save.
            Dim fs As New FileStream(Path, FileMode.Create)
            sw = New StreamWriter(fs, Encoding.GetEncoding("shift_jis"))

        Catch ex As System.IO.IOException

            MessageBox.Show(Path & "　のOpen処理でエラーが発生しました。" _
                            & vbCrLf & "エラー内容：" & ex.Message _
                            & vbCrLf & "エラーの対処を行ってから再度実行してください" _
                            , "Put_RkSystemCtl", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' An open failure closes the form without writing anything or showing the saved
            ' message.
            Me.Dispose()
            Exit Sub

        End Try

        '   ･････････････････　セクション名 [RkSystemCtl_Input] ･････････････････

        strOutPut = "[RkSystemCtl_Input]"
        sw.WriteLine(strOutPut)

        '   ･････････････････　"楽２モデル（CS/PS）設定  ･･･････････････

        If rbt_Rk2PS.Checked Then
            strOutPut = "Raku2Model=PS"
        End If

        If rbt_Rk2CS.Checked Then
            strOutPut = "Raku2Model=CS"
        End If

        sw.WriteLine(strOutPut)

        '   ･････････････････　"LinkFolder設定  ･･･････････

        strOutPut = "LinkFolder=" + ChrW(&H22) & txb_LinkFolder.Text & ChrW(&H22)
        sw.WriteLine(strOutPut)


        sw.Close()

        ' This label is the only confirmation of a save; it stays set for the life of the form,
        ' since neither btn_Set_Click nor later checks clear it.
        lb_InfoSaved.Text = "設定内容を保存しました"

    End Sub

    '       ･････････････････････････････････････････････  RkSystemCtl.ini　への書き込み処理（了）   ･･･････････････････････


    '   ･･･ ’Private Sub btn_Rtn_Click’’ 設定画面を閉じる処理（Set処理は無視。メインメニューからの入力を使用）　･･･
    '
    '       サブフォームで入力した内容は別のスレッドのサブフォームで共有できないため呼び出し元のフォームのトグルに戻せない。
    '       フォームの設定ファイルを読み込ませると値を保持している訳ではないので呼び出し元のメニューフォームでリセットする処
    '       理が複雑となってしまう。従って本サブフォームで"SET"ボタンクリック時にファイルの更新は行う処理とし、呼び出し元
    '       フォームは値を参照するのみとする。本サブフォームの"戻る"ボタンクリックは単にフォームを閉じるのみの処理とする。
    '

    Private Sub btn_Rtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Rtn.Click

        ' Yes disposes the form; No keeps it open so the user can still save. The answer is not
        ' compared with whether a save actually happened.
        Dim result As Integer = MessageBox.Show("設定内容を変更した場合は、「設定内容を保存」をクリックしないと反映されません" & vbCrLf & vbCrLf _
                      & "設定内容を保存しましたか？", "保存の確認", MessageBoxButtons.YesNo, MessageBoxIcon.Information)

        'DialogResultを判断する
        If result = DialogResult.No Then
            '「いいえ」が選択された時
            Exit Sub
        End If

        Me.Dispose()

    End Sub

    '   ････････････････････････････バインダ情報出力先フォルダーを設定する   ･･･････････････････････････

    Private Sub btn_DataFolder_MouseClick(sender As Object, e As MouseEventArgs) Handles btn_DataFolder.MouseClick

        ErrMsg1.Text = ""
        InfoMsg1.Text = "設定内容を変更した場合は、[設定内容を保存]ボタンをクリックしてください"

        ' An empty box leaves the dialog at its current SelectedPath, which may be the link folder
        ' chosen earlier, since both buttons share FolderBrowserDialog1.
        If txb_DataFolder.Text <> "" Then
            FolderBrowserDialog1.SelectedPath = txb_DataFolder.Text
        End If

        ' Unlike the link-folder button, the box changes only on OK.
        If (FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            txb_DataFolder.Text = FolderBrowserDialog1.SelectedPath
        End If

    End Sub

    '   ･････････････････････････楽２パーソナルは未サポートのため楽２クラサバを固定的に設定する  ･･･････････････････

    Private Sub rbt_Rk2PS_CheckedChanged(sender As Object, e As EventArgs) Handles rbt_Rk2PS.CheckedChanged

        ' Acts only when PS becomes checked: it shows the note and moves the choice back to CS, so
        ' PS is never saved. Only Load clears the note.
        If rbt_Rk2PS.Checked = True Then
            lb_Raku2Model.Text = "現バージョンでは楽２パーソナルは未サポートです。"
            rbt_Rk2CS.Checked = True
        End If

    End Sub

End Class
