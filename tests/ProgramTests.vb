''' <summary>
''' The program's three windows, opened as the program opens them.
''' </summary>
Public Class MainWindowTests

    <Fact>
    Public Sub MainWindow_ShowsModelAndLinkFolder_OrAsksForSettings()
        NewRunFolder()
        ' With no settings laid, the window asks for settings, and the link-folder label says the
        ' library is not installed.
        Dim f As frm_main = Opened(Of frm_main)()
        Assert.Equal("動作環境設定を行なってください", Ctl(f, "ErrMsg1").Text)
        Assert.Equal("このＰＣには楽２ライブラリがインストールされていません", Ctl(f, "lb_CurrentLinkFlder").Text)
        f.Close()

        LaySettings("CS")
        ' For model CS, the link folder shown is the DataFolder value of this library ini with its
        ' quotes removed, not the LinkFolder in RkSystemCtl.ini.
        WriteIni("C:/Program Files (x86)/PFU/Raku2ENT/Raku2Lib.ini", "[Raku2Lib]", "DataFolder=""C:\Raku2Link""")
        f = Opened(Of frm_main)()
        Assert.Equal("", Ctl(f, "ErrMsg1").Text)
        ' The model label shows the display name for CS, not the raw value from the ini.
        Assert.Equal("楽２ＣＳ", Ctl(f, "lb_Raku2Model").Text)
        Assert.Equal("C:\Raku2Link", Ctl(f, "lb_CurrentLinkFlder").Text)
        f.Close()
    End Sub

End Class

Public Class SettingsWindowTests
    ''' <summary>
    ''' RkSystemCtl.ini as the settings window writes it, read to check both its defaults and what
    ''' it saves.
    ''' </summary>
    Const CtlIni As String = "C:/Rk2BinderInfo/ini/RkSystemCtl.ini"

    <Fact>
    Public Sub Settings_FirstOpeningCreatesDefaults_AndSaveRewritesBothIni()
        NewRunFolder()
        ' On an empty working folder, opening the window creates the Data folder and writes
        ' RkSystemCtl.ini with model CS and an empty, unquoted LinkFolder. An empty link folder is
        ' reported at once.
        Dim f As frm_EvtSet = Opened(Of frm_EvtSet)()
        Assert.True(Directory.Exists(DataFolder))
        Assert.Equal({"[RkSystemCtl_Input]", "Raku2Model=CS", "LinkFolder="}, ReadCsv(CtlIni))
        Assert.Equal("C:\Rk2BinderInfo\Data", Ctl(f, "txb_DataFolder").Text)
        Assert.Equal("楽2ライブラリリンクフォルダが入力されていません", Ctl(f, "ErrMsg1").Text)

        ' Saving needs the link folder to exist, so it is created before Set is clicked.
        Directory.CreateDirectory("C:/Raku2Link")
        Ctl(f, "txb_DataFolder").Text = "C:\Rk2BinderInfo\Out"
        Ctl(f, "txb_LinkFolder").Text = "C:\Raku2Link"
        Click(f, "btn_Set")
        Assert.Equal("設定内容を保存しました", Ctl(f, "lb_InfoSaved").Text)
        ' After a save, both ini files are rewritten with their folder values in quotes. The data
        ' folder typed into the box replaces the default one.
        Assert.Equal({"[RkSystemCommon_Input]", "SysteminiFolder=""C:\Rk2BinderInfo\ini""", "SystemDataFolder=""C:\Rk2BinderInfo\Out"""},
                     ReadCsv("C:/Rk2BinderInfo/ini/RkSystemCommon.ini"))
        Assert.Equal({"[RkSystemCtl_Input]", "Raku2Model=CS", "LinkFolder=""C:\Raku2Link"""}, ReadCsv(CtlIni))

        ' Choosing PS shows a not-supported message, and the choice falls back to CS.
        CType(Ctl(f, "rbt_Rk2PS"), RadioButton).Checked = True
        Assert.Equal("現バージョンでは楽２パーソナルは未サポートです。", Ctl(f, "lb_Raku2Model").Text)
        Assert.True(CType(Ctl(f, "rbt_Rk2CS"), RadioButton).Checked)
        f.Close()
    End Sub

    ''' <summary>
    ''' 戻る closes the dialog with Dispose once its question is answered; the timer does that.
    ''' </summary>
    <Fact>
    Public Sub Settings_WhenTheDialogCloses_TheMainWindowRereadsAndStaysUsable()
        NewRunFolder()
        Dim f As frm_main = Opened(Of frm_main)()
        ' The settings are laid only after the main window is open, so the label can show
        ' C:\Raku2Link only if the window reads them again once the dialog closes.
        LaySettings("CS")
        WriteIni("C:/Program Files (x86)/PFU/Raku2ENT/Raku2Lib.ini", "[Raku2Lib]", "DataFolder=""C:\Raku2Link""")
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               t.Stop()
                               ' The dialog is found by its form name and disposed. That lets
                               ' MouseClick return, and the asserts then check the reread label
                               ' and that the main window is Enabled.
                               Application.OpenForms("frm_EvtSet").Dispose()
                           End Sub
        t.Start()
        MouseClick(f, "btn_EnvSet")
        Assert.Equal("C:\Raku2Link", Ctl(f, "lb_CurrentLinkFlder").Text)
        Assert.True(f.Enabled)
        f.Close()
    End Sub

    <Theory>
    <InlineData("", "C:\Raku2Link", "Data履歴格納フォルダが入力されていません")>
    <InlineData("C:\Rk2BinderInfo\Data", "", "楽2ライブラリリンクフォルダが入力されていません")>
    <InlineData("C:\Rk2BinderInfo\Data", "C:\NoLink", "楽2ライブラリリンクフォルダが存在しません")>
    <InlineData("C:\Rk2BinderInfo\ini\RkSystemCtl.ini\Out", "C:\Raku2Link", "動作環境が設定されていません")>
    Public Sub Settings_Save_RefusesWrongInput_AndWritesNothing(dataFolder As String, linkFolder As String, message As String)
        NewRunFolder()
        LaySettings("CS")
        Directory.CreateDirectory("C:/Raku2Link")
        ' The ini is read before the window opens and compared after the click, to show that a
        ' refused save writes nothing.
        Dim before As String() = ReadCsv(CtlIni)
        Dim f As frm_EvtSet = Opened(Of frm_EvtSet)()
        Ctl(f, "txb_DataFolder").Text = dataFolder
        Ctl(f, "txb_LinkFolder").Text = linkFolder
        Click(f, "btn_Set")
        Assert.Equal(message, Ctl(f, "ErrMsg1").Text)
        ' lb_InfoSaved stays empty, so the saved message appears only on success.
        Assert.Equal("", Ctl(f, "lb_InfoSaved").Text)
        Assert.Equal(before, ReadCsv(CtlIni))
        f.Close()
    End Sub

