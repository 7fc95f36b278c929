' Walks the three levels of Folder.ini files under the link folder, then each binder's own ini,
' and fills parallel in-memory tables indexed by Syoko, cabinet and binder before writing one CSV
' row per titled binder. Rk2PutAllBinderTable drives the run: it clears the tables, takes folder
' paths from the settings objects, lets Store_Name_Table fill the tables top-down and then calls
' Put_AllCrtTable. At each level a Get_ method leaves a comma list in a shared string field and
' the matching Store_ method splits it into a table, so the two must run as a pair and in that
' order. An empty string ends each table level. Steps report failure through a nonzero Result
' code, and the walk stops at the first code it sees. zzGet_AllBinderlist rebuilds the name and
' title tables from a sorted CSV list instead of from the folders.
Imports Rk2Systemcommon
Imports Rk2Systemctlini
Imports StackMasterlist

''' <summary>
''' All tables are instance fields, so an instance keeps its last results until
''' clear_BinderInfoTable runs; Rk2PutAllBinderTable and zzGet_AllBinderlist both clear the tables
''' before filling them.
''' </summary>
Public Class Rk2PutAllBinderInfo

    '***********************************************************************************'
    '機能：フォルダー構成から邑庭、キャビネット、バインダ情報を取得してCSVファイルに格納する
    '引数：バインダ格納フォルダー(RkSysComPath)
    '　　：リンクフォルダ(LinkFolderPathName)
    '　　：処理結果(Result)
    '機能説明：リンクフォルダー配下のフォルダー構成から各種ファイルを格納する
    '　　　：必要なファイル
    '          リンクフォルダー配下のFolder.ini(村庭毎)
    '          邑庭フォルダー配下のFolder.ini(キャビネット毎)
    '          キャビネットフォルダー配下のFolder.ini(バインダ毎)
    '　　　　　バインダー毎のバインダーファイル(バインダー毎)
    '**********************************************************************************'

    Public syscommon As New Rk2Systemcommon.Rk2Systemcommon
    Public ctlini As New Rk2Systemctlini.Rk2Systemctlini
    Public Master As New StackMasterlist.StackMasterlist
    Dim copyright As String = "copyright PRIBERIX SYSTEM SOLUTION"
    ''' <summary>
    ''' Set by Rk2PutAllBinderTable from syscommon. The CSV is written under the Data folder, and
    ''' zzGet_AllBinderlist reads a file of the same name from the Env folder.
    ''' </summary>
    Private System_Ini_Folder As String
    Private System_Env_Folder As String
    Private System_Data_Folder As String
    ''' <summary>
    ''' Root of the walk: every ini path is built by appending "\" and table names to it, and
    ''' Put_AllCrtTable strips it from the pdf paths.
    ''' </summary>
    Private LinkFolder_PathName As String
    ''' <summary>
    ''' Only compared with "CS" in Put_AllCrtTable.
    ''' </summary>
    Dim Raku2Model As String
    ''' <summary>
    ''' Joined to System_Data_Folder with "\" to give the output path.
    ''' </summary>
    Private BinderinfoFile As String = "バインダ情報ファイル.csv"

    '**************************************************************************

    Const MaxSyoko As Integer = 20
    ''' <summary>
    ''' Loops visit indexes 0 to Max-1 at each level, so at most 20 Syoko, 80 cabinets per Syoko and
    ''' 42 binders per cabinet are walked and written.
    ''' </summary>
    Const MaxCabinet As Integer = 80
    Const MaxBinder As Integer = 42

    ''' <summary>
    ''' These three tables form the tree: an entry at (i, j) or (i, j, k) belongs to the names at
    ''' the same leading indexes, and the first empty string at a level ends that level.
    ''' </summary>
    Public SyokoName_TBL(MaxSyoko) As String
    Public CabinetName_TBL(MaxSyoko, MaxCabinet) As String
    Public BinderName_TBL(MaxSyoko, MaxCabinet, MaxBinder) As String
    Public BinderTitle_TBL(MaxSyoko, MaxCabinet, MaxBinder) As String
    ''' <summary>
    ''' Filled only by Put_AllCrtTable, from the title split into two parts.
    ''' </summary>
    Public BinderTitle1_TBL(MaxSyoko, MaxCabinet, MaxBinder) As String
    Public BinderTitle2_TBL(MaxSyoko, MaxCabinet, MaxBinder) As String
    Public BinderManager_TBL(MaxSyoko, MaxCabinet, MaxBinder) As String
    Public BinderDepartment_TBL(MaxSyoko, MaxCabinet, MaxBinder) As String
    Public BinderDate_TBL(MaxSyoko, MaxCabinet, MaxBinder) As String
    Public BinderBackColor_TBL(MaxSyoko, MaxCabinet, MaxBinder) As String
    Public BinderLabelchr_TBL(MaxSyoko, MaxCabinet, MaxBinder) As String

    ''' <summary>
    ''' Raw values from each binder ini, kept as text and written to the CSV unchanged;
    ''' BinderPdf_TBL holds the pdf path derived from the ini path.
    ''' </summary>
    Public FilePageMode_TBL(MaxSyoko, MaxCabinet, MaxBinder) As String
    Public BinderDirection_TBL(MaxSyoko, MaxCabinet, MaxBinder) As String
    Public MaxUploadPage_TBL(MaxSyoko, MaxCabinet, MaxBinder) As String
    Public PageTotal_TBL(MaxSyoko, MaxCabinet, MaxBinder) As String
    Public KeyWord1_TBL(MaxSyoko, MaxCabinet, MaxBinder) As String
    Public BinderPdf_TBL(MaxSyoko, MaxCabinet, MaxBinder) As String

    ''' <summary>
    ''' Each holds the NameList value, without quotes, of the last Folder.ini read at its level. The
    ''' next Get_ call at that level overwrites it, so it must be split before that call.
    ''' </summary>
    Dim syoko_name_List As String
    Dim Cabinet_name_List As String
    Dim Binder_name_List As String

    ''' <summary>
    ''' Titles gathered for one cabinet by Stack_BinderTitlelist; Stack_BinderInfoTable replaces it
    ''' with a new list.
    ''' </summary>
    Dim BinderTitleList As List(Of String)

    ''' <summary>
    ''' Result stays 0 on success; otherwise it holds the code of the step that stopped.
    ''' Put_AllCrtTable runs only when the walk returned 0, and the caller then receives
    ''' Put_AllCrtTable's own code.
    ''' </summary>
    Public Sub Rk2PutAllBinderTable(ByVal RkSysComPath As String, ByVal LinkFolderPathName As String, ByRef Result As Integer)

        Result = 0

        ' Needed because the walk treats "" as the end of every level; without clearing, names
        ' left from an earlier call on this instance would be walked and written again.
        clear_BinderInfoTable()

        '処理開始
        'バインダ格納フォルダーの情報を格納
        syscommon.RkSystemCommon(RkSysComPath)
        System_Ini_Folder = syscommon.Rk2ini
        System_Env_Folder = syscommon.Rk2env
        System_Data_Folder = syscommon.Rk2Data

        'Rk2Systemctlini.iniから必要な情報を抽出する
        ctlini.GetSystemctlini(RkSysComPath)
        ' The walk uses the link folder read from the control ini here.
        LinkFolder_PathName = ctlini.LinkFolder
        ' Put_AllCrtTable writes the pdf column with "/" for model CS.
        Raku2Model = ctlini.Raku2Model


        '********************************************************************
        '機能：リンクフォルダー下から各種csvファイルを取得して、格納する
        '********************************************************************

        'リンクフォルダー以下の内容を格納する
        Store_Name_Table(Result)
        ' A failed walk leaves the tables partly filled, so no CSV is written and any earlier file
        ' is left as it was.
        If Result <> 0 Then
            Exit Sub
        End If

        '必要な入力情報を収集し、出力処理を実行
        Put_AllCrtTable(Result)

    End Sub

    ''' <summary>
    ''' Runs a Get_/Store_ pair for each level, top-down, then Get_Binder_Title for each cabinet.
    ''' Any exception that reaches this method shows a message and sets Result 1.
    ''' </summary>
    Public Sub Store_Name_Table(ByRef Result As Object)
        'バインダ格納フォルダー情報取得
        '邑庭設定(Folder.ini)の格納
        Dim i As Integer
        Dim j As Integer

        Dim SyokoName As String
        Dim CabinetName As String
        Try
            '邑庭を格納
            Get_SyokoFolder_ini(Result)
            If Result <> 0 Then
                Exit Sub
            End If

            'SyokoName_TBLに邑庭の名称を格納する
            Store_SyokoName_TBL(Result)
            If Result <> 0 Then
                Exit Sub
            End If

            '邑庭単位に下位の構造について各種ファイルからPdfまでのpathを取得する
            For i = 0 To MaxSyoko - 1
                '邑庭がは空白の場合は終了
                If SyokoName_TBL(i) = "" Then
                    Exit Sub
                End If

                SyokoName = SyokoName_TBL(i)
                ' Must come right before Store_CabinetName_TBL, because Cabinet_name_List is
                ' shared and is overwritten for each Syoko.
                Get_CabinetFolder_ini(SyokoName, Result)
                If Result <> 0 Then
                    Exit Sub
                End If
                'キャビネット名を格納する
                Store_CabinetName_TBL(i, Result)  '格納先を示す添え字を渡す
                If Result <> 0 Then
                    Exit Sub
                End If

                'キャビネット単位にバインダ名を取得する
                For j = 0 To MaxCabinet - 1
                    'キャビネット名が無ければ終了
                    If CabinetName_TBL(i, j) = "" Then
                        ' This ends only the cabinets of this Syoko and moves on to the next
                        ' Syoko, unlike the Exit Sub above.
                        Exit For
                    End If

                    CabinetName = CabinetName_TBL(i, j)
                    Get_BinderFolder_ini(i, j, CabinetName, Result)
                    If Result <> 0 Then
                        Exit Sub
                    End If

                    'バインダ名を格納する
                    Store_BinderName_TBL(i, j, Result)   '格納先を示す添え字を渡す
                    If Result <> 0 Then
                        Exit Sub
                    End If

                    'バインダ単位に各種項目を取得する
                    Get_Binder_Title(i, j, Result)
                    If Result <> 0 Then
                        Exit Sub
                    End If

                Next
            Next

        Catch ex As Exception
            MsgBox("Store_Name_Tableの格納処理でエラーが発生しました。" & vbCrLf &
                    "エラー内容：" & ex.Message & vbCrLf &
                    "行番号　：" & ex.StackTrace & vbCrLf &
                    "プログラムの問題が考えられます。恐れ入りますが開発元にお問い合わせ願います。",
                    MsgBoxStyle.Critical,
                    "Rk2CrtAllBinderTable Store_Name_Table")
            Result = 1
        End Try
    End Sub

    ''' <summary>
    ''' Reads NameList from the top Folder.ini in Shift_JIS and leaves the comma list in
    ''' syoko_name_List. A missing file here gives Result 10 with no message, which ends the walk
    ''' because there are no Syoko to visit.
    ''' </summary>
    Public Sub Get_SyokoFolder_ini(ByRef Result As Object)
        Dim ini_Path As String = LinkFolder_PathName
        Dim fs As IO.FileStream
        Dim Retry As Integer
        '邑庭設定の処理
        Dim sr As IO.StreamReader = Nothing
        Dim line As String
        '邑庭設定群(NameList)のセットアップ
        ini_Path = LinkFolder_PathName & "\Folder.ini"

        Retry = 0
        ' An IOException, such as a sharing conflict, is retried every 3 seconds. Retry passes 60
        ' on the 61st failure, so the method gives up with Result 11 after 60 × 3 = 180 seconds of
        ' waiting.
        While (True)
            Try
                fs = New IO.FileStream(ini_Path, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
                sr = New IO.StreamReader(fs, System.Text.Encoding.GetEncoding("shift_jis"))
            Catch ex As IO.FileNotFoundException
                ' FileNotFoundException derives from IOException, so its clause must stay before
                ' the general one; in the reverse order a missing file would be retried for three
                ' minutes.
                Result = 10
                Exit Sub
            Catch ex As IO.IOException
                Retry = Retry + 1
                If Retry > 60 Then
                    MsgBox(ini_Path & "　のOpen処理でエラーが発生しました。" & vbCrLf &
                        "エラー内容：" & ex.Message & vbCrLf & vbCrLf &
                        "設定画面から監視フォルダとバインダ作成を行ってください",
                        MsgBoxStyle.Critical,
                        "Rk2CrtAllBinderTable Get_SyokoFolder_ini")
                    Result = 11
                    Exit Sub
                End If
                System.Threading.Thread.Sleep(3000)
                Continue While
            Finally
            End Try
            ' Reached only after both objects have opened, because a failed open goes to Continue
            ' While.
            Exit While
        End While
        '正常にオープンできた場合はリトライ成功値をクリアする
        If Retry > 0 Then
            Retry = 0
        End If
        '格納処理
        Try
            ' The first line is read and not checked, so NameList is looked for from the second
            ' line on and the first match wins. Substring(9) drops the nine characters of
            ' "NameList=": NameList="S1","S2" becomes S1,S2 once quotes are removed.
            line = sr.ReadLine()
            While line IsNot Nothing
                line = sr.ReadLine()
                If line.StartsWith("NameList=") = True Then
                    Dim L As Integer
                    L = line.Length
                    syoko_name_List = line.Substring(9, L - 9)
                    syoko_name_List = syoko_name_List.Replace(ControlChars.Quote, "")
                    Exit While
                End If
            End While
            sr.Close()
            sr.Dispose()

        Catch ex As Exception
            sr.Close()
            MsgBox("Get_SyokoFolder_iniの格納処理でエラーが発生しました。" & vbCrLf &
                    "エラー内容：" & ex.Message & vbCrLf &
                    "行番号　：" & ex.StackTrace & vbCrLf &
                    "プログラムの問題が考えられます。恐れ入りますが開発元にお問い合わせ願います。",
                    MsgBoxStyle.Critical,
                    "Rk2CrtAllBinderTable Get_SyokoFolder_ini")
            Result = 12
        End Try

    End Sub

    ''' <summary>
    ''' Splits the list on commas into SyokoName_TBL from index 0; slots after the last name keep ""
    ''' from the clearing. An empty list gives a single empty name, so the walk ends at once with no
    ''' rows. A list with more names than the array has slots raises and sets Result 20.
    ''' </summary>
    Public Sub Store_SyokoName_TBL(ByRef Result As Object)
        Dim syoko As String()
        Dim i As Integer
        '文字列を区切り文字で分割する
        Try
            syoko = syoko_name_List.Split(Chr(44))
            For i = 0 To syoko.Length - 1
                SyokoName_TBL(i) = syoko(i)
            Next
        Catch ex As Exception
            MsgBox("Store_SyokoName_TBLの格納処理でエラーが発生しました。" & vbCrLf &
                    "エラー内容：" & ex.Message & vbCrLf &
                    "行番号　：" & ex.StackTrace & vbCrLf &
                    "プログラムの問題が考えられます。恐れ入りますが開発元にお問い合わせ願います。",
                    MsgBoxStyle.Critical,
                    "Rk2CrtAllBinderTable Store_SyokoName_TBL")
            Result = 20
        End Try
    End Sub

    Public Sub Get_CabinetFolder_ini(ByRef SyokoName As Object, ByRef Result As Object)
        '邑庭設定の処理
        Dim fs As IO.FileStream
        Dim sr As IO.StreamReader
        Dim ini_Path As String
        Dim line As String
        Dim Retry As Integer
        '名称設定群(NameList)のセットアップ
        Cabinet_name_List = ""
        ' For example, C:\L plus S1 gives C:\L\S1\Folder.ini.
        ini_Path = LinkFolder_PathName & "\" & SyokoName & "\Folder.ini"
        '名称設定群が存在しなければ終了
        If Not System.IO.File.Exists(ini_Path) Then
            Exit Sub
        End If

        Retry = 0
        ' Same retry rule as the top level, 61 failed opens at 3-second intervals; here open and
        ' read failures both set Result 30.
        While (True)
            Try
                fs = New IO.FileStream(ini_Path, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
                sr = New IO.StreamReader(fs, System.Text.Encoding.GetEncoding("shift_jis"))
            Catch ex As IO.IOException
                Retry = Retry + 1
                If Retry > 60 Then
                    MsgBox(ini_Path & "　のOpen処理でエラーが発生しました。" & vbCrLf &
                        "エラー内容：" & ex.Message & vbCrLf &
                        "エラーの対処を行ってから再度実行してください",
                        MsgBoxStyle.Critical,
                        "Rk2CrtAllBinderTable Get_CabinetFolder_ini")
                    Result = 30
                    Exit Sub
                End If
                System.Threading.Thread.Sleep(3000)
                Continue While
            Finally
            End Try
            Exit While
        End While
        '正常にオープンできた場合はリトライ成功値をクリアする
        If Retry > 0 Then
            Retry = 0
        End If

        '格納処理
        Try
            line = sr.ReadLine()
            While line IsNot Nothing
                line = sr.ReadLine()
                If line.StartsWith("NameList=") = True Then
                    Dim L As Integer
                    L = line.Length
                    Cabinet_name_List = line.Substring(9, L - 9)
                    Cabinet_name_List = Cabinet_name_List.Replace(ControlChars.Quote, "")
                    Exit While
                End If
            End While
            sr.Close()
            sr.Dispose()

        Catch ex As Exception
            sr.Close()
            MsgBox("Get_CabinetFolder_iniの格納処理でエラーが発生しました。" & vbCrLf &
                    "エラー内容：" & ex.Message & vbCrLf &
                    "行番号　：" & ex.StackTrace & vbCrLf &
                    "プログラムの問題が考えられます。恐れ入りますが開発元にお問い合わせ願います。",
                    MsgBoxStyle.Critical,
                    "Rk2CrtAllBinderTable Get_CabinetFolder_ini")
            Result = 30
        End Try
    End Sub

    ''' <summary>
    ''' Clears the leading slots of row i, then copies the split cabinet names in from index 0; a
    ''' name list too long for the row raises and sets Result 40.
    ''' </summary>
    Public Sub Store_CabinetName_TBL(ByRef i As Object, ByRef Result As Object)
        Dim syoko_name As String()
        Dim j As Integer

        '文字列を区切り文字で分割する
        Try
            'キャビネット格納のテーブルをクリア
            For j = 0 To MaxSyoko - 1
                CabinetName_TBL(i, j) = ""
            Next
            'キャビネットを配列に格納
            syoko_name = Cabinet_name_List.Split(Chr(44))
            For j = 0 To syoko_name.Length - 1
                CabinetName_TBL(i, j) = syoko_name(j)
            Next
        Catch ex As Exception
            MsgBox("Srore_CabinetName_TBLの格納処理でエラーが発生しました。" & vbCrLf &
                    "エラー内容：" & ex.Message & vbCrLf &
                    "行番号　：" & ex.StackTrace & vbCrLf &
                    "プログラムの問題が考えられます。恐れ入りますが開発元にお問い合わせ願います。",
                    MsgBoxStyle.Critical,
                    "Rk2CrtAllBinderTable Store_CabinetName_TBL")
            Result = 40
        End Try
    End Sub

    ''' <summary>
    ''' The path comes from the tables at (i, J): S1 and C1 under C:\L give C:\L\S1\C1\Folder.ini.
    ''' Open failures after retries give Result 50 and read failures give Result 51.
    ''' </summary>
    Public Sub Get_BinderFolder_ini(ByRef i As Object, ByRef J As Object, ByRef CabinetName As Object, ByRef Result As Object)
        Dim fs As IO.FileStream
        Dim sr As IO.StreamReader = Nothing
        Dim line As String
        Dim ini_Path As String
        Dim Retry As Integer

        'バインダ設定群(NameList)のセットアップ
        Binder_name_List = ""
        ini_Path = LinkFolder_PathName & "\" & SyokoName_TBL(i) & "\" & CabinetName_TBL(i, J) & "\Folder.ini"
        'バインダ設定群が存在しなければ終了
        If Not System.IO.File.Exists(ini_Path) Then
            Exit Sub
        End If

        Retry = 0
        While (True)
            Try
                fs = New IO.FileStream(ini_Path, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
                sr = New IO.StreamReader(fs, System.Text.Encoding.GetEncoding("shift_jis"))
            Catch ex As IO.IOException
                Retry = Retry + 1
                If Retry > 60 Then
                    MsgBox(ini_Path & "　のOpen処理でエラーが発生しました。" & vbCrLf &
                        "エラー内容：" & ex.Message & vbCrLf &
                        "エラーの対処を行ってから再度実行してください",
                        MsgBoxStyle.Critical,
                        "Rk2CrtAllBinderTable Get_Binder_ini")
                    Result = 50
                    Exit Sub
                End If
                System.Threading.Thread.Sleep(3000)
                Continue While
            Finally
            End Try
            Exit While
        End While
        '正常にオープンできた場合はリトライ成功値をクリアする
        If Retry > 0 Then
            Retry = 0
        End If
        '格納処理
        Try
            line = sr.ReadLine()
            While line IsNot Nothing
                line = sr.ReadLine()
                If line.StartsWith("NameList=") = True Then
                    Dim L As Integer
                    L = line.Length
                    Binder_name_List = line.Substring(9, L - 9)
                    Binder_name_List = Binder_name_List.Replace(ControlChars.Quote, "")
                    Exit While
                End If
            End While
            sr.Close()
            sr.Dispose()

        Catch ex As Exception
            sr.Close()
            MsgBox("Get_BinderFolder_iniの格納処理でエラーが発生しました。" & vbCrLf &
                    "エラー内容：" & ex.Message & vbCrLf &
                    "行番号　：" & ex.StackTrace & vbCrLf &
                    "プログラムの問題が考えられます。恐れ入りますが開発元にお問い合わせ願います。",
                    MsgBoxStyle.Critical,
                    "Rk2CrtAllBinderTable Get_Binder_ini")
            Result = 51
        End Try
    End Sub

    ''' <summary>
    ''' Copies the split binder names into BinderName_TBL(i, j, k) from k = 0 and clears nothing. On
    ''' an error the message also shows i, j and the raw list, and Result is set to 60.
    ''' </summary>
    Public Sub Store_BinderName_TBL(ByRef i As Object, ByRef j As Object, ByRef Result As Object)
        Dim syoko_name As String()
        Dim k As Integer

        '文字列を区切り文字で分割する
        Try
            syoko_name = Binder_name_List.Split(Chr(44))
            For k = 0 To syoko_name.Length - 1
                BinderName_TBL(i, j, k) = syoko_name(k)
            Next
        Catch ex As Exception
            MsgBox("Srore_BinderName_TBLの格納処理でエラーが発生しました。" & vbCrLf &
                    "i=" & i.ToString & "  j=" & j.ToString & "   " & Binder_name_List & vbCrLf &
                    "エラー内容：" & ex.Message & vbCrLf &
                    "行番号　：" & ex.StackTrace & vbCrLf &
                    "プログラムの問題が考えられます。恐れ入りますが開発元にお問い合わせ願います。",
                    MsgBoxStyle.Critical,
                    "Rk2CrtAllBinderTable Store_BinderName_TBL")
            Result = 60
        End Try
    End Sub

    ''' <summary>
    ''' Each binder lives in a folder of its own name that holds &lt;name&gt;.ini, e.g.
    ''' C:\L\S1\C1\B1\B1.ini. A binder whose ini is missing is skipped, and gets no row.
    ''' </summary>
    Public Sub Get_Binder_Title(ByRef i As Object, ByRef j As Object, ByRef Result As Object)
        Dim ini_Path As String
        Dim fs As IO.FileStream
        Dim sr As IO.StreamReader
        Dim line As String
        Dim Retry As Integer
        Dim k As Integer
        ' Visits every binder slot of the cabinet and skips empty names instead of stopping at the
        ' first one.
        For k = 0 To MaxBinder - 1
            ini_Path = ""
            If BinderName_TBL(i, j, k) <> "" Then
                Try
                    ini_Path = LinkFolder_PathName & "\" & SyokoName_TBL(i) & "\" & CabinetName_TBL(i, j) _
                            & "\" & BinderName_TBL(i, j, k) & "\" & BinderName_TBL(i, j, k) & ".ini"
                    ' For example, C:\L\S1\C1\B1\B1.ini gives C:\L\S1\C1\B1\B1.pdf.
                    BinderPdf_TBL(i, j, k) = IO.Path.ChangeExtension(ini_Path, "pdf")    'pdf格納フルパス。後で使う
                Catch ex As Exception
                    MsgBox("Get_Binder_Titleの編集処理でエラーが発生しました。" & vbCrLf &
                    "エラー内容：" & ex.Message & vbCrLf &
                    "行番号　：" & ex.StackTrace & vbCrLf &
                    "プログラムの問題が考えられます。恐れ入  _りますが開発元にお問い合わせ願います。",
                    MsgBoxStyle.Critical,
                    "Rk2CrtAllBinderTable Get_Binder_Title")
                    ' The loop goes on after Result 70; Store_Name_Table sees the code once this
                    ' method returns.
                    Result = 70
                End Try
                'バインダが存在していなければ次のバインダへ
                If Not System.IO.File.Exists(ini_Path) Then
                    Continue For
                End If
                ' Same 61-failure, 3-second retry rule; giving up sets Result 71 and leaves the
                ' remaining binders of this cabinet unread.
                Retry = 0
                While (True)
                    Try
                        fs = New IO.FileStream(ini_Path, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
                        sr = New IO.StreamReader(fs, System.Text.Encoding.GetEncoding("shift_jis"))
                    Catch ex As IO.IOException
                        Retry = Retry + 1
                        If Retry > 60 Then
                            MsgBox(ini_Path & "　のOpen処理でエラーが発生しました。" & vbCrLf &
                                "エラー内容：" & ex.Message & vbCrLf &
                                "エラーの対処を行ってから再度実行してください",
                                MsgBoxStyle.Critical,
                                "Rk2CrtAllBinderTable Get_Binder_Title")
                            Result = 71
                            Exit Sub
                        End If
                        System.Threading.Thread.Sleep(3000)
                        Continue While
                    Finally
                    End Try
                    Exit While
                End While
                '正常にオープンできた場合はリトライ成功値をクリアする
                If Retry > 0 Then
                    Retry = 0
                End If
                Try
                    ' The first line is skipped, and reading stops at the first empty line, so
                    ' keys after a blank line are ignored. A matched line is rewritten into its
                    ' value before the later key tests run, so those tests check the value.
                    line = sr.ReadLine
                    While line IsNot Nothing
                        line = sr.ReadLine()
                        If line = "" Then
                            Exit While
                        End If
                        '格納処理　
                        ' Every double quote is removed from values, e.g. Title="Q1" stores
                        ' Q1. A title can hold two parts, which Put_AllCrtTable splits.
                        If line.StartsWith("Title=") = True Then
                            ' Replace removes every occurrence of "Title=", not only the prefix,
                            ' and the same applies to each key below.
                            line = line.Replace("Title=", "")
                            line = line.Replace(ControlChars.Quote, "")
                            'タイトルの格納
                            BinderTitle_TBL(i, j, k) = line
                        End If
                        If line.StartsWith("Manager=") = True Then
                            line = line.Replace("Manager=", "")
                            line = line.Replace(ControlChars.Quote, "")
                            BinderManager_TBL(i, j, k) = line
                        End If
                        If line.StartsWith("Department=") = True Then
                            line = line.Replace("Department=", "")
                            line = line.Replace(ControlChars.Quote, "")
                            BinderDepartment_TBL(i, j, k) = line
                        End If
                        If line.StartsWith("Date=") = True Then
                            line = line.Replace("Date=", "")
                            line = line.Replace(ControlChars.Quote, "")
                            BinderDate_TBL(i, j, k) = line
                        End If
                        If line.StartsWith("Direction=") = True Then
                            line = line.Replace("Direction=", "")
                            line = line.Replace(ControlChars.Quote, "")
                            BinderDirection_TBL(i, j, k) = line
                        End If
                        If line.StartsWith("BackColor=") = True Then
                            line = line.Replace("BackColor=", "")
                            line = line.Replace(ControlChars.Quote, "")
                            BinderBackColor_TBL(i, j, k) = line
                        End If
                        If line.StartsWith("Label=") = True Then
                            line = line.Replace("Label=", "")
                            line = line.Replace(ControlChars.Quote, "")
                            BinderLabelchr_TBL(i, j, k) = line
                        End If
                        If line.StartsWith("MaxUploadPage=") = True Then
                            line = line.Replace("MaxUploadPage=", "")
                            line = line.Replace(ControlChars.Quote, "")
                            MaxUploadPage_TBL(i, j, k) = line
                        End If
                        If line.StartsWith("PageTotal=") = True Then
                            line = line.Replace("PageTotal=", "")
                            line = line.Replace(ControlChars.Quote, "")
                            PageTotal_TBL(i, j, k) = line
                        End If
                        ' StartsWith is case-sensitive here, so the ini must spell the key
                        ' Keyword1=, although the table is named KeyWord1_TBL.
                        If line.StartsWith("Keyword1=") = True Then
                            line = line.Replace("Keyword1=", "")
                            line = line.Replace(ControlChars.Quote, "")
                            KeyWord1_TBL(i, j, k) = line
                        End If
                        If line.StartsWith("FilePageMode=") = True Then
                            line = line.Replace("FilePageMode=", "")
                            line = line.Replace(ControlChars.Quote, "")
                            FilePageMode_TBL(i, j, k) = line
                        End If
                    End While
                    sr.Close()
                    sr.Dispose()

                Catch ex As Exception
                    sr.Close()
                    MsgBox("Get_Binder_Titleのタイトル名取得処理でエラーが発生しました。" & vbCrLf &
                            "エラー内容：" & ex.Message & vbCrLf &
                            "行番号　：" & ex.StackTrace & vbCrLf &
                            "プログラムの問題が考えられます。恐れ入りますが開発元にお問い合わせ願います。",
                            MsgBoxStyle.Critical,
                            "Rk2CrtAllBinderTable Get_Binder_Title")
                    ' Result 72 is set and the loop moves to the next binder.
                    Result = 72
                End Try
            End If
        Next
    End Sub


    ''' <summary>
    ''' Writes the tables in index order (Syoko, then cabinet, then binder), so rows follow the
    ''' order of the NameList entries. Open failures after 61 tries give Result 80, and write errors
    ''' give Result 81.
    ''' </summary>
    Public Sub Put_AllCrtTable(ByRef Result As Object)
        Dim flName As String = System_Data_Folder & "\" & BinderinfoFile
        Dim fl As IO.FileStream
        Dim flWriter As IO.StreamWriter   '書き込み用オブジェクトの作成
        Dim Retry As Integer

        Retry = 0
        While (True)
            Try
                ' FileMode.Create truncates an existing file, so every run that reaches this point
                ' rewrites the whole CSV.
                fl = New IO.FileStream(flName, IO.FileMode.Create)
                flWriter = New IO.StreamWriter(fl, System.Text.Encoding.GetEncoding("shift_jis"))
            Catch ex As IO.IOException
                Retry = Retry + 1
                If Retry > 60 Then
                    MsgBox(flName & "　のOpen処理でエラーが発生しました。" & vbCrLf &
                        "エラー内容：" & ex.Message & vbCrLf &
                        "エラーの対処：" & System_Env_Folder & "\AllCrtTable.csvを閉じて再度実行してください。",
                        MsgBoxStyle.Critical,
                        "Rk2CrtAllBinderTable Put_AllCrtTable")
                    Result = 80
                    Exit Sub
                End If
                System.Threading.Thread.Sleep(3000)
                Continue While
            Finally
            End Try
            Exit While
        End While
        '正常にオープンできた場合はリトライ成功値をクリアする
        If Retry > 0 Then
            Retry = 0
        End If
        '格納処理
        Try
            Dim row As String
            Dim title As String()
            ' One array is reused for every row; the split below replaces it, and the else branch
            ' writes into it.
            ReDim title(2)
            Dim i, j, k As Integer
            For i = 0 To MaxSyoko - 1
                For j = 0 To MaxCabinet - 1
                    For k = 0 To MaxBinder - 1
                        ' A binder whose ini is missing or has no Title= line has an empty title
                        ' and gets no row.
                        If BinderName_TBL(i, j, k) <> "" _
                                AndAlso CabinetName_TBL(i, j) <> "" _
                                AndAlso SyokoName_TBL(i) <> "" _
                                AndAlso BinderTitle_TBL(i, j, k) <> "" Then

                            ' Only a title that contains ChrW(&H18) followed by ChrW(&H19) is
                            ' split. For example, "Q1" & ChrW(&H18) & ChrW(&H19) & "Apr" splits on
                            ' &H18 into "Q1" and ChrW(&H19) & "Apr", and the second part loses
                            ' &H19, giving "Q1" and "Apr". Parts after the second are not written.
                            If BinderTitle_TBL(i, j, k).Replace(ChrW(&H18) & ChrW(&H19), "").Length <> BinderTitle_TBL(i, j, k).Length Then
                                title = BinderTitle_TBL(i, j, k).Split(ChrW(&H18))
                                title(1) = title(1).Replace(ChrW(&H19), "")
                            Else
                                title(0) = BinderTitle_TBL(i, j, k)
                                title(1) = ""
                            End If
                            BinderTitle1_TBL(i, j, k) = title(0)
                            BinderTitle2_TBL(i, j, k) = title(1)
                            ' Every occurrence of the link folder is removed: with C:\L,
                            ' C:\L\S1\C1\B1\B1.pdf becomes \S1\C1\B1\B1.pdf.
                            BinderPdf_TBL(i, j, k) = BinderPdf_TBL(i, j, k).Replace(LinkFolder_PathName, "")
                            If Raku2Model = "CS" Then
                                BinderPdf_TBL(i, j, k) = BinderPdf_TBL(i, j, k).Replace("\", "/")
                            End If
                            ' Sixteen fields joined by commas with no quoting.
                            ' Stack_BinderInfoTable reads columns 0, 1 and 2 as Syoko, cabinet and
                            ' the first title part.
                            row = SyokoName_TBL(i) & "," & CabinetName_TBL(i, j) & "," _
                                & title(0) & "," & title(1) & "," _
                                & BinderName_TBL(i, j, k) & "," _
                                & BinderBackColor_TBL(i, j, k) & "," & BinderLabelchr_TBL(i, j, k) & "," & FilePageMode_TBL(i, j, k) & "," _
                                & BinderDirection_TBL(i, j, k) & "," _
                                & BinderDepartment_TBL(i, j, k) & "," _
                                & BinderManager_TBL(i, j, k) & "," _
                                & BinderDate_TBL(i, j, k) & "," _
                                & MaxUploadPage_TBL(i, j, k) & "," _
                                & PageTotal_TBL(i, j, k) & "," _
                                & KeyWord1_TBL(i, j, k) & "," _
                                & BinderPdf_TBL(i, j, k)
                            flWriter.WriteLine(row)
                        End If
                    Next
                Next
            Next
            ' Close flushes the buffered rows to the file.
            flWriter.Close()
            flWriter.Dispose()
        Catch ex As Exception
            MsgBox("Put_AllCrtTableの出力処理でエラーが発生しました。" & vbCrLf &
                    "エラー内容：" & ex.Message & vbCrLf &
                    "行番号　：" & ex.StackTrace & vbCrLf &
                    "プログラムの問題が考えられます。恐れ入りますが開発元にお問い合わせ願います。",
                    MsgBoxStyle.Critical,
                    "Rk2CrtAllBinderTable Put_AllCrtTable")
            Result = 81
        End Try
    End Sub

    ''' <summary>
    ''' Loads CSV rows from the Env folder and rebuilds the name and title tables from them, not
    ''' from the folders.
    ''' </summary>
    Public Sub zzGet_AllBinderlist()
        Dim BinderInfolist As List(Of String)
        Dim Path As String
        Path = System_Env_Folder & "\バインダ情報ファイル.csv"

        BinderInfolist = New List(Of String)
        Master.StackDBlist(Path, BinderInfolist)
        ' The sort puts rows of the same Syoko and cabinet next to each other, which the change
        ' detection in Stack_BinderInfoTable depends on.
        BinderInfolist.Sort()
        clear_BinderInfoTable()
        Stack_BinderInfoTable(BinderInfolist)
    End Sub
    ''' <summary>
    ''' Sets every slot within the loop bounds to "", the end marker that all the walks use.
    ''' </summary>
    Public Sub clear_BinderInfoTable()
        Dim i, j, k As Integer

        For i = 0 To MaxSyoko - 1
            '邑庭名称のクリア
            SyokoName_TBL(i) = ""
            For j = 0 To MaxCabinet - 1
                CabinetName_TBL(i, j) = ""
                For k = 0 To MaxBinder - 1
                    'バインダ名称のクリア
                    BinderName_TBL(i, j, k) = ""
                    BinderTitle_TBL(i, j, k) = ""
                    BinderTitle1_TBL(i, j, k) = ""
                    BinderTitle2_TBL(i, j, k) = ""
                    BinderManager_TBL(i, j, k) = ""
                    BinderDepartment_TBL(i, j, k) = ""
                    BinderDate_TBL(i, j, k) = ""
                    BinderBackColor_TBL(i, j, k) = ""
                    BinderLabelchr_TBL(i, j, k) = ""
                    FilePageMode_TBL(i, j, k) = ""
                    BinderDirection_TBL(i, j, k) = ""
                    MaxUploadPage_TBL(i, j, k) = ""
                    PageTotal_TBL(i, j, k) = ""
                    KeyWord1_TBL(i, j, k) = ""
                    BinderPdf_TBL(i, j, k) = ""
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Three passes over rows of the form Syoko,cabinet,title. For example, the rows S1,C1,T1 /
    ''' S1,C2,T2 / S2,C1,T3 give Syoko S1 and S2, cabinets C1 and C2 under S1 and C1 under S2, and
    ''' titles T1, T2 and T3 at binder index 0 of each cabinet.
    ''' </summary>
    Public Sub Stack_BinderInfoTable(ByVal AllBinderInfolist)
        Dim strArray() As String
        Dim CabinetName, BinderTitle As String
        Dim Syokoname As String
        Dim i, j, k As Integer
        Dim BinderInfoList As List(Of String)
        BinderInfoList = AllBinderInfolist

        Dim Pre_Syokoname As String
        Dim Pre_CabinetName As String
        Pre_Syokoname = ""
        i = 0

        ' Adds a Syoko each time column 0 changes from the previous row; this holds only because
        ' the list is sorted.
        For j = 0 To BinderInfoList.Count - 1
            strArray = BinderInfoList.Item(j).Split(Chr(44))
            If Pre_Syokoname <> strArray(0) Then
                SyokoName_TBL(i) = strArray(0)
                Pre_Syokoname = strArray(0)
                i = i + 1
            End If
        Next

        Pre_CabinetName = ""
        i = 0
        k = 0
        For j = 0 To BinderInfoList.Count - 1
            strArray = BinderInfoList.Item(j).Split(Chr(44))
            If SyokoName_TBL(i) = strArray(0) Then
                ' A new cabinet is added when column 1 changes within the same Syoko, so repeated
                ' rows of one cabinet add it once.
                If Pre_CabinetName <> strArray(1) Then
                    CabinetName_TBL(i, k) = strArray(1)
                    Pre_CabinetName = strArray(1)
                    k = k + 1
                End If
            Else
                ' The first row of the next storage area gives its first cabinet.
                i = i + 1
                CabinetName_TBL(i, 0) = strArray(1)
                Pre_CabinetName = strArray(1)
                k = 1
            End If
        Next
        BinderTitleList = New List(Of String)
        ' Column 2 is the first title part as Put_AllCrtTable writes it.
        For j = 0 To BinderInfoList.Count - 1
            strArray = BinderInfoList.Item(j).Split(Chr(44))
            Syokoname = strArray(0)
            CabinetName = strArray(1)
            BinderTitle = strArray(2)
            Stack_BinderTitlelist(Syokoname, CabinetName, BinderTitle)
        Next
    End Sub

    ''' <summary>
    ''' Finds the table indexes of the given Syoko and cabinet, adds the title to the list for that
    ''' cabinet and writes the whole list to BinderTitle_TBL, so a title's binder index is its order
    ''' among that cabinet's rows.
    ''' </summary>
    Public Sub Stack_BinderTitlelist(ByVal Syokoname, ByVal CabinetName, ByVal BinderTitle)
        Dim i, j As Integer
        ' The cabinet of the previous call: its titles stay in BinderTitleList until the
        ' sorted rows move on to another cabinet.
        Static SyokoIndex As Integer
        Static CabinetIndex As Integer
        Dim EndSearch As Boolean = False

        For i = 0 To MaxSyoko - 1
            If SyokoName_TBL(i) <> "" Then
                If SyokoName_TBL(i) = Syokoname Then
                    For j = 0 To MaxCabinet - 1
                        If CabinetName_TBL(i, j) <> "" Then
                            If CabinetName_TBL(i, j) = CabinetName Then
                                ' For example, after three titles for (0, 0), a row for (0, 1)
                                ' clears the list, so that cabinet's first title goes to binder
                                ' index 0.
                                If i <> SyokoIndex OrElse j <> CabinetIndex Then
                                    BinderTitleList.Clear()
                                End If
                                BinderTitleList.Add(BinderTitle)
                                SyokoIndex = i
                                CabinetIndex = j
                                EndSearch = True
                                Exit For
                            End If
                        Else
                            ' An empty slot met before a match clears the list; if the cabinet is
                            ' never found, nothing is written for this row.
                            BinderTitleList.Clear()
                        End If
                    Next
                    If EndSearch Then
                        Exit For
                    End If
                End If
            End If
        Next
        ' Every call rewrites all titles gathered so far for the current cabinet, from index 0.
        For i = 0 To BinderTitleList.Count - 1
            BinderTitle_TBL(SyokoIndex, CabinetIndex, i) = BinderTitleList(i)
        Next
    End Sub

End Class
