' Builds a set of CSV check reports about the binders found under the configured link folder. Each
' report comes from one button, and btn_Exec clicks five of those buttons in a fixed order.
' Settings are read from the ini folder at load, and every report is written into the Data folder
' that syscommon supplies. Order matters: the binder-table step reads バインダ情報ファイル.csv back after
' the table call, the index step reads that file to rebuild the IndexInfo folder, and the binder
' check refuses to run without both. The form fields Result, BinderName, BinderInfo and
' BinderInflist are shared scratch state, so a step reads whatever the previous helper call left
' in them.
Imports System.IO
Public Class frm_GetBinderInfo
    ''' <summary>
    ''' Filled by RkSystemCommon at load; its Rk2Data value becomes System_Data_Folder, the folder
    ''' every report below is written to and the base for the derived IndexInfo and ContentsInfo
    ''' folders.
    ''' </summary>
    Public syscommon As New Rk2Systemcommon.Rk2Systemcommon
    ''' <summary>
    ''' Supplies LinkFolder. Most buttons call GetSystemctlini again before using it, so a changed
    ''' setting takes effect without reopening the form.
    ''' </summary>
    Public ctlini As New Rk2Systemctlini.Rk2Systemctlini
    ''' <summary>
    ''' StackDBlist fills the list it is given from a file. Callers split each resulting row on
    ''' commas, so every CSV and ini read in this form goes through it.
    ''' </summary>
    Public Master As New StackMasterlist.StackMasterlist
    ''' <summary>
    ''' The field has the same name as its namespace, so the type is qualified with Global to reach
    ''' the namespace rather than the field itself; the same applies to the next two fields and
    ''' Rk2GetPos.
    ''' </summary>
    Public Rk2PutPageInfo As New Global.Rk2PutPageInfo.Rk2PutPageInfo
    ''' <summary>
    ''' Stateful helper: each Get call stores its output in properties (SyokoNamelist,
    ''' CabinetNamelist, BinderNamelist, Department, AnnotationCount and so on), and callers read
    ''' those properties right after the call.
    ''' </summary>
    Public Rk2GetRaku2Info As New Global.Rk2GetRaku2Info.Rk2GetRaku2Info
    Public Rk2PutAllBinderInfo As New Global.Rk2PutAllBinderInfo.Rk2PutAllBinderInfo
    ''' <summary>
    ''' PutDBlist writes a list of rows to the given path. All report files are produced through it.
    ''' </summary>
    Public Putlist As New PutMasterlist.PutMasterlist
    Public Rk2GetPos As New Global.Rk2GetPos.Rk2GetPos
    ''' <summary>
    ''' GetBinderTitle resolves a binder's name and position from the Syoko, cabinet and
    ''' binder-folder path segments. It is used only by the electronic-data scan.
    ''' </summary>
    Public GetBinderTitle As New Rk2GetBinderTitle.Rk2GetBinderTitle
    ''' <summary>
    ''' Callers treat the text "Nothing" from CheckStr as a clean result and a single space as a
    ''' half-width space. Any other text is shown inside the message as the offending character.
    ''' </summary>
    Public CheckKinsokuStr As New Rk2KinsokuStr.Rk2KinsokuStr
    Dim copyright As String = "copyright PRIBERIX SYSTEM SOLUTION"
    '**************************************************************************
    '   Rakugaki rk-2用バインダ情報取得
    '
    '   機能　全バインダ情報を取得しバインダ情報.csvを出力する
    '        アノテーションの有無をチェックする
    '        PDF.iniファイルからインデックス情報を取得してIndexInfoフォルダに出力する
    '        
    '   作成日 18/09/01
    '
    '**************************************************************************
    '
    '                                               Rakugaki rk-2 ｼｽﾃﾑｺﾝﾓﾝReadme.txt参照
    '**************************************************************************
    '   Rakugaki rk-2
    '**************************************************************************
    Dim RkSysComPath As String = "C:\Rk2BinderInfo\ini"
    Dim System_Env_Folder As String
    ''' <summary>
    ''' Derived folders come from this path by text replacement of "Data", so the replacement must
    ''' hit exactly the segment intended.
    ''' </summary>
    Dim System_Data_Folder As String
    ''' <summary>
    ''' Root of the binder tree. Relative paths below it are split on backslashes into Syoko,
    ''' cabinet, binder folder and file.
    ''' </summary>
    Dim Rk2LinkFolderPath As String
    ''' <summary>
    ''' Cache of the rows of バインダ情報ファイル.csv used by GetBinderInfo. It is reloaded only when empty,
    ''' so it must be emptied whenever that file is regenerated.
    ''' </summary>
    Dim BinderInflist As New List(Of String)
    ''' <summary>
    ''' Collects comma-joined call names, identifiers and Result codes during the annotation check;
    ''' it is replaced with a new list at the start of that check.
    ''' </summary>
    Dim Errlist As New List(Of String)
    ''' <summary>
    ''' Shared ByRef output slot for almost every helper call. Each check reads it immediately after
    ''' the call, because the next call overwrites it.
    ''' </summary>
    Dim Result As Integer

    ''' <summary>
    ''' Scratch values set by SetBinderName and GetBinderInfo. Locals with the same names in
    ''' btn_AllBinderInfo_Click and btn_eDocSearch_Click hide these fields inside those methods.
    ''' </summary>
    Dim BinderName As String
    Dim BinderInfo As String

    Private Sub frm_GetBinderInfo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Labels are blanked first so that no design-time text shows even if the settings reads
        ' below throw.
        field_Clear()
        syscommon.RkSystemCommon(RkSysComPath)
        System_Env_Folder = syscommon.Rk2env
        System_Data_Folder = syscommon.Rk2Data
        ' Both setting reads use the same ini folder path, which is the only configuration
        ' location this form knows.
        ctlini.GetSystemctlini(RkSysComPath)
        Rk2LinkFolderPath = ctlini.LinkFolder
        lb_LinkFolderPath.Text = Rk2LinkFolderPath
        lb_インデックス同名.Text = ""
    End Sub

    ''' <summary>
    ''' Resets every result label and both message lines; only the text is cleared, so label colors
    ''' set by 一括モードチェック persist.
    ''' </summary>
    Public Sub field_Clear()
        InfoMsg1.Text = ""
        ErrMsg1.Text = ""
        lb_AllBinderInfo.Text = ""
        lb_制限長を超えるキャビネット名.Text = ""
        lb_Annotation.Text = ""
        lb_IndexInfo.Text = ""
        lb_一括モードバインダ.Text = ""
        lb_eDocSearch.Text = ""
        lb_MergeIndexInfo.Text = ""
        lb_SameTitle.Text = ""
        lb_NoIndexBinder.Text = ""
        lb_インデックス同名.Text = ""
        lb_Check項目.Text = ""
        lb_インデックス使用制限文字.Text = ""
        lb_空バインダリスト.Text = ""
        lb_FirstNoIndex.Text = ""
        lb_IndexTabSpace.Text = ""
        lb_空インデックス.Text = ""
    End Sub

    Private Sub btn_End_MouseClick(sender As Object, e As MouseEventArgs) Handles btn_End.MouseClick
        ' Disposing the form closes it and releases its controls.
        Me.Dispose()

    End Sub

    ''' <summary>
    ''' Runs the steps in dependency order: binder table, annotations, electronic data, IndexInfo
    ''' rebuild, then binder check. The check needs the files the first and fourth steps produce.
    ''' Each click handler finishes before the next starts.
    ''' </summary>
    Private Sub btn_Exec_Click(sender As Object, e As EventArgs) Handles btn_Exec.Click
        btn_AllBinderInfo.PerformClick()
        btn_Annotation.PerformClick()
        btn_eDocSearch.PerformClick()
        btn_PutPageInfo.PerformClick()
        btn_BinderCheck.PerformClick()
    End Sub

    Private Sub btn_AllBinderInfo_Click(sender As Object, e As EventArgs) Handles btn_AllBinderInfo.Click
        InfoMsg1.Text = "全バインダ情報を出力します"
        ' All work runs on the UI thread, so DoEvents is what lets the new label text paint before
        ' the long call below.
        Application.DoEvents()

        ErrMsg1.Text = ""
        lb_AllBinderInfo.Text = ""
        lb_一括モードバインダ.Text = ""
        lb_制限長を超えるキャビネット名.Text = ""
        ' The link folder is re-read here so the table is built from the current setting.
        ctlini.GetSystemctlini(RkSysComPath)
        Rk2LinkFolderPath = ctlini.LinkFolder
        ' Old derived files are removed before the table is rebuilt so later steps cannot pick up
        ' results from a previous table.
        fileDelete()
        lb_AllBinderInfo.Text = "バインダ情報を取得中です。"
        Application.DoEvents()
        ' Result is set by the call. Any nonzero value stops this step before the binder file is
        ' read or the one-time-mode check runs.
        Rk2PutAllBinderInfo.Rk2PutAllBinderTable(RkSysComPath, Rk2LinkFolderPath, Result)
        ' GetBinderInfo reads the rewritten file again instead of the rows it kept.
        BinderInflist = New List(Of String)
        ' The cache was emptied just above, so it is reset even when the table call fails.
        If Result <> 0 Then
            ErrMsg1.Text = "バインダ情報の取得でエラーが発生しました Result=" & Result.ToString
            Exit Sub
        End If
        Dim filePath As String = System_Data_Folder & "\バインダ情報ファイル.csv"
        ' This local list hides the form's BinderInfo string, so the count and the one-time-mode
        ' check use only the rows just read.
        Dim BinderInfo = New List(Of String)
        Master.StackDBlist(filePath, BinderInfo)

        lb_AllBinderInfo.Text = "バインダ情報を取得しました。出力件数 " + BinderInfo.Count.ToString + "件"

        '一括モードチェック
        一括モードチェック(BinderInfo)
    End Sub

    ''' <summary>
    ''' Deletes seven derived binder and position files from the Data folder. A file that does not
    ''' exist is skipped.
    ''' </summary>
    Public Sub fileDelete()
        ' An exception from any delete is swallowed, and the files after it in this sequence stay
        ' in place.
        Try


            Dim FilePath As String
            FilePath = System_Data_Folder & "\一括モードバインダリスト.csv"
            If IO.File.Exists(FilePath) Then
                IO.File.Delete(FilePath)
            End If
            FilePath = System_Data_Folder & "\バインダ内サブフォルダが存在するリスト.txt"
            If IO.File.Exists(FilePath) Then
                IO.File.Delete(FilePath)
            End If
            FilePath = System_Data_Folder & "\全バインダのバインダフォルダ名.txt"
            If IO.File.Exists(FilePath) Then
                IO.File.Delete(FilePath)
            End If
            FilePath = System_Data_Folder & "\Pos付インデックスの無いバインダ.csv"
            If IO.File.Exists(FilePath) Then
                IO.File.Delete(FilePath)
            End If
            FilePath = System_Data_Folder & "\Pos付インデックス集約ファイル.csv"
            If IO.File.Exists(FilePath) Then
                IO.File.Delete(FilePath)
            End If
            FilePath = System_Data_Folder & "\Pos付全バインダ集約ファイル(重複除外）.csv"
            If IO.File.Exists(FilePath) Then
                IO.File.Delete(FilePath)
            End If
            FilePath = System_Data_Folder & "\Pos付全バインダ集約ファイル.csv"
            If IO.File.Exists(FilePath) Then
                IO.File.Delete(FilePath)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Collects every binder row whose field 7 is "0", writes them to 一括モードバインダリスト.csv and reports
    ''' the count in red. With no such rows it writes nothing and shows a navy OK.
    ''' </summary>
    Public Sub 一括モードチェック(ByVal BinderInfolist As List(Of String))
        ''一括モードチェック
        Dim ItemList As String()
        Dim FilePath As String
        Dim BinderList As List(Of String) = New List(Of String)
        For I = 0 To BinderInfolist.Count - 1
            ' Each row must have at least eight comma-separated fields, otherwise indexing field 7
            ' throws.
            ItemList = BinderInfolist(I).Split(",")
            If ItemList(7) = "0" Then
                BinderList.Add(BinderInfolist(I))
            End If
        Next
        FilePath = System_Data_Folder & "\一括モードバインダリスト.csv"
        ' No file is written for an empty result; fileDelete already removed the previous one, so
        ' an absent file means no hits.
        If BinderList.Count = 0 Then
            lb_一括モードバインダ.ForeColor = Color.Navy
            lb_一括モードバインダ.Text = "一括モードのバインダはありません　→　OK "
        Else
            Putlist.PutDBlist(FilePath, BinderList)
            lb_一括モードバインダ.ForeColor = Color.Red
            lb_一括モードバインダ.Text = "一括モードのバインダが " + BinderList.Count.ToString + "個見つかりました　分割モードに変更して再実行してください"
        End If
    End Sub

    ''' <summary>
    ''' Walks every Syoko, then every cabinet in it, then every binder in that cabinet. It records
    ''' binders whose edit info reports a nonzero AnnotationCount in アノテーション情報.csv, and logs failed
    ''' calls to アノテーションチェックエラー.csv.
    ''' </summary>
    Private Sub btn_Annotation_Click(sender As Object, e As EventArgs) Handles btn_Annotation.Click

        InfoMsg1.Text = "アノテーション有無をチェックします"
        Application.DoEvents()
        ' Each check starts with an empty error list, so an earlier run's errors are not written again.
        Errlist = New List(Of String)

        ' The progress bar runs from 0 to the number of Syoko entries; it is advanced once per
        ' Syoko, not per binder.
        PBar_Annotation.Value = 0
        PBar_Annotation.Minimum = 0
        ctlini.GetSystemctlini(RkSysComPath)
        Rk2LinkFolderPath = ctlini.LinkFolder
        Dim DirInfo() As String = Directory.GetDirectories(Rk2LinkFolderPath, "*", SearchOption.AllDirectories)
        ' A failure here is logged, but the loop still runs over whatever SyokoNamelist holds
        ' after the call.
        Rk2GetRaku2Info.GetSyokoNamelist(Rk2LinkFolderPath, Result)
        If Result <> 0 Then
            ErrMsg1.Text = "Rk2GetRaku2Info.GetSyokoNamelist Result=" & Result.ToString
            Errlist.Add("Rk2GetRaku2Info.GetCabinetNamelist," & Result)
        End If
        Dim SyokoNamelist As List(Of String) = New List(Of String)
        SyokoNamelist = Rk2GetRaku2Info.SyokoNamelist
        PBar_Annotation.Maximum = SyokoNamelist.Count
        Dim EditInfo As List(Of String) = New List(Of String)
        Dim AnnotationList As List(Of String) = New List(Of String)
        For l = 0 To SyokoNamelist.Count - 1
            ' The bar shows the index of the Syoko being processed, so it reaches Maximum only at
            ' the final assignment after the loops.
            PBar_Annotation.Value = l
            Dim CabinetNameList As List(Of String) = New List(Of String)
            ' The cabinet list is read from the helper's property right after this call, so a
            ' failed call leaves the loop with whatever that property then holds.
            Rk2GetRaku2Info.GetCabinetNamelist(SyokoNamelist(l), Result)
            If Result <> 0 Then
                ErrMsg1.Text = "Rk2GetRaku2Info.GetCabinetNamelist Result=" & Result.ToString
                Errlist.Add("Rk2GetRaku2Info.GetCabinetNamelist," & SyokoNamelist(l) & "," & Result)
            End If
            CabinetNameList = Rk2GetRaku2Info.CabinetNamelist
            For i = 0 To CabinetNameList.Count - 1
                Dim BinderNamelist As List(Of String) = New List(Of String)
                Rk2GetRaku2Info.GetBinderNamelist(SyokoNamelist(l), CabinetNameList(i), Result)
                If Result <> 0 Then
                    ' A Result of 31 skips this cabinet without logging. Other nonzero values are
                    ' logged, and the binder loop still reads BinderNamelist.
                    If Result = 31 Then
                        Continue For
                    Else
                        ErrMsg1.Text = "Rk2GetRaku2Info.GetBinderNamelist Result=" & Result.ToString
                        Errlist.Add("Rk2GetRaku2Info.GetBinderNamelist," & SyokoNamelist(l) & "," & CabinetNameList(i) & "," & Result)
                    End If
                End If
                BinderNamelist = Rk2GetRaku2Info.BinderNamelist
                For j = 0 To BinderNamelist.Count - 1
                    ' This call's own properties are not read here; failures are only logged.
                    Rk2GetRaku2Info.GetBinderinfo(SyokoNamelist(l), CabinetNameList(i), BinderNamelist(j), Result)
                    If Result <> 0 Then
                        Errlist.Add("Rk2GetRaku2Info.GetBinderinfo," & SyokoNamelist(l) & "," & CabinetNameList(i) & "," & BinderNamelist(j) & "," & Result)
                    End If

                    ' EditInfo is the same list object for every binder, and AnnotationCount is
                    ' read from the helper afterwards.
                    Rk2GetRaku2Info.GetEditInfo(SyokoNamelist(l), CabinetNameList(i), BinderNamelist(j), EditInfo, Result)
                    If Result <> 0 Then
                        Errlist.Add("Rk2GetRaku2Info.GetEditInfo," & SyokoNamelist(l) & "," & CabinetNameList(i) & "," & BinderNamelist(j) & "," & Result)
                    End If
                    ' AnnotationCount is the value left by the GetEditInfo call just made.
                    ' GetBinderinfo is called again before adding, so Department belongs to this
                    ' binder.
                    If Rk2GetRaku2Info.AnnotationCount = 0 Then
                    Else
                        Rk2GetRaku2Info.GetBinderinfo(SyokoNamelist(l), CabinetNameList(i), BinderNamelist(j), Result)
                        If Result <> 0 Then
                            Errlist.Add("Rk2GetRaku2Info.GetBinderinfo," & SyokoNamelist(l) & "," & CabinetNameList(i) & "," & BinderNamelist(j) & "," & Result)
                        End If
                        ' Each row is Syoko, cabinet, Department and binder name.
                        AnnotationList.Add(SyokoNamelist(l) & "," & CabinetNameList(i) & "," & Rk2GetRaku2Info.Department & "," & BinderNamelist(j))
                    End If
                Next
            Next
        Next
        Dim FilePath As String
        Try
            ' The old file is removed before writing so that a run with no annotated binders
            ' leaves no stale list.
            FilePath = System_Data_Folder & "\アノテーション情報.csv"
            If File.Exists(FilePath) Then
                File.Delete(FilePath)
            End If
        Catch ex As Exception

        End Try

        ' With no hits only the label changes; the deletion above already removed the previous
        ' file.
        If AnnotationList.Count = 0 Then
            lb_Annotation.Text = "アノテーションを含むバインダは見つかりませんでした　→　OK"
        Else
            FilePath = System_Data_Folder & "\アノテーション情報.csv"
            Putlist.PutDBlist(FilePath, AnnotationList)
            lb_Annotation.Text = "アノテーションを含むバインダが存在します。 アノテーション情報.csv件数 " + AnnotationList.Count.ToString + "件"
        End If

        Try
            FilePath = System_Data_Folder & "\アノテーションチェックエラー.csv"
            If File.Exists(FilePath) Then
                File.Delete(FilePath)
            End If
        Catch ex As Exception

        End Try
        ' Errors are written only when some occurred; the file was deleted just above in either
        ' case.
        If Errlist.Count > 0 Then
            ErrMsg1.Text = "アノテーションチェックでエラーが見つかりました " + Errlist.Count.ToString + "件"
            FilePath = System_Data_Folder & "\アノテーションチェックエラー.csv"
            Putlist.PutDBlist(FilePath, Errlist)
        End If
        ' Forces the bar to full, since the loop leaves it one short of the last Syoko.
        PBar_Annotation.Value = SyokoNamelist.Count
        Exit Sub

    End Sub

    ''' <summary>
    ''' Lists every file under the link folder that is not .ini, .pdf or .dat. It drops the
    ''' !EBMakerSvc tree and writes one row per remaining file that lies inside a binder folder. The
    ''' link folder is not re-read here; it is the value from Load or the last step that refreshed
    ''' it.
    ''' </summary>
    Private Sub btn_eDocSearch_Click(sender As Object, e As EventArgs) Handles btn_eDocSearch.Click
        InfoMsg1.Text = "電子データ有無をチェックしています"
        Application.DoEvents()

        ' Recursive listing of the whole tree; a large tree makes this step slow because nothing
        ' is shown until the list is complete.
        Dim fileEntries As String() = Directory.GetFiles(Rk2LinkFolderPath, "*", SearchOption.AllDirectories)
        Dim EDoclist As List(Of String) = New List(Of String)
        Dim splitstr As String()
        For l = 0 To fileEntries.Length - 1
            Dim Extval As String
            Extval = Path.GetExtension(fileEntries(l))
            ' Empty Case branches exclude the three listed extensions; every other extension,
            ' including none, falls to Case Else.
            Select Case Extval
                Case ".ini"
                Case ".pdf"
                Case ".dat"
                Case Else
                    EDoclist.Add(fileEntries(l))
            End Select
        Next
        Dim LinkFilter As List(Of String) = New List(Of String)
        For l = 0 To EDoclist.Count - 1
            Dim targetf As String
            ' Stripping the link root plus a backslash leaves a relative path whose first segment
            ' is the top-level folder. For example, link\!EBMakerSvc\x.txt gives !EBMakerSvc first
            ' and is dropped.
            targetf = EDoclist(l).Replace(Rk2LinkFolderPath + "\", "")
            splitstr = targetf.Split("\")
            If splitstr(0) = "!EBMakerSvc" Then
            Else
                LinkFilter.Add(EDoclist(l))
            End If
        Next

        Dim FilePath As String

        FilePath = System_Data_Folder & "\電子データを含むバインダリスト.csv"
        ' Deletion is wrapped so a locked file does not stop the scan; the write later targets the
        ' same path.
        Try
            If File.Exists(FilePath) Then
                File.Delete(FilePath)
            End If
        Catch ex As Exception

        End Try

        Dim EDoc As List(Of String) = New List(Of String)
        ' EDoclist is rebuilt from the filtered list, so from here on it holds only files outside
        ' !EBMakerSvc.
        EDoclist = New List(Of String)
        For m = 0 To LinkFilter.Count - 1
            EDoclist.Add(LinkFilter(m))
        Next

        PBar_eDocSearch.Value = 0
        PBar_eDocSearch.Minimum = 0
        PBar_eDocSearch.Maximum = EDoclist.Count
        ' With nothing to scan the bar is set to 1 of 1 so it still shows completion, and the
        ' method returns before any report is written.
        If EDoclist.Count = 0 Then
            lb_eDocSearch.Text = "バインダ内にpdf以外の電子データはありません　→　OK"
            PBar_eDocSearch.Maximum = 1
            PBar_eDocSearch.Value = 1
            Application.DoEvents()
            Exit Sub
        End If

        For l = 0 To EDoclist.Count - 1
            Dim targetf As String
            targetf = EDoclist(l).Replace(Rk2LinkFolderPath + "\", "")
            splitstr = targetf.Split("\")

            '書庫名キャビネット名バインダPosを取得する
            Dim BinderName As String = ""
            Dim BinderPos As String = ""
            ' Only files at least four segments deep have Syoko, cabinet and binder folder. For
            ' example, A\B\C\x.doc gives four segments and is reported, while A\B\y.txt gives
            ' three and is skipped.
            If splitstr.Length > 3 Then
                ' BinderName and BinderPos here are the locals declared just above. Result from
                ' this lookup is written as the last column, so a failed title lookup still yields
                ' a row.
                GetBinderTitle.GetBinderTitle(RkSysComPath, splitstr(0), splitstr(1), splitstr(2), BinderName, BinderPos, Result)
                ' Row layout: Syoko, cabinet, binder name, position, binder folder, fourth path
                ' segment, Result. Deeper paths record only their fourth segment.
                EDoc.Add(splitstr(0) & "," & splitstr(1) & "," & BinderName & "," & BinderPos & "," & splitstr(2) & "," & splitstr(3) & "," & Result)
            End If
            PBar_eDocSearch.Value = l + 1
            Application.DoEvents()

        Next

        ' EDoc can be empty even when files were found, if none of them was deep enough.
        If EDoc.Count = 0 Then
            lb_eDocSearch.Text = "電子データを含むバインダはありません　→　OK "
        Else
            Putlist.PutDBlist(FilePath, EDoc)
            lb_eDocSearch.Text = "電子データを含むバインダリストを " & EDoc.Count.ToString & "件出力しました"
        End If

    End Sub

    ''' <summary>
    ''' Removes the index file list before rebuilding the IndexInfo folder, so the two cannot
    ''' disagree.
    ''' </summary>
    Private Sub btn_PutPageInfo_Click(sender As Object, e As EventArgs) Handles btn_PutPageInfo.Click
        InfoMsg1.Text = "インデックス情報を取得しています"
        Application.DoEvents()
        Try
            Dim filePath = System_Data_Folder & "\インデックスファイルリスト.csv"
            If System.IO.File.Exists(filePath) Then
                System.IO.File.Delete(filePath)
            End If
        Catch ex As Exception

        End Try

        PutPageInfo_MouseClick()

    End Sub


    ''' <summary>
    ''' Rebuilds the IndexInfo folder from scratch by calling PutPageInfo once per row of
    ''' バインダ情報ファイル.csv. It first checks that every binder's ini exists, so either all binders are
    ''' processed or none are.
    ''' </summary>
    Public Sub PutPageInfo_MouseClick()
        ErrMsg1.Text = ""
        Dim A() As String
        Dim iniPath As String
        Dim sIndex As String
        Dim IndexInfoFolder As String
        Dim ContentFolder As String
        'アプリケーションのカレントディレクトリを取得する
        IndexInfoFolder = System_Data_Folder.Replace("Data", "IndexInfo")
        ' Both folders are deleted before any validation. An early exit below therefore leaves no
        ' IndexInfo folder, and btn_BinderCheck then refuses to run.
        If Directory.Exists(IndexInfoFolder) Then
            Directory.Delete(IndexInfoFolder, True)
        End If

        ContentFolder = System_Data_Folder.Replace("Data", "ContentsInfo")
        If Directory.Exists(ContentFolder) Then
            Directory.Delete(ContentFolder, True)
        End If

        Dim System_BinderInfo_FilePath As String
        System_BinderInfo_FilePath = System_Data_Folder & "\バインダ情報ファイル.csv"
        ' The binder file and link folder must exist, otherwise this method exits with only the
        ' error message set.
        If Not System.IO.File.Exists(System_BinderInfo_FilePath) Then
            ErrMsg1.Text = "バインダ情報ファイルが存在していません"
            Exit Sub
        End If

        If Not Directory.Exists(Rk2LinkFolderPath) Then
            ErrMsg1.Text = "リンクフォルダパスが存在していません"
            Exit Sub
        End If
        lb_IndexInfo.Text = "インデックス情報を取得しています"
        Application.DoEvents()
        'バインダ情報ファイル.csvファイルを読み込む
        Dim BinderInfolist = New List(Of String)
        Master.StackDBlist(System_BinderInfo_FilePath, BinderInfolist)
        ' Pre-check pass: the first missing ini stops the whole step, so PutPageInfo never runs on
        ' a partial set.
        For l = 0 To BinderInfolist.Count - 1
            A = BinderInfolist(l).Split(",")

            'バインダiniへのファイルパスを作成する
            iniPath = Rk2LinkFolderPath & "\" & Path.ChangeExtension(A(15), "ini")
            If Not File.Exists(iniPath) Then
                ErrMsg1.Text = "バインダ.iniが存在していません"
                Exit Sub
            End If
        Next

        PBar_IndexInfo.Minimum = 0
        PBar_IndexInfo.Maximum = BinderInfolist.Count
        sIndex = ""
        For k = 0 To BinderInfolist.Count - 1
            A = BinderInfolist(k).Split(",")
            ' The key joins fields 0 to 4 with underscores. SetBinderName later recovers the text
            ' after the last underscore of an index file name, which equals field 4 only if that
            ' field has no underscore.
            sIndex = A(0) & "_" & A(1) & "_" & A(2) & "_" & A(3) & "_" & A(4)
            iniPath = Rk2LinkFolderPath & "\" & Path.ChangeExtension(A(15), "ini")
            PBar_IndexInfo.Value = k
            Application.DoEvents()
            ' PutPageInfo receives the Data folder, the key and the ini path; what it writes is
            ' what the binder check later reads from IndexInfo.
            Rk2PutPageInfo.PutPageInfo(System_Data_Folder, sIndex, iniPath)
        Next
        PBar_IndexInfo.Value = BinderInfolist.Count
        lb_IndexInfo.Text = "インデックス情報をIndexInfoフォルダに出力しました " + BinderInfolist.Count.ToString + "件"
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Prefixes each row of インデックス集約ファイル.csv and インデックスの無いバインダ.csv with page, number and binder
    ''' number from Rk2GetPos. It writes the two prefixed files and a combined file with indexed
    ''' rows first, then rows without an index.
    ''' </summary>
    Public Sub SetPos()
        Dim TargetBinderInfolist As List(Of String) = New List(Of String)
        Dim TargetIndexlist As List(Of String) = New List(Of String)
        Dim FilePath As String = System_Data_Folder & "\インデックス集約ファイル.csv"
        Master.StackDBlist(FilePath, TargetIndexlist)

        FilePath = System_Data_Folder & "\インデックスの無いバインダ.csv"
        Master.StackDBlist(FilePath, TargetBinderInfolist)

        Dim ItemList As String()
        Dim CabinetName, SyokoName, Title1, Title2 As String
        Dim BinderFolderName As String = ""
        CabinetName = ""
        Title1 = ""
        Title2 = ""
        Dim BinderErrlist As List(Of String) = New List(Of String)
        Dim Posindexlist As List(Of String) = New List(Of String)
        Dim iPage, iNum, iBinderNo, iRet As Integer
        For l = 0 To TargetIndexlist.Count - 1
            Dim targetinfo As String
            targetinfo = TargetIndexlist(l)
            ItemList = targetinfo.Split(",")

            SyokoName = ItemList(0)
            CabinetName = ItemList(1)
            Title1 = ItemList(2)
            Title2 = ItemList(3)
            ' Fields 0 to 3 (Syoko, cabinet, Title1, Title2) are resolved to a binder folder name;
            ' an empty result sends the row to BinderErrlist and it gets no position.
            Rk2GetPos.Rk2GetBinderName(System_Data_Folder, SyokoName,
                    CabinetName, Title1, Title2, BinderFolderName)
            If BinderFolderName = "" Then
                BinderErrlist.Add(SyokoName & "," & CabinetName & "," & Title1 & "," & Title2)
                Continue For
            End If

            ' iRet is not examined, so the three numbers from this call are used as returned.
            Rk2GetPos.GetPos(Rk2LinkFolderPath, SyokoName, CabinetName, BinderFolderName, iPage, iNum, iBinderNo, iRet)

            ' The three position numbers are placed first so that OmitDaburi can compare fields 0
            ' to 2 of the combined file.
            Posindexlist.Add(iPage & "," & iNum & "," & iBinderNo & "," & TargetIndexlist(l))
        Next

        Dim PosNonIndexBinderlist As List(Of String) = New List(Of String)
        For l = 0 To TargetBinderInfolist.Count - 1
            Dim targetinfo As String
            targetinfo = TargetBinderInfolist(l)
            ItemList = targetinfo.Split(",")
            SyokoName = ItemList(0)
            CabinetName = ItemList(1)
            Title1 = ItemList(2)
            Title2 = ItemList(3)
            Rk2GetPos.Rk2GetBinderName(System_Data_Folder, SyokoName,
                    CabinetName, Title1, Title2, BinderFolderName)
            If BinderFolderName = "" Then
                BinderErrlist.Add(SyokoName & "," & CabinetName & "," & Title1 & "," & Title2)
                Continue For
            End If

            Rk2GetPos.GetPos(Rk2LinkFolderPath, SyokoName, CabinetName, BinderFolderName, iPage, iNum, iBinderNo, iRet)

            PosNonIndexBinderlist.Add(iPage & "," & iNum & "," & iBinderNo & "," & TargetBinderInfolist(l))
        Next
        FilePath = System_Data_Folder & "\Pos付インデックス集約ファイル.csv"
        Putlist.PutDBlist(FilePath, Posindexlist)
        FilePath = System_Data_Folder & "\Pos付インデックスの無いバインダ.csv"
        Putlist.PutDBlist(FilePath, PosNonIndexBinderlist)

        ' The combined list keeps the order of the two inputs; it is not sorted before it is
        ' written.
        Dim PostAllBinderInfoList As List(Of String)
        PostAllBinderInfoList = New List(Of String)
        FilePath = System_Data_Folder & "\Pos付全バインダ集約ファイル.csv"
        For l = 0 To Posindexlist.Count - 1
            PostAllBinderInfoList.Add(Posindexlist(l))
        Next
        For l = 0 To PosNonIndexBinderlist.Count - 1
            PostAllBinderInfoList.Add(PosNonIndexBinderlist(l))
        Next
        Putlist.PutDBlist(FilePath, PostAllBinderInfoList)
    End Sub

    ''' <summary>
    ''' Copies Pos付全バインダ集約ファイル.csv into the duplicate-free file, dropping any row whose first three
    ''' fields equal those of the row just before it. Only neighbours are compared: rows 1,2,3,a /
    ''' 1,2,3,b / 1,2,4,c / 1,2,3,d keep a, c and d.
    ''' </summary>
    Public Sub OmitDaburi()
        Dim AllBinderlist As List(Of String) = New List(Of String)
        Dim ItemList As String()
        Dim FilePath As String
        FilePath = System_Data_Folder & "\Pos付全バインダ集約ファイル.csv"
        Master.StackDBlist(FilePath, AllBinderlist)

        Dim chkbuf As String
        chkbuf = ""
        Dim newMaster As List(Of String) = New List(Of String)
        For l = 0 To AllBinderlist.Count - 1
            ItemList = AllBinderlist(l).Split(",")
            ' chkbuf is updated after every row, including dropped ones, so a run of equal keys
            ' collapses to its first row.
            If ItemList(0) & "," & ItemList(1) & "," & ItemList(2) = chkbuf Then
            Else
                newMaster.Add(AllBinderlist(l))
            End If
            chkbuf = ItemList(0) & "," & ItemList(1) & "," & ItemList(2)
        Next
        FilePath = System_Data_Folder & "\Pos付全バインダ集約ファイル(重複除外）.csv"
        Putlist.PutDBlist(FilePath, newMaster)
    End Sub


    ''' <summary>
    ''' Writes one row per file in the IndexInfo tree with three underscore-separated pieces of the
    ''' file's full path and the row count read from that file.
    ''' </summary>
    Public Sub インデックスファイルリスト出力()
        Dim IndexInfoFolder As String = System_Data_Folder.Replace("Data", "IndexInfo")
        Dim Files() As String = Directory.GetFiles(IndexInfoFolder, "*", SearchOption.AllDirectories)

        Dim IndexFilelist = New List(Of String)
        Dim Indexlist As List(Of String) = New List(Of String)
        Dim ItemList As String()
        For iNum = 0 To Files.Length - 1
            Master.StackDBlist(Files(iNum), Indexlist)
            ' The split is on the full path, so the first piece also carries the folder path. For
            ' example, ...\IndexInfo\S_C_T1_T2_B_x.csv gives ...\IndexInfo\S, C, T1_T2_ and the
            ' count. Each path needs at least three underscores.
            ItemList = Files(iNum).Split("_")
            IndexFilelist.Add(ItemList(0) & "," & ItemList(1) & "," & ItemList(2) & "_" & ItemList(3) & "_," & Indexlist.Count)
        Next
        Dim FilePath = System_Data_Folder & "\インデックスファイルリスト.csv"
        'インデックスファイルリスト.csv
        Putlist.PutDBlist(FilePath, IndexFilelist)
    End Sub


    ''' <summary>
    ''' Runs the binder checks in sequence and advances a nine-step bar. Each check writes its own
    ''' report into the Data folder and sets its own label.
    ''' </summary>
    Private Sub btn_BinderCheck_Click(sender As Object, e As EventArgs) Handles btn_BinderCheck.Click
        InfoMsg1.Text = "バインダ情報情報をチェックしています"
        Application.DoEvents()
        ' Old check reports are removed first, so any report left after this run comes from this
        ' run.
        CheckfileDelete()


        Dim FilePath = System_Data_Folder & "\バインダ情報ファイル.csv"
        If Not File.Exists(FilePath) Then
            ErrMsg1.Text = "バインダ情報ファイルが存在していないため処理できません"
            Exit Sub
        End If
        ' The checks below read IndexInfo, which インデックス情報出力 makes.
        If Not Directory.Exists(System_Data_Folder.Replace("Data", "IndexInfo")) Then
            ErrMsg1.Text = "インデックス情報が存在していないため処理できません"
            Exit Sub
        End If

        PBar_BinderCheck.Minimum = 0
        ' Nine steps: load and sort, then the individual checks; the bar values are set by hand
        ' between them.
        PBar_BinderCheck.Maximum = 9
        PBar_BinderCheck.Value = 0
        lb_Check項目.Text = "バインダ情報ファイルを読み込んでいます"
        PBar_BinderCheck.Value = 1
        Application.DoEvents()

        Dim BinderInfolist = New List(Of String)
        ' The list is sorted right after loading because the title check compares each row only
        ' with the one before it, so rows with equal leading fields must be adjacent.
        Master.StackDBlist(FilePath, BinderInfolist)
        '内容で並び替える
        BinderInfolist.Sort()
        PBar_BinderCheck.Value = 2
        Application.DoEvents()

        lb_Check項目.Text = "同一のバインダタイトルをチェックしています"
        Application.DoEvents()
        同一のバインダタイトルの有無チェック(BinderInfolist)
        PBar_BinderCheck.Value = 3
        Application.DoEvents()


        lb_Check項目.Text = "バインダ内にインデックスの有無をチェックしています"
        Application.DoEvents()
        インデックスの有無チェック()
        PBar_BinderCheck.Value = 4
        Application.DoEvents()


        lb_Check項目.Text = "インデックス情報に禁則文字が含まれていなかチェックしています"
        PBar_BinderCheck.Value = 5
        Application.DoEvents()
        インデックス情報に禁則文字が含まれていなかチェック(BinderInfolist)


        lb_Check項目.Text = "空バインダと、バインダの先頭にインデックスの有無をチェックしています"
        PBar_BinderCheck.Value = 6
        Application.DoEvents()
        空バインダとバインダの先頭にインデックスの有無チェック()

        lb_Check項目.Text = "インデックス情報のテキスト文字が空欄の有無をチェックしています"
        PBar_BinderCheck.Value = 7
        Application.DoEvents()
        インデックスタブの空欄有無チェック()
        lb_Check項目.Text = "空インデックスの有無をチェックしています"
        PBar_BinderCheck.Value = 8
        Application.DoEvents()
        空インデックスの有無チェック()
        PBar_BinderCheck.Value = 9
        Application.DoEvents()
        lb_Check項目.Text = ""
        InfoMsg1.Text = "全ての処理が終了しました"

    End Sub

    ''' <summary>
    ''' Finds binders that share Syoko, cabinet, Title1 and Title2. It writes each involved row
    ''' once, showing fields 0 to 3, 5, 6 and 9 to 11, to 同一のバインダタイトルリスト.csv; the file is written
    ''' even when the list is empty.
    ''' </summary>
    Public Sub 同一のバインダタイトルの有無チェック(ByVal BinderInfolist As List(Of String))
        'バインダ情報ファイルを読み込み
        '同一のバインダ情報タイトルの有無チェック
        Dim ItemList As String()
        Dim chkbuf, chkbuf2 As String
        chkbuf = ""
        chkbuf2 = ""
        Dim bufStrList, bufStrList2 As String
        bufStrList = ""
        bufStrList2 = ""
        Dim BufferList = New List(Of String)
        For l = 0 To BinderInfolist.Count - 1
            ItemList = BinderInfolist(l).Split(",")
            ' Each row must have at least twelve fields. The long string is what gets reported;
            ' the short one, fields 0 to 3, is the comparison key.
            bufStrList = ItemList(0) & "," & ItemList(1) & "," & ItemList(2) & "," & ItemList(3) & "," & ItemList(5) & "," & ItemList(6) & "," & ItemList(9) & "," & ItemList(10) & "," & ItemList(11)
            bufStrList2 = ItemList(0) & "," & ItemList(1) & "," & ItemList(2) & "," & ItemList(3)
            ' When the key matches the previous row, both rows are added. Three rows with one key
            ' add pairs (1,2) and (2,3), so row 2 appears twice until the pass below removes it.
            If chkbuf2 = bufStrList2 Then
                BufferList.Add(chkbuf)
                BufferList.Add(bufStrList)
            End If
            chkbuf2 = bufStrList2
            chkbuf = bufStrList
        Next
        ' Sorting puts identical strings together so the next loop can drop repeats by comparing
        ' neighbours.
        BufferList.Sort()
        chkbuf = ""
        '同一バインダ同一タイトルを削除
        Dim outList As List(Of String) = New List(Of String)
        ' chkbuf starts empty, so the first entry is always kept.
        For l = 0 To BufferList.Count - 1
            If chkbuf = BufferList(l) Then
            Else
                outList.Add(BufferList(l))
            End If

            chkbuf = BufferList(l)
        Next
        outList.Sort()
        Dim FilePath As String
        FilePath = System_Data_Folder & "\同一のバインダタイトルリスト.csv"
        ' The reported count is rows, not titles: two binders sharing one title give 2.
        Putlist.PutDBlist(FilePath, outList)
        If outList.Count = 0 Then
            lb_SameTitle.Text = "同じバインダタイトルは存在していません　→　OK"
        Else
            lb_SameTitle.Text = "同一のバインダタイトルリスト.csvを確認してくだい　同一タイトル件数=" & outList.Count.ToString & "件"
        End If
    End Sub

    ''' <summary>
    ''' Checks fields 0 to 3 of every binder row for forbidden characters. It then reads each
    ''' *_インデックス情報.csv file in IndexInfo to report index names repeated within one file, and finally
    ''' index names with forbidden characters.
    ''' </summary>
    Public Sub インデックス情報に禁則文字が含まれていなかチェック(ByVal BinderInfolist As List(Of String))
        lb_Check項目.Text = "バインダタイトルに禁則文字が使われていないかチェックしています"
        Application.DoEvents()

        'バインダ情報ファイルを読み込み
        'インデックス情報に禁則文字が含まれていなかチェック
        Dim ItemList As String()
        Dim PosBinderNamelist As List(Of String)
        'バインダ使用制限文字チェック
        Dim errMsg As String
        Dim chkstr, bufstr, bufstrlist() As String
        Dim IndexName As String
        Dim FilePath As String
        chkstr = ""
        PosBinderNamelist = New List(Of String)
        ' One report row is added per offending field, so a binder can appear up to four times
        ' with different messages.
        For l = 0 To BinderInfolist.Count - 1
            ItemList = BinderInfolist(l).Split(",")
            errMsg = ""
            chkstr = ""
            CheckKinsokuStr.CheckStr(ItemList(0), chkstr)
            If chkstr = "Nothing" Then

            Else
                If chkstr = " " Then
                    errMsg = "書庫名に使用できない文字「半角スペース」が使われています"
                Else
                    errMsg = "書庫名に使用できない文字「" & chkstr & "」が使われています"
                End If
                PosBinderNamelist.Add(ItemList(0) & "," & ItemList(1) & "," & ItemList(2) & "," & ItemList(3) & "," & errMsg)
            End If

            errMsg = ""
            chkstr = ""
            CheckKinsokuStr.CheckStr(ItemList(1), chkstr)
            If chkstr = "Nothing" Then
            Else
                If chkstr = " " Then
                    errMsg = "キャビネット名に使用できない文字「半角スペース」が使われています"
                Else
                    errMsg = "キャビネット名に使用できない文字「" & chkstr & "」が使われています"
                End If
                PosBinderNamelist.Add(ItemList(0) & "," & ItemList(1) & "," & ItemList(2) & "," & ItemList(3) & "," & errMsg)
            End If

            errMsg = ""
            chkstr = ""
            CheckKinsokuStr.CheckStr(ItemList(2), chkstr)
            If chkstr = "Nothing" Then

            Else
                If chkstr = " " Then
                    errMsg = "Title1に使用できない文字「半角スペース」が使われています"
                Else
                    errMsg = "Title1に使用できない文字「" & chkstr & "」が使われています"
                End If
                PosBinderNamelist.Add(ItemList(0) & "," & ItemList(1) & "," & ItemList(2) & "," & ItemList(3) & "," & errMsg)
            End If
            ' Title2 is checked only when present; the other three fields are always checked, even
            ' when empty.
            If ItemList(3) <> "" Then
                errMsg = ""
                chkstr = ""
                CheckKinsokuStr.CheckStr(ItemList(3), chkstr)
                If chkstr = "Nothing" Then
                Else
                    If chkstr = " " Then
                        errMsg = "Title2に使用できない文字「半角スペース」が使われています"
                    Else
                        errMsg = "Title2に使用できない文字「" & chkstr & "」が使われています"
                    End If
                    PosBinderNamelist.Add(ItemList(0) & "," & ItemList(1) & "," & ItemList(2) & "," & ItemList(3) & "," & errMsg)
                End If

            End If
        Next
        FilePath = System_Data_Folder & "\バインダ使用制限文字チェックリスト.csv"
        ' Written only when there are hits. CheckfileDelete has already removed the previous file.
        If PosBinderNamelist.Count > 0 Then
            PosBinderNamelist.Sort()
            Putlist.PutDBlist(FilePath, PosBinderNamelist)
        End If

        lb_Check項目.Text = "インデックス情報の同名チェックを行っています"
        'インデックス情報ファイルのリストを作成する
        Dim IndexInfoFolder As String = System_Data_Folder.Replace("Data", "IndexInfo")
        ' Only files named with the _インデックス情報.csv suffix are read, searching subfolders too.
        Dim Filelist() As String = Directory.GetFiles(IndexInfoFolder, "*_インデックス情報.csv", SearchOption.AllDirectories)

        'インデックス情報ファイルの内容を取得しファイルに重複がある場合リストにする
        Dim TargetIndexInfoFileName As String
        Dim IndexInfo As List(Of String) = New List(Of String)
        Dim tagIndexInfolist As List(Of String) = New List(Of String)
        Dim SameIndexInfolist As List(Of String) = New List(Of String)
        System.Windows.Forms.Application.DoEvents()
        For n = 0 To Filelist.Length - 1
            TargetIndexInfoFileName = Filelist(n)
            Master.StackDBlist(TargetIndexInfoFileName, IndexInfo)
            tagIndexInfolist = New List(Of String)
            For m = 0 To IndexInfo.Count - 1
                ItemList = IndexInfo(m).Split(",")
                ' Only rows with exactly twelve fields contribute their index name, field 11, to
                ' the duplicate check.
                If ItemList.Length = 12 Then
                    tagIndexInfolist.Add(ItemList(11))
                End If
            Next
            tagIndexInfolist.Sort()
            ' The sentinel keeps the first name of each file from matching the last name of the
            ' previous file, because no real name is expected to equal it.
            bufstr = "%%%%#####%%%%%"
            For o = 0 To tagIndexInfolist.Count - 1
                Dim chkfile As String
                chkfile = tagIndexInfolist(o)
                ' After sorting, each name equal to its predecessor adds one entry, so a name used
                ' three times in one binder gives two entries.
                If bufstr = chkfile Then
                    SetBinderName(Filelist(n), BinderName)
                    GetBinderInfo(BinderName, BinderInflist, BinderInfo, Result)
                    ' A hit is reported only when the file's binder is found in バインダ情報ファイル.csv.
                    ' Otherwise it is silently dropped.
                    If Result = 0 Then

                        SameIndexInfolist.Add(chkfile & "," & BinderInfo)

                    End If
                End If
                bufstr = chkfile
            Next
        Next

        FilePath = System_Data_Folder & "\インデックス情報同名リスト.csv"
        If SameIndexInfolist.Count = 0 Then
            lb_インデックス同名.Text = "同一バインダに同名のインデックスはありません　→　OK "
        Else
            SameIndexInfolist.Sort()
            Putlist.PutDBlist(FilePath, SameIndexInfolist)
            lb_インデックス同名.Text = "同一バインダに同名のインデックスが " + SameIndexInfolist.Count.ToString + "件存在します"
        End If
        lb_Check項目.Text = "インデックス情報に禁則文字が含まれていなかチェックしています"
        PosBinderNamelist = New List(Of String)
        'インデックス禁則文字のチェック
        For n = 0 To Filelist.Length - 1
            ' The forbidden-character pass reads the files again and accepts rows with more than
            ' eleven fields, a wider rule than the exact twelve used for duplicates.
            TargetIndexInfoFileName = Filelist(n)
            Master.StackDBlist(TargetIndexInfoFileName, IndexInfo)
            tagIndexInfolist = New List(Of String)
            For m = 0 To IndexInfo.Count - 1
                ItemList = IndexInfo(m).Split(",")
                If ItemList.Length > 11 Then
                    tagIndexInfolist.Add(ItemList(11))
                End If
            Next

            For o = 0 To tagIndexInfolist.Count - 1
                IndexName = tagIndexInfolist(o)

                chkstr = ""
                CheckKinsokuStr.CheckStr(IndexName, chkstr)
                errMsg = ""
                If chkstr = "Nothing" Then

                Else
                    If chkstr = " " Then
                        errMsg = "インデックス名に使用できない文字「半角スペース」が使われています"
                    Else
                        errMsg = "インデックス名に使用できない文字「" & chkstr & "」が使われています"
                    End If
                    ' The binder row is looked up only for names that fail the check, and its
                    ' fields 0 to 3 lead the report row.
                    SetBinderName(Filelist(n), BinderName)
                    GetBinderInfo(BinderName, BinderInflist, BinderInfo, Result)
                    If Result = 0 Then
                        bufstrlist = BinderInfo.Split(",")
                        PosBinderNamelist.Add(bufstrlist(0) & "," & bufstrlist(1) & "," & bufstrlist(2) & "," & bufstrlist(3) & "," & IndexName & "," & errMsg)
                    End If
                End If

            Next
        Next

        FilePath = System_Data_Folder & "\インデックス使用制限文字チェックリスト.csv"
        ' Unlike the first report in this method, this file is deleted here as well as in
        ' CheckfileDelete, and is written only when there are hits.
        If System.IO.File.Exists(FilePath) Then
            File.Delete(FilePath)
        End If

        If PosBinderNamelist.Count = 0 Then
            lb_インデックス使用制限文字.Text = "インデックス情報に使用できない文字はありません　→　OK "
        Else
            PosBinderNamelist.Sort()
            Putlist.PutDBlist(FilePath, PosBinderNamelist)
            lb_インデックス使用制限文字.Text = "インデックス情報に使用できない文字が " + PosBinderNamelist.Count.ToString + "件存在します"
        End If

    End Sub

    ''' <summary>
    ''' Finds binder ini files under the link folder, classifies each as empty or as lacking an
    ''' index on its first page, and writes one binder row per hit to two reports. Rows come from
    ''' バインダ情報取得, which can skip a binder whose info call fails.
    ''' </summary>
    Public Sub 空バインダとバインダの先頭にインデックスの有無チェック()
        'バインダ.Iniファイルのリストを作成する
        Dim inifilelist() As String = Directory.GetFiles(Rk2LinkFolderPath, "*.ini", SearchOption.AllDirectories)
        Dim Binderlist As List(Of String) = New List(Of String)
        Dim ItemList As String()
        ' Only ini files at depth four count. For example, S\C\B\B.ini is kept, while an ini
        ' directly in a cabinet or deeper inside a binder folder is ignored.
        For l = 0 To inifilelist.Length - 1
            Dim Binder As String
            Binder = inifilelist(l).Replace(Rk2LinkFolderPath + "\", "")
            ItemList = Binder.Split("\")
            If ItemList.Length = 4 Then
                Binderlist.Add(Binder)
            End If
        Next

        Dim fname, iniName As String
        Dim chkparamlist As List(Of String) = New List(Of String)
        Dim Title1, Title2, EmptyBinderFlag, FirstindexFlag As String
        Title1 = ""
        Title2 = ""
        EmptyBinderFlag = ""
        FirstindexFlag = ""
        Dim EmptyBinderlist As List(Of String) = New List(Of String)
        Dim NonFirstIndexBinderlist As List(Of String) = New List(Of String)
        ' The relative path is kept in the lists, because バインダ情報取得 splits it again into Syoko,
        ' cabinet and binder folder.
        For l = 0 To Binderlist.Count - 1
            iniName = Rk2LinkFolderPath & "\" & Binderlist(l)
            If File.Exists(iniName) Then
                fname = Path.GetFileNameWithoutExtension(iniName)

                Dim inifilePath As String = iniName
                ' chkparamlist is one list reused for every ini file.
                Master.StackDBlist(inifilePath, chkparamlist)
                ページの先頭にインデックス有無チェック(chkparamlist, Title1, Title2, EmptyBinderFlag, FirstindexFlag)
                ' An empty binder gets FirstindexFlag "" from the helper, so it is never also
                ' counted as lacking a first index.
                If EmptyBinderFlag = "0" Then
                    EmptyBinderlist.Add(Binderlist(l))
                End If
                If FirstindexFlag = "0" Then
                    NonFirstIndexBinderlist.Add(Binderlist(l))
                    'バインダの先頭にインデックスが無いリスト.csv
                End If
            End If


        Next

        ' The same output list is used for both reports; it is replaced with a new list before the
        ' second one is built.
        Dim IndexEmptyBinderlist As List(Of String) = New List(Of String)
        For l = 0 To EmptyBinderlist.Count - 1
            バインダ情報取得(EmptyBinderlist(l), IndexEmptyBinderlist)
        Next
        Dim FilePath As String
        FilePath = System_Data_Folder & "\空バインダリスト.csv"
        ' Reports are written only when non-empty; CheckfileDelete has already removed both files.
        If IndexEmptyBinderlist.Count = 0 Then
            lb_空バインダリスト.Text = "空バインダはありません　→　OK"
        Else
            Putlist.PutDBlist(FilePath, IndexEmptyBinderlist)
            lb_空バインダリスト.Text = "空バインダリスト.csvを " & IndexEmptyBinderlist.Count.ToString & "件出力しました"
        End If

        IndexEmptyBinderlist = New List(Of String)
        For l = 0 To NonFirstIndexBinderlist.Count - 1
            バインダ情報取得(NonFirstIndexBinderlist(l), IndexEmptyBinderlist)
        Next
        FilePath = System_Data_Folder & "\バインダの先頭にインデックスが無いリスト.csv"
        If IndexEmptyBinderlist.Count = 0 Then
            lb_FirstNoIndex.Text = "バインダの先頭にインデックスが無いバインダはありません　→　OK"
        Else
            Putlist.PutDBlist(FilePath, IndexEmptyBinderlist)
            lb_FirstNoIndex.Text = "バインダの先頭にインデックスが無いリスト.csvを " & IndexEmptyBinderlist.Count.ToString & "件出力しました"
        End If

        インデックスタブの空欄有無チェック()


    End Sub

    ''' <summary>
    ''' Reads the ini lines of one binder. It returns Title1 and Title2 from the first line
    ''' containing Title=, and sets EmptyBinderFlag to "1" only when some line contains [PageInfo].
    ''' FirstPageIndexFlag is set to "1" when some line contains Page1IndexContent=, "0" when none
    ''' does, and "" for an empty binder.
    ''' </summary>
    Public Sub ページの先頭にインデックス有無チェック(ByVal iniparamlist As List(Of String), ByRef Title1 As String,
                                       ByRef Title2 As String, ByRef EmptyBinderFlag As String, ByRef FirstPageIndexFlag As String)
        Dim bufstr As String
        Dim Sstr As String()
        For m = 0 To iniparamlist.Count - 1
            Title1 = ""
            Title2 = ""
            ' A line contains the text exactly when removing it makes the line shorter; this
            ' substring test is used throughout this form.
            If iniparamlist(m).Length() <> iniparamlist(m).Replace("Title=", "").Length() Then
                bufstr = iniparamlist(m).Replace("Title=", "")
                bufstr = bufstr.Replace(Chr(34), "")
                ' The title is split on control character 24. One part gives only Title1; two
                ' parts give both, with character 25 removed from Title2. Three or more parts
                ' leave both empty.
                Sstr = bufstr.Split(Chr(24))
                If Sstr.Length = 1 Then
                    Title1 = Sstr(0)
                End If
                If Sstr.Length = 2 Then
                    Title1 = Sstr(0)
                    Title2 = Sstr(1)
                    Title2 = Title2.Replace(Chr(25), "")
                End If
                Exit For
            End If
        Next

        ' An empty line list also yields "0", so a binder with an unreadable or blank ini is
        ' reported as empty.
        EmptyBinderFlag = "0"
        For m = 0 To iniparamlist.Count - 1
            If iniparamlist(m).Length() <> iniparamlist(m).Replace("[PageInfo]", "").Length() Then
                EmptyBinderFlag = "1"
                Exit For
            End If
        Next

        ' Empty binders return early and are never classified for a first-page index.
        If EmptyBinderFlag = "0" Then
            FirstPageIndexFlag = ""
            Exit Sub
        End If

        ' The flag is reset to "0" on every pass and the method returns at the first match, so it
        ' stays "0" only when no line matches.
        For m = 0 To iniparamlist.Count - 1
            FirstPageIndexFlag = "0"
            If iniparamlist(m).Length() <> iniparamlist(m).Replace("Page1IndexContent=", "").Length() Then
                FirstPageIndexFlag = "1"
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Turns a relative ini path such as S\C\B\B.ini into a 15-field report row. The fields are
    ''' Syoko, cabinet, Title1, Title2, binder folder, color, label, file page mode, direction,
    ''' department, manager, date, maximum upload page, page total and keyword. The row is appended
    ''' to PutFilelist; nothing is added if the info call fails.
    ''' </summary>
    Public Sub バインダ情報取得(ByVal バインダiniPath As String, ByRef PutFilelist As List(Of String))
        ' Only the first three segments are used, so the path must be relative to the link root.
        Dim Sstr As String() = バインダiniPath.Split("\")
        Dim Syokoname, Cabinetname, Binadername As String
        Syokoname = Sstr(0)
        Cabinetname = Sstr(1)
        Binadername = Sstr(2)

        ' The Syoko list is refreshed before the binder lookup; its Result is overwritten by the
        ' next call.
        Rk2GetRaku2Info.GetSyokoNamelist(Rk2LinkFolderPath, Result)

        Rk2GetRaku2Info.GetBinderinfo(Syokoname, Cabinetname, Binadername, Result)
        ' On failure only the error label changes, so one bad binder leaves the report shorter by
        ' one row without stopping the check.
        If Result <> 0 Then
            ErrMsg1.Text = "Rk2GetRaku2Info.GetBinderinfo Result=" & Result.ToString
            Exit Sub
        End If
        Dim Title, Department, Manager, BinderDate, MaxUploadPage, BackColor, Label, FilePageMode, Direction, PageTotal, Keyword1 As String
        Title = Rk2GetRaku2Info.Title
        Department = Rk2GetRaku2Info.Department
        Manager = Rk2GetRaku2Info.Manager
        BinderDate = Rk2GetRaku2Info.BinderDate
        MaxUploadPage = Rk2GetRaku2Info.MaxUploadPage
        BackColor = Rk2GetRaku2Info.BackColor
        Label = Rk2GetRaku2Info.Label
        FilePageMode = Rk2GetRaku2Info.FilePageMode
        Direction = Rk2GetRaku2Info.Direction
        PageTotal = Rk2GetRaku2Info.PageTotal
        Keyword1 = Rk2GetRaku2Info.Keyword1

        ' Title handling matches ページの先頭にインデックス有無チェック: quotes removed, split on character 24,
        ' character 25 removed from the second part.
        Title = Title.Replace(Chr(34), "")
        Dim tsstr As String()
        tsstr = Title.Split(Chr(24))
        Dim buf1 As String
        buf1 = ""
        Dim Title2 As String
        Title2 = ""
        If tsstr.Length = 1 Then
            buf1 = tsstr(0)
        End If
        If tsstr.Length = 2 Then
            buf1 = tsstr(0)
            Title2 = tsstr(1)
            Title2 = Title2.Replace(Chr(25), "")
        End If
        Dim BackColor1 As String
        ' Codes 1 to 4 become color names; any other value is copied unchanged.
        Select Case BackColor
            Case "1"
                BackColor1 = "藍"
            Case "2"
                BackColor1 = "赤"
            Case "3"
                BackColor1 = "黄"
            Case "4"
                BackColor1 = "緑"
            Case Else
                BackColor1 = BackColor
        End Select
        Dim bufv As String
        bufv = Syokoname & "," & Cabinetname & "," & buf1 & "," & Title2 & "," & Binadername & "," & BackColor1 & "," & Label & "," & FilePageMode & "," & Direction & "," & Department & "," & Manager & "," & BinderDate & "," & MaxUploadPage & "," & PageTotal & "," & Keyword1
        PutFilelist.Add(bufv)
    End Sub

    ''' <summary>
    ''' Reports every row in the top level of IndexInfo that starts with Page, has numbers in fields
    ''' 3 to 5 and an empty field 2. Each such row adds one entry, so a binder with several blank
    ''' tabs appears several times.
    ''' </summary>
    Public Sub インデックスタブの空欄有無チェック()
        'バインダ.iniファイルのリストを並び替える
        'インデックス情報ファイルのリストを作成する
        Dim IndexInfoFolder As String = System_Data_Folder.Replace("Data", "IndexInfo")
        ' Top directory only, unlike the recursive listings in the other index checks.
        Dim Filelist() As String = Directory.GetFiles(IndexInfoFolder, "*.csv", SearchOption.TopDirectoryOnly)
        Dim IndexInfolist = New List(Of String)
        Dim TabSpacelist = New List(Of String)
        Dim ItemList As String()
        For l = 0 To Filelist.Length - 1
            Master.StackDBlist(Filelist(l), IndexInfolist)
            For m = 0 To IndexInfolist.Count - 1
                ItemList = IndexInfolist(m).Split(",")
                ' Page rows need at least six fields, since fields 3 to 5 are read once the prefix
                ' matches.
                If ItemList(0).StartsWith("Page") Then
                    If IsNumeric(ItemList(3)) Then
                        If IsNumeric(ItemList(4)) Then
                            If IsNumeric(ItemList(5)) Then
                                ' The binder is looked up only for rows that fail the check; a
                                ' binder missing from バインダ情報ファイル.csv is not reported.
                                If ItemList(2) = "" Then
                                    SetBinderName(Filelist(l), BinderName)
                                    GetBinderInfo(BinderName, BinderInflist, BinderInfo, Result)
                                    If Result = 0 Then
                                        Dim infoList As String() = BinderInfo.Split(",")
                                        'バインダ情報は　ser,raku,sec,binder
                                        TabSpacelist.Add(infoList(0) & "," & infoList(1) & "," & infoList(2) & "," & infoList(3) & "," & infoList(4))
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next
        Next
        Dim FilePath As String
        FilePath = System_Data_Folder & "\インデックスのタブが空欄.csv"
        ' The file is deleted before writing, so running this check twice in one pass leaves only
        ' the last result.
        If File.Exists(FilePath) Then
            File.Delete(FilePath)
        End If

        If TabSpacelist.Count = 0 Then
            lb_IndexTabSpace.Text = "インデックスのタブが空欄のものはありません　→　OK"
        Else
            Putlist.PutDBlist(FilePath, TabSpacelist)
            lb_IndexTabSpace.Text = "インデックスのタブが空欄.csvを " & TabSpacelist.Count.ToString & "件出力しました"
        End If
    End Sub

    ''' <summary>
    ''' For each index file it reads the matching binder ini and keeps Page lines that contain
    ''' IndexContent= or a Flag= that is not ContentFlag=. On every second IndexContent line it
    ''' reports the content when the following kept line contains Flag=2.
    ''' </summary>
    Public Sub 空インデックスの有無チェック()
        Dim IndexInfoFolder As String = System_Data_Folder.Replace("Data", "IndexInfo")
        Dim Filelist() As String = Directory.GetFiles(IndexInfoFolder, "*.csv", SearchOption.TopDirectoryOnly)


        'インデックス情報にindex contentが有りページフラグ=0 空欄のContetnsIndex_Pos表に追加する

        Dim IndexInfolist = New List(Of String)
        Dim IndexContentslist = New List(Of String)
        Dim FilePath As String = System_Data_Folder & "\インデックスContetsリスト.txt"
        'バインダ情報を取得してバインダ情報のタイトル以外の情報を作成する
        'コンテンツファイルに追加する
        'バインダ情報ファイルのリストを取得して情報に加える
        Dim MulindexContlist As List(Of String) = New List(Of String)

        ' The outer Try turns any failure while reading or writing into message ②; only the final
        ' temp-file delete has its own handler, message ①.
        Try
            '単一コンテンツのインデックスファイルを処理する
            For l = 0 To Filelist.Length - 1
                'バインダ.iniへのファイルパスを作成する
                Dim iniPath As String
                ' The binder folder name comes from the index file name, and the row from the
                ' cached binder list.
                SetBinderName(Filelist(l), BinderName)
                GetBinderInfo(BinderName, BinderInflist, BinderInfo, Result)
                ' An index file whose binder is not in バインダ情報ファイル.csv is skipped.
                If Result <> 0 Then
                    Continue For
                End If
                Dim ItemList As String() = BinderInfo.Split(",")
                ' The ini is expected at link\Syoko\cabinet\folder\folder.ini, using fields 0, 1
                ' and 4 of the binder row; a missing ini skips the binder silently.
                iniPath = Rk2LinkFolderPath & "\" & ItemList(0) & "\" & ItemList(1) & "\" & ItemList(4) & "\" & ItemList(4) & ".ini"
                If File.Exists(iniPath) Then
                    Master.StackDBlist(iniPath, IndexInfolist)
                    IndexContentslist = New List(Of String)
                    For i = 0 To IndexInfolist.Count - 1
                        ' Only lines starting with Page are considered, so ini sections and other
                        ' keys never reach the pairing logic.
                        If IndexInfolist(i).StartsWith("Page") Then
                            If IndexInfolist(i).Length() <> IndexInfolist(i).Replace("IndexContent=", "").Length() Then
                                IndexContentslist.Add(IndexInfolist(i))
                            End If
                            ' ContentFlag= also contains Flag=, so it is excluded explicitly to
                            ' keep only the per-index flag lines.
                            If IndexInfolist(i).Length() <> IndexInfolist(i).Replace("Flag=", "").Length() Then
                                If IndexInfolist(i).Length() = IndexInfolist(i).Replace("ContentFlag=", "").Length() Then
                                    IndexContentslist.Add(IndexInfolist(i))
                                End If
                            End If
                        End If
                    Next
                    ' The working list is written to a temporary file for every binder,
                    ' overwriting the previous one, and deleted after the loop.
                    FilePath = System_Data_Folder & "\インデックスContetsリスト.txt"
                    ' Appending the file path means no IndexContent line is the last element, so
                    ' reading element i + 1 below stays in range.
                    IndexContentslist.Add(Filelist(l))
                    Putlist.PutDBlist(FilePath, IndexContentslist)

                    Dim index As Integer
                    index = 0
                    Dim flag As String = "0"
                    Dim Indexcontent As String = ""
                    For i = 0 To IndexContentslist.Count - 1
                        If IndexContentslist(i).Length() <> IndexContentslist(i).Replace("IndexContent=", "").Length() Then
                            Indexcontent = IndexContentslist(i).Replace("IndexContent=", "")
                            Indexcontent = Indexcontent.Replace(Chr(34), "")
                            index = index + 1
                            If index = 2 Then
                                index = 0
                                'Flag=0 or flag=2
                                If IndexContentslist(i + 1).Length <> IndexContentslist(i + 1).Replace("Flag=0", "").Length Then
                                    flag = "0"
                                End If
                                ' A following line with Flag=2 adds the content text without
                                ' quotes, followed by the whole binder row.
                                If IndexContentslist(i + 1).Length <> IndexContentslist(i + 1).Replace("Flag=2", "").Length Then
                                    flag = "1"
                                    MulindexContlist.Add(Indexcontent + "," + BinderInfo)
                                End If
                            End If
                        End If
                    Next
                End If
            Next
            FilePath = System_Data_Folder & "\空インデックスリスト.csv"

            ' Written only when non-empty; CheckfileDelete already removed the previous report.
            If MulindexContlist.Count = 0 Then

                lb_空インデックス.Text = "空インデックスはありません　→　OK"
            Else
                Putlist.PutDBlist(FilePath, MulindexContlist)
                lb_空インデックス.Text = "空インデックスリスト.csvを" + MulindexContlist.Count.ToString & "件出力しました"
            End If
            Try
                Dim filedeletePath As String
                filedeletePath = System_Data_Folder & "\インデックスContetsリスト.txt"
                If File.Exists(filedeletePath) Then
                    File.Delete(filedeletePath)
                End If
            Catch ex As Exception
                MessageBox.Show("空インデックスの有無チェック処理①でエラーが発生しました。" & Chr(13) & Chr(10) & "エラー内容：" & ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "行番号　：" & ex.StackTrace & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "プログラムの問題が考えられます。恐れ入りますが開発元にお問い合わせ願います。", "空インデックスの有無チェック処理", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try
        Catch ex As Exception
            ' The message shows the exception text and stack trace, then the method exits without
            ' setting the result label.
            MessageBox.Show("空インデックスの有無チェック処理②でエラーが発生しました。" & Chr(13) & Chr(10) & "エラー内容：" & ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "行番号　：" & ex.StackTrace & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "プログラムの問題が考えられます。恐れ入りますが開発元にお問い合わせ願います。", "空インデックスの有無チェック処理", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Looks up one binder row by exact match on field 4 (the binder folder name) and returns the
    ''' first match. Result stays 3 if an exception is swallowed, becomes 0 when found and 9 when no
    ''' row matches. The list is loaded from バインダ情報ファイル.csv only while it is empty, so it acts as a
    ''' form-level cache, which 全バインダ情報出力 empties when it rewrites the file.
    ''' </summary>
    Public Sub GetBinderInfo(ByRef BinderName As String, ByRef BinderInflist As List(Of String), ByRef BinderInfo As String, ByRef Result As Integer)

        Dim infoList As String()
        Dim filePath = System_Data_Folder & "\バインダ情報ファイル.csv"
        BinderInfo = ""
        Result = 3
        Try
            ' Callers pass the form's cache list ByRef, so the load fills the shared cache once
            ' and later calls reuse it.
            If BinderInflist.Count = 0 Then
                Master.StackDBlist(filePath, BinderInflist)
            End If

            For l = 0 To BinderInflist.Count - 1
                infoList = BinderInflist(l).Split(",")
                ' The comparison is exact; each cached row needs at least five fields or the split
                ' indexing throws, ending in the empty Catch with Result 3.
                If BinderName = infoList(4) Then
                    BinderInfo = BinderInflist(l)
                    Result = 0
                    Exit For
                End If
            Next
            If BinderInfo = "" Then
                Result = 9
                Exit Sub
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Derives a binder folder name from an index file path. It drops the extension and the
    ''' _インデックス情報 suffix, then keeps the text after the last underscore. For example,
    ''' S_C_T1_T2_B01_インデックス情報.csv gives B01. With no underscore LastIndexOf is -1, so the whole
    ''' name is returned.
    ''' </summary>
    Public Sub SetBinderName(ByVal インデックス情報ファイルPath, ByRef BinderName)
        'インデックス情報ファイルからBinderNameを作成する
        BinderName = ""
        Dim filename As String
        filename = System.IO.Path.GetFileNameWithoutExtension(インデックス情報ファイルPath)

        filename = filename.Replace("_インデックス情報", "")
        ' Parameters are untyped, so they are Object, and BinderName is assigned through late
        ' binding; callers pass the String field.
        BinderName = filename.Substring(filename.LastIndexOf("_") + 1, filename.Length() - filename.LastIndexOf("_") - 1)
    End Sub

    ''' <summary>
    ''' Deletes the ten reports the binder check produces. An exception from any delete is swallowed
    ''' and stops the deletes after it.
    ''' </summary>
    Public Sub CheckfileDelete()
        Try
            Dim FilePath As String
            FilePath = System_Data_Folder & "\同一のバインダタイトルリスト.csv"
            If File.Exists(FilePath) Then
                File.Delete(FilePath)
            End If

            FilePath = System_Data_Folder & "\インデックス情報同名リスト.csv"
            If File.Exists(FilePath) Then
                File.Delete(FilePath)
            End If

            FilePath = System_Data_Folder & "\インデックス使用制限文字チェックリスト.csv"
            If File.Exists(FilePath) Then
                File.Delete(FilePath)
            End If

            FilePath = System_Data_Folder & "\空バインダリスト.csv"
            If File.Exists(FilePath) Then
                File.Delete(FilePath)
            End If
            FilePath = System_Data_Folder & "\空バインダリスト.txt"
            If File.Exists(FilePath) Then
                File.Delete(FilePath)
            End If

            FilePath = System_Data_Folder & "\インデックスが１つも無いバインダ.csv"
            If File.Exists(FilePath) Then
                File.Delete(FilePath)
            End If

            FilePath = System_Data_Folder & "\バインダの先頭にインデックスが無いリスト.csv"
            If File.Exists(FilePath) Then
                File.Delete(FilePath)
            End If

            FilePath = System_Data_Folder & "\インデックスのタブが空欄.csv"
            If File.Exists(FilePath) Then
                File.Delete(FilePath)
            End If

            FilePath = System_Data_Folder & "\空インデックスリスト.csv"
            If File.Exists(FilePath) Then
                File.Delete(FilePath)
            End If

            FilePath = System_Data_Folder & "\バインダ使用制限文字チェックリスト.csv"
            If File.Exists(FilePath) Then
                File.Delete(FilePath)
            End If

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Reports binders whose IndexInfo file yields no rows. It takes the binder name from the text
    ''' after the last underscore once _インデックス情報.csv is removed, and writes the first matching
    ''' binder row's fields 0 to 3 plus that name.
    ''' </summary>
    Public Sub インデックスの有無チェック()
        Dim Binderinfolist = New List(Of String)
        ' This check reads バインダ情報ファイル.csv directly rather than through the GetBinderInfo cache.
        Dim FilePath As String = System_Data_Folder & "\バインダ情報ファイル.csv"
        Dim BinderName, BufStr As String
        'バインダ情報ファイルの内容をリストに取得する
        Master.StackDBlist(FilePath, Binderinfolist)

        Dim IndexInfoFolder As String = System_Data_Folder.Replace("Data", "IndexInfo")
        ' Searches subfolders and takes every csv, not only files with the _インデックス情報 suffix.
        Dim Filelist() As String = Directory.GetFiles(IndexInfoFolder, "*.csv", SearchOption.AllDirectories)
        Dim NoIndexlist, infolist As List(Of String)
        Dim ItemList As String()
        NoIndexlist = New List(Of String)
        infolist = New List(Of String)
        'インデックス情報フォルダにあるインデックスファイルのインデックス数が０のものは対象バインダとする
        For l = 0 To Filelist.Length - 1
            Master.StackDBlist(Filelist(l), infolist)
            ' A file counts as having no index only when StackDBlist leaves the list empty.
            If infolist.Count = 0 Then
                BufStr = Filelist(l).Replace("_インデックス情報.csv", "")
                Dim letter As Integer
                letter = BufStr.LastIndexOf("_"c)
                BinderName = BufStr.Substring(letter + 1, BufStr.Length() - letter - 1)
                For m = 0 To Binderinfolist.Count - 1
                    ItemList = Binderinfolist(m).Split(",")
                    ' Only the first matching binder row is used; a name not found in the binder
                    ' file is not reported.
                    If BinderName = ItemList(4) Then
                        NoIndexlist.Add(ItemList(0) & "," & ItemList(1) & "," & ItemList(2) & "," & ItemList(3) & "," & BinderName)
                        Exit For
                    End If
                Next
            End If
        Next

        FilePath = System_Data_Folder & "\インデックスが１つも無いバインダ.csv"
        ' Written only when non-empty; CheckfileDelete already removed the previous file.
        If NoIndexlist.Count = 0 Then
            lb_NoIndexBinder.Text = "インデックスの無いバインダはありません　→　OK"
        Else
            Putlist.PutDBlist(FilePath, NoIndexlist)
            lb_NoIndexBinder.Text = "インデックスが１つも無いバインダが " + NoIndexlist.Count.ToString + "個あります"
        End If
    End Sub


End Class