End Class

''' <summary>
''' バインダ情報出力 on the sample link folder of stubs/, copied to C:\Raku2Link.
''' </summary>
Public Class BinderInfoWindowTests

    Private Function OpenedOnSample() As frm_GetBinderInfo
        ' Each test gets a fresh folder, the sample tree copied to C:\Raku2Link, the CS settings,
        ' and an open window.
        NewRunFolder()
        LaySampleLibrary()
        Return Opened(Of frm_GetBinderInfo)()
    End Function

    <Fact>
    Public Sub AllBinderInfo_WritesARowPerBinder_AndTheBatchModeList()
        Dim f As frm_GetBinderInfo = OpenedOnSample()
        Assert.Equal("C:\Raku2Link", Ctl(f, "lb_LinkFolderPath").Text)
        Click(f, "btn_AllBinderInfo")
        Dim rows As String() = ReadCsv(DataFolder & "バインダ情報ファイル.csv")
        ' The sample gives five binder rows. Under CS, the last field of a row is the pdf path
        ' with "/" separators.
        Assert.Equal(5, rows.Length)
        Assert.Equal("総務,契約書,契約書,2024年度,B01,1,1,1,0,総務部,山田,2024/04/01,500,4,見本,/総務/契約書/B01/B01.pdf", rows(0))
        Assert.Equal("バインダ情報を取得しました。出力件数 5件", Ctl(f, "lb_AllBinderInfo").Text)
        ' The batch-mode list holds only the second row of the binder file.
        Assert.Equal({rows(1)}, ReadCsv(DataFolder & "一括モードバインダリスト.csv"))
        f.Close()
    End Sub

    <Fact>
    Public Sub Annotation_ListsBindersWithTextContent_AndEachCheckWritesOnlyItsOwnErrors()
        Dim f As frm_GetBinderInfo = OpenedOnSample()
        ' B03 loses its ini, and the 規程 cabinet gets an empty Folder.ini, so each check meets one
        ' error.
        File.Delete("C:/Raku2Link/総務/契約書/B03/B03.ini")
        WriteIni("C:/Raku2Link/総務/規程/Folder.ini")
        Click(f, "btn_Annotation")
        ' After two clicks each csv still holds one run's rows, so a second run replaces the files
        ' rather than appending.
        Click(f, "btn_Annotation")
        Assert.Equal({"総務,契約書,""総務部"",B01"}, ReadCsv(DataFolder & "アノテーション情報.csv"))
        ' An error row names the call, area, cabinet, binder if any, and the result code. Here
        ' that is 40 for the missing binder ini and 32 for a Folder.ini without NameList.
        Assert.Equal({"Rk2GetRaku2Info.GetBinderinfo,総務,契約書,B03,40", "Rk2GetRaku2Info.GetBinderNamelist,総務,規程,32"},
                     ReadCsv(DataFolder & "アノテーションチェックエラー.csv"))
        Assert.Equal("アノテーションチェックでエラーが見つかりました 2件", Ctl(f, "ErrMsg1").Text)
        f.Close()
    End Sub

    ''' <summary>
    ''' The button cuts Mono's "/" listing at "\" and finds no binder here, so its title lookup is
    ''' called as the button calls it.
    ''' </summary>
    <Fact>
    Public Sub eDocSearch_GetBinderTitle_GivesTitle1AndPosition()
        NewRunFolder()
        LaySampleLibrary()
        Dim t As New Rk2GetBinderTitle.Rk2GetBinderTitle
        Dim name As String = "", pos As String = "", result As Integer
        ' For B01 the result is 0, with Title1 "契約書" and the PosList entry "1".
        t.GetBinderTitle(RkSysComPath, "総務", "契約書", "B01", name, pos, result)
        Assert.Equal({"契約書", "1", "0"}, {name, pos, result.ToString})
        t.GetBinderTitle(RkSysComPath, "総務", "契約書", "B09", name, pos, result)
        ' B09 has no ini, so GetBinderinfo's 40 ends the lookup before GetBinderPos runs.
        Assert.Equal(40, result)
    End Sub

    <Fact>
    Public Sub PutPageInfo_WritesIndexAndContentsCsvPerBinder()
        Dim f As frm_GetBinderInfo = OpenedOnSample()
        ' A leftover file is laid in ContentsInfo, and a binder pdf06 is added to 規程, before both
        ' steps run.
        WriteIni("C:/Rk2BinderInfo/ContentsInfo/old_目次情報.csv", "x")
        WriteIni("C:/Raku2Link/総務/規程/Folder.ini", "[Folder]", "NameList=B05,pdf06")
        WriteIni("C:/Raku2Link/総務/規程/pdf06/pdf06.ini", "[BinderInfo]", "Title=""様式""")
        Click(f, "btn_AllBinderInfo")
        Click(f, "btn_PutPageInfo")
        Assert.Equal({"Page1,2,第1章,255,0,0,30,10,,,,総則", "Page3,2,第2章,255,0,0,30,30,,,,総則"},
                     ReadCsv("C:/Rk2BinderInfo/IndexInfo/総務_契約書_契約書_2024年度_B01_インデックス情報.csv"))
        Assert.Equal({"Page2,0,2,,,,,,""条文""", "Page4,0,4,,,,,,""附則"""},
                     ReadCsv("C:/Rk2BinderInfo/ContentsInfo/総務_契約書_契約書_2024年度_B01_目次情報.csv"))
        ' ContentsInfo ends with six files, the same count as the label.
        Assert.Equal(6, Directory.GetFiles("C:/Rk2BinderInfo/ContentsInfo").Length)
        Assert.Equal("インデックス情報をIndexInfoフォルダに出力しました 6件", Ctl(f, "lb_IndexInfo").Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub BinderCheck_WritesEachList()
        Dim f As frm_GetBinderInfo = OpenedOnSample()
        Click(f, "btn_AllBinderInfo")
        Click(f, "btn_BinderCheck")
        ' Before PutPageInfo has written index files, the check stops with this message.
        Assert.Equal("インデックス情報が存在していないため処理できません", Ctl(f, "ErrMsg1").Text)
        Click(f, "btn_PutPageInfo")
        ' An index file of a binder that バインダ情報ファイル.csv does not hold, with an eleven-field row.
        WriteIni("C:/Rk2BinderInfo/IndexInfo/総務_規程_X__B_06_インデックス情報.csv", "Page1,2,A,255,0,0,30,10,,,")
        ' The added index file belongs to no binder in the list and its row has only eleven
        ' fields, yet the check runs to the end without a message box.
        Assert.Empty(AnsweredMessages(Sub() Click(f, "btn_BinderCheck")))
        Dim b01 As String = ReadCsv(DataFolder & "バインダ情報ファイル.csv")(0)
        Dim b05 As String = ReadCsv(DataFolder & "バインダ情報ファイル.csv")(4)
        Assert.Equal({"総務,契約書,議事録,,1,1,総務部,山田,2024/04/01", "総務,契約書,議事録,,1,2,総務部,山田,2024/04/01"},
                     ReadCsv(DataFolder & "同一のバインダタイトルリスト.csv"))
        Assert.Equal({"総務,契約書,議事録,,B04"}, ReadCsv(DataFolder & "インデックスが１つも無いバインダ.csv"))
        Assert.Equal({"総務,規程,就業 規則,,Title1に使用できない文字「半角スペース」が使われています"},
                     ReadCsv(DataFolder & "バインダ使用制限文字チェックリスト.csv"))
        Assert.Equal({"総務,規程,就業 規則,,給与?,インデックス名に使用できない文字「?」が使われています"},
                     ReadCsv(DataFolder & "インデックス使用制限文字チェックリスト.csv"))
        ' A repeated index name is listed as the name followed by the row of the binder that holds
        ' it.
        Assert.Equal({"総則," & b01}, ReadCsv(DataFolder & "インデックス情報同名リスト.csv"))
        Assert.Equal({"総務,契約書,議事録,,B03"}, ReadCsv(DataFolder & "インデックスのタブが空欄.csv"))
        ' Page name and index name are joined without a separator and put before the binder row.
        Assert.Equal({"Page3給与," & b05}, ReadCsv(DataFolder & "空インデックスリスト.csv"))
        Assert.Equal("同一のバインダタイトルリスト.csvを確認してくだい　同一タイトル件数=2件", Ctl(f, "lb_SameTitle").Text)
        Assert.Equal("全ての処理が終了しました", Ctl(f, "InfoMsg1").Text)
        f.Close()
    End Sub

    ''' <summary>
    ''' The empty binder and first index checks, given a binder ini as the check lists it.
    ''' </summary>
    <Theory>
    <InlineData("B04", "0", "")>
    <InlineData("B02", "1", "0")>
    <InlineData("B01", "1", "1")>
    Public Sub BinderCheck_EmptyBinderAndFirstIndexFlags(binder As String, emptyFlag As String, firstIndexFlag As String)
        Dim f As frm_GetBinderInfo = OpenedOnSample()
        Dim lines As List(Of String) = Nothing
        Dim title1 As String = "", title2 As String = "", empty As String = "", first As String = ""
        ' Master.StackDBlist loads the binder ini, as the check reads it, before the two flags are
        ' set.
        f.Master.StackDBlist("C:\Raku2Link\総務\契約書\" & binder & "\" & binder & ".ini", lines)
        f.ページの先頭にインデックス有無チェック(lines, title1, title2, empty, first)
        ' Empty binder B04 gives "0" and leaves the first-index flag empty. B02 gives "1","0" and
        ' B01 gives "1","1".
        Assert.Equal({emptyFlag, firstIndexFlag}, {empty, first})
        f.Close()
    End Sub

    <Fact>
    Public Sub BinderCheck_EmptyBinderRow_CarriesTheLabel()
        Dim f As frm_GetBinderInfo = OpenedOnSample()
        Dim rows As New List(Of String)
        ' The ini path is relative to the link folder. The row holds the binder folder, label and
        ' counts, with the quotes on text fields kept.
        f.バインダ情報取得("総務\契約書\B04\B04.ini", rows)
        Assert.Equal({"総務,契約書,議事録,,B04,藍,2,1,0,""総務部"",""山田"",2024/04/01,500,0,""見本"""}, rows)
        f.Close()
    End Sub

    <Fact>
    Public Sub Exec_RunsTheFiveStepsInOrder_AndEndCloses()
        Dim f As frm_GetBinderInfo = OpenedOnSample()
        ' Exec runs every step in turn: the binder file, annotation, search, five index files, and
        ' the empty-index list.
        Click(f, "btn_Exec")
        Assert.Equal("バインダ情報を取得しました。出力件数 5件", Ctl(f, "lb_AllBinderInfo").Text)
        Assert.True(File.Exists(DataFolder & "アノテーション情報.csv"))
        Assert.NotEqual("", Ctl(f, "lb_eDocSearch").Text)
        Assert.Equal(5, Directory.GetFiles("C:/Rk2BinderInfo/IndexInfo").Length)
        Assert.True(File.Exists(DataFolder & "空インデックスリスト.csv"))
        Assert.Equal("全ての処理が終了しました", Ctl(f, "InfoMsg1").Text)
        ' The End button answers MouseClick, and it disposes the window.
        MouseClick(f, "btn_End")
        Assert.True(f.IsDisposed)
    End Sub

End Class
