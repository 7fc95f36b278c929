' Walks a folder tree of ini files four levels deep: the root, each Syoko folder, each cabinet
' folder and each binder folder. The first three levels are read for names from a NameList= line,
' and the binder's own ini is read for key=value settings. GetSyokoNamelist must run first,
' because it stores the root in LinkFolderPath and every later path is built from that.
' GetBinderinfo loads the binder's lines into Binderinilist, and GetPageInfo and GetEditInfo then
' parse that same list, so they reflect whichever binder was loaded last. Each step reports
' through a ByRef Result: 0 on success, codes in the 10s when listing Syoko names, the 20s for
' cabinets, the 30s for binders, and 40 or 50 for the binder ini.
Imports StackMasterlist

Public Class Rk2GetRaku2Info
    ''' <summary>
    ''' Used only for StackDBlist, which is handed an ini path and a list; every reader here treats
    ''' a list still empty afterward as a failed read.
    ''' </summary>
    Public Master As New StackMasterlist.StackMasterlist
    Dim copyright As String = "copyright Contoso Works"
    ''' <summary>
    ''' Set by GetSyokoNamelist as soon as the root directory exists, even if its Folder.ini then
    ''' fails; GetCabinetNamelist, GetBinderNamelist and GetBinderinfo prefix it to every path they
    ''' build.
    ''' </summary>
    Public LinkFolderPath As String
    ''' <summary>
    ''' SyokoNamelist is replaced only when parsing succeeds, so a failed call leaves the earlier
    ''' names, while CabinetNamelist and BinderNamelist are emptied at the start of their Get
    ''' methods.
    ''' </summary>
    Public SyokoNamelist As List(Of String)
    Public CabinetNamelist As List(Of String)
    Public BinderNamelist As List(Of String)
    ''' <summary>
    ''' Holds the lines of the binder ini read by the last GetBinderinfo; GetPageInfo and
    ''' GetEditInfo parse this list instead of reading a file, so GetBinderinfo has to run before
    ''' them.
    ''' </summary>
    Dim Binderinilist As List(Of String) '　バインダーのini
    ''' <summary>
    ''' Manager through Keyword8 are set by GetBinderinfo only when their key line is present, so a
    ''' key missing from one binder keeps the value left by the binder read before it.
    ''' </summary>
    Public Manager As String    '担当者
    Public Department As String '担当部署
    Public Title As String          '標題
    Public BinderDate As String
    Public MaxUploadPage As String   '最大アップページ数
    Public BackColor As String
    Public Label As String
    Public PageTotal As String    '総ページ数
    Public ContentDisplay As String  '内容表示
    Public Direction As String  '表示方向
    Public FilePageMode As String '内容表示File
    Public Keyword1 As String
    Public Keyword2 As String
    Public Keyword3 As String
    Public Keyword4 As String
    Public Keyword5 As String
    Public Keyword6 As String
    Public Keyword7 As String
    Public Keyword8 As String
    Public IndexContentlist As List(Of String)
    Public IndexPagelist As List(Of String)
    Public AnnotationCount As Integer

    '2-2.所庫データ名一覧取得処理
    '【処　理】
    Public Sub GetSyokoNamelist(ByVal Rk2RootPath As String, ByRef Result As Integer)

        '　引数のフォルダーが存在するどうかで分岐
        '1）フォルダの存在がない場合
        Result = 0
        If System.IO.Directory.Exists(Rk2RootPath) = False Then
            '　　　異常ケース02とする。
            Result = 10
            '　異常終了する。
            Exit Sub
        End If
        ' Stored before Folder.ini is checked, so LinkFolderPath changes even when the read below
        ' ends with a code from 11 to 14.
        LinkFolderPath = Rk2RootPath
        '　　2)所庫のFolder,iniを読み込む。
        Call Stack_SyokoNamelist(Rk2RootPath, Result)
    End Sub


    Public Sub Stack_SyokoNamelist(ByVal Rk2RootPath As String, ByRef Result As Integer)
        Dim Folderinipath As String
        Dim syokoinilist As New List(Of String)
        Dim ArrayResult() As String
        Dim Folderinistring As String
        Dim i As Integer
        Dim ii As Integer
        Result = 0
        ' The root's own Folder.ini lists the Syoko folder names.
        Folderinipath = Rk2RootPath & "\Folder.ini"
        If System.IO.File.Exists(Folderinipath) = False Then
            Result = 11
            Exit Sub
        End If
        Master.StackDBlist(Folderinipath, syokoinilist)
        ' Code 12 covers a file that exists but leaves no lines in the list.
        If syokoinilist.Count = 0 Then
            Result = 12
            Exit Sub
        End If
        '2)Folderのデータから所庫NameList=の値を求める。
        '　Folderが"ホーム"の場合は"所庫1,所庫2,所庫3"をディレクトリ化したもの
        Folderinistring = ""
        ' Every line is scanned, so if several start with NameList= the last one wins, and an
        ' empty value on any of them stops with 13. Replace removes every occurrence of the text,
        ' not only the leading one.
        For i = 0 To syokoinilist.Count - 1
            If syokoinilist(i).StartsWith("NameList=") = True Then
                Folderinistring = syokoinilist(i).Replace("NameList=", "")
                If Folderinistring.Length < 1 Then
                    Result = 13
                    Exit Sub
                End If
            End If
        Next
        ' With no NameList= line the string stays empty; Split then returns one empty entry, which
        ' the loop below skips, so the list ends empty and Result is 0.
        ArrayResult = Folderinistring.Split(","c)
        If ArrayResult.Length = 0 Then
            Result = 14
            Exit Sub
        End If
        SyokoNamelist = New List(Of String)
        ' Empty entries are dropped and the rest are kept without trimming: "A,,B" gives A and B,
        ' while "A, B" gives A and " B".
        For ii = 0 To ArrayResult.Length - 1
            If ArrayResult(ii) <> "" Then
                SyokoNamelist.Add(ArrayResult(ii))
            End If
        Next
        Result = 0
    End Sub

    '2-3.キャビネット名一覧取得処理
    '【処　理】
    Public Sub GetCabinetNamelist(ByVal Syokoname As String, ByRef Result As Integer)
        Dim Cabinetinipath As String

        '２．入力パラメータのチェック
        '　引数のフォルダーが存在するどうかで分岐
        '1）フォルダの存在がない場合
        Result = 0

        '　Result=0なら　該当　所庫NameListをListに格納する。
        CabinetNamelist = New List(Of String)
        ' Code 20 means an empty Syoko name and is checked before any file access;
        ' GetBinderNamelist uses the same code for the same case.
        If Syokoname = "" Then
            Result = 20
            Exit Sub
        End If
        ' For a Syoko named S1 this is Root\S1\Folder.ini, the file that lists that folder's
        ' cabinets.
        Cabinetinipath = Me.LinkFolderPath & "\" & Syokoname & "\Folder.ini"
        If System.IO.File.Exists(Cabinetinipath) = False Then
            Result = 21
            Exit Sub
        End If
        Call Stack_CabinetNamelist(Cabinetinipath, Result)
    End Sub

    '所庫別

    '2-3-2.キャビネット名一覧取得処理
    '【処　理】
    Public Sub Stack_CabinetNamelist(ByVal CabinetiniPath As String, _
                                        ByRef Result As Integer)
        Dim Cabinetinilist As New List(Of String)
        Dim Cabinetnameres() As String
        Dim Cabinetnameres2 As String
        Dim i As Integer
        Dim iii As Integer
        Result = 0

        ' Parsed the same way as the root's list, with codes 22 to 24: the last NameList= line
        ' wins and empty entries are dropped.
        Master.StackDBlist(CabinetiniPath, Cabinetinilist)
        If Cabinetinilist.Count = 0 Then
            Result = 22
            Exit Sub
        End If

        Cabinetnameres2 = ""
        For i = 0 To Cabinetinilist.Count - 1
            If Cabinetinilist(i).StartsWith("NameList=") = True Then
                Cabinetnameres2 = Cabinetinilist(i).Replace("NameList=", "")
                If Cabinetnameres2.Length < 1 Then
                    Result = 23
                    Exit Sub
                End If
            End If
        Next
        Cabinetnameres = Cabinetnameres2.Split(","c)
        If Cabinetnameres.Length = 0 Then
            Result = 24
            Exit Sub
        End If


        ' Assigned only after parsing succeeds; a failure above leaves whatever list the caller
        ' set, which GetCabinetNamelist has just emptied.
        CabinetNamelist = New List(Of String)
        For iii = 0 To Cabinetnameres.Length - 1
            If Cabinetnameres(iii) = "" Then
            Else
                CabinetNamelist.Add(Cabinetnameres(iii))
            End If
        Next
        Result = 0
    End Sub
    
    Public Sub GetBinderNamelist(ByVal Syokoname As String, ByVal CabinetName As String, ByRef Result As Integer)
        Dim Binderinipath As String

        '２．入力パラメータのチェック
        '　引数のフォルダーが存在するどうかで分岐
        '1）フォルダの存在がない場合
        Result = 0
        ' A new list, so a failure below leaves no names from the previous cabinet.
        BinderNamelist = New List(Of String)

        ' Both names are checked before any file access, the Syoko name first, so two empty names
        ' give 20.
        If Syokoname = "" Then
            Result = 20
            Exit Sub
        End If
        If CabinetName = "" Then
            Result = 30
            Exit Sub
        End If
        ' For Syoko S1 and cabinet C1 this is Root\S1\C1\Folder.ini, which lists that cabinet's
        ' binders.
        Binderinipath = Me.LinkFolderPath & "\" & Syokoname & "\" & CabinetName & "\Folder.ini"
        If System.IO.File.Exists(Binderinipath) = False Then
            Result = 31
            Exit Sub
        End If
        Call Stack_BinderNamelist(Binderinipath, Result)
    End Sub

    '2-4.バインダ名一覧取得処理
    '【処　理】
    Public Sub Stack_BinderNamelist(ByVal BinderiniPath As String, _
                                        ByRef Result As Integer)
        Dim Binderfoldinilist As New List(Of String)
        Dim BinderNamearray() As String
        Dim BinderNamename As String
        Dim Binderinistring As String
        Dim i As Integer
        Dim ii As Integer
        Result = 0

        '５．バインダ名一覧の作成
        '　　Folder.iniのNameList=の値のリストより１バインダ取得する。
        '　　１）バインダのFolder.iniを読み込む。
        Master.StackDBlist(BinderiniPath, Binderfoldinilist)
        ' Codes 32 to 34 follow the same checks as the cabinet level.
        If Binderfoldinilist.Count = 0 Then
            Result = 32
            Exit Sub
        End If
        Binderinistring = ""
        For i = 0 To Binderfoldinilist.Count - 1
            If Binderfoldinilist(i).StartsWith("NameList=") = True Then
                Binderinistring = Binderfoldinilist(i).Replace("NameList=", "")
                If Binderinistring.Length < 1 Then
                    Result = 33
                    Exit Sub
                End If
            End If
        Next
        BinderNamearray = Binderinistring.Split(","c)
        If BinderNamearray.Length = 0 Then
            Result = 34
            Exit Sub
        End If
        BinderNamename = ""
        BinderNamelist = New List(Of String)
        ' Unlike the upper levels, double quotes are removed from each name, and an entry that is
        ' empty after that is dropped as well, so a quoted B1 becomes B1 and an entry made only of
        ' quotes is skipped.
        For ii = 0 To BinderNamearray.Length - 1
            If BinderNamearray(ii) <> "" Then
                BinderNamename = BinderNamearray(ii).Replace(Chr(34), "")
                If BinderNamename = "" Then
                Else
                    BinderNamelist.Add(BinderNamename)
                End If
            End If
        Next
        Result = 0
    End Sub

    ''' <summary>
    ''' Loads a binder's ini into Binderinilist and copies the keys it knows into the public fields.
    ''' The names are not checked for empty here; the result is 40 when the ini is missing,
    ''' otherwise the code from Stack_Binderini.
    ''' </summary>
    Public Sub GetBinderinfo(ByVal Syokoname As String, ByVal CabinetName As String, ByVal BinderName As String, _
                             ByRef Result As Integer)
        Dim Binderinipath As String
        Dim i As Integer

        '　　バインダのini-ファイルパスを作成する。
        Result = 0
        ' The ini lies inside the binder folder and carries the binder's name, so binder B1 in
        ' Root\S1\C1 is read from Root\S1\C1\B1\B1.ini.
        Binderinipath = Me.LinkFolderPath & "\" & Syokoname & "\" & CabinetName & "\" & BinderName & "\" & BinderName & ".ini"
        If System.IO.File.Exists(Binderinipath) = False Then
            Result = 40
            Exit Sub
        End If

        ' Binderinilist is passed ByRef, so Stack_Binderini replaces the shared field itself; on
        ' code 50 the field is left as an empty list.
        Call Stack_Binderini(Binderinipath, Binderinilist, Result)
        If Result <> 0 Then
            Exit Sub
        End If

        ' Lines from every section are matched, and a key repeated later overrides the earlier
        ' value. Because each prefix ends with "=", a Keyword10= line is not taken for Keyword1.
        For i = 0 To Binderinilist.Count - 1
            Dim Binderinistring As String
            Binderinistring = Binderinilist(i)
            '　　　管理担当者の1セクションデータを取得する。
            '４．UH21150Rk2クラスの属性に各項目を設定する。
            '　　　ア）担当者
            If Binderinistring.StartsWith("Manager=") = True Then
                Manager = Binderinistring.Replace("Manager=", "")
            End If
            '　　　イ)担当部署
            If Binderinistring.StartsWith("Department=") = True Then
                Department = Binderinistring.Replace("Department=", "")
            End If
            '４．UH21150Rk2クラスの属性に各項目を設定する。
            '　　　ウ）標題
            If Binderinistring.StartsWith("Title=") = True Then
                Title = Binderinistring.Replace("Title=", "")
            End If
            If Binderinistring.StartsWith("Date=") = True Then
                BinderDate = Binderinistring.Replace("Date=", "")
                ' Only the date has its double quotes removed; the other values keep any quotes
                ' they had.
                BinderDate = BinderDate.Replace(Chr(34), "")
            End If
            '４．UH21150Rk2クラスの属性に各項目を設定する。
            '　　　エ)内容表示
            If Binderinistring.StartsWith("ContentDisplay=") = True Then
                ContentDisplay = Binderinistring.Replace("ContentDisplay=", "")
            End If
            If Binderinistring.StartsWith("Direction=") = True Then
                Direction = Binderinistring.Replace("Direction=", "")
            End If
            If Binderinistring.StartsWith("FilePageMode=") = True Then
                FilePageMode = Binderinistring.Replace("FilePageMode=", "")
            End If
            If Binderinistring.StartsWith("MaxUploadPage=") = True Then
                MaxUploadPage = Binderinistring.Replace("MaxUploadPage=", "")
            End If
            If Binderinistring.StartsWith("BackColor=") = True Then
                BackColor = Binderinistring.Replace("BackColor=", "")
            End If
            If Binderinistring.StartsWith("Label=") = True Then
                Label = Binderinistring.Replace("Label=", "")
            End If
            '　　　オ)総ページ数
            If Binderinistring.StartsWith("PageTotal=") = True Then
                PageTotal = Binderinistring.Replace("PageTotal=", "")
            End If
            If Binderinistring.StartsWith("Keyword1=") = True Then
                Keyword1 = Binderinistring.Replace("Keyword1=", "")
            End If
            If Binderinistring.StartsWith("Keyword2=") = True Then
                Keyword2 = Binderinistring.Replace("Keyword2=", "")
            End If
            If Binderinistring.StartsWith("Keyword3=") = True Then
                Keyword3 = Binderinistring.Replace("Keyword3=", "")
            End If
            If Binderinistring.StartsWith("Keyword4=") = True Then
                Keyword4 = Binderinistring.Replace("Keyword4=", "")
            End If
            If Binderinistring.StartsWith("Keyword5=") = True Then
                Keyword5 = Binderinistring.Replace("Keyword5=", "")
            End If
            If Binderinistring.StartsWith("Keyword6=") = True Then
                Keyword6 = Binderinistring.Replace("Keyword6=", "")
            End If
            If Binderinistring.StartsWith("Keyword7=") = True Then
                Keyword7 = Binderinistring.Replace("Keyword7=", "")
            End If
            If Binderinistring.StartsWith("Keyword8=") = True Then
                Keyword8 = Binderinistring.Replace("Keyword8=", "")
            End If

        Next

    End Sub

    ''' <summary>
    ''' Its ByRef parameter has the same name as the Binderinilist field and hides it; GetBinderinfo
    ''' passes the field, so the field is what gets replaced.
    ''' </summary>
    Public Sub Stack_Binderini(ByVal Binderinipath As String, ByRef Binderinilist As List(Of String), _
                                ByRef Result As Integer)

        Result = 0
        ' A fresh list on each call, so lines from the binder read before are never mixed in.
        Binderinilist = New List(Of String)
        Master.StackDBlist(Binderinipath, Binderinilist)
        If Binderinilist.Count = 0 Then
            Result = 50
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Builds one comma-separated record per page from the lines of Binderinilist, as left by the
    ''' last GetBinderinfo. PageInfoList is replaced on each call and Result is always 0.
    ''' </summary>
    Public Sub GetPageInfo(ByVal syokoname As String, ByVal cabinetname As String, _
                           ByVal BinderName As String, ByRef PageInfoList As List(Of String), _
                           ByRef Result As Integer)
        Dim breakflg As Boolean
        Dim sectorstring As String
        Dim listpagearray() As String
        Dim pagestring As String
        Dim pageparameter As String
        Dim ComparePage As String
        Dim ContentFlagP As String
        Dim ContentTypeP As String
        Dim ContentNoPageP As String
        Dim ContentTextP As String
        Dim IndexContentP As String
        Dim IndexTopPosP As String
        Dim IndexHeightP As String
        Dim IndexColor_BlueP As String
        Dim IndexColor_RedP As String
        Dim IndexColor_GreenP As String
        Dim FilePageP As String
        Dim PswPdfP As String
        Dim InsProdFlgP As String
        Dim PageInfoF As String
        Result = 0
        breakflg = False
        sectorstring = ""
        pageparameter = ""
        PageInfoF = ""
        ComparePage = ""
        IndexContentP = ""
        IndexColor_RedP = ""
        IndexColor_GreenP = ""
        IndexColor_BlueP = ""
        IndexHeightP = ""
        IndexTopPosP = ""
        FilePageP = ""
        PswPdfP = ""
        InsProdFlgP = ""
        ContentFlagP = ""
        ContentTypeP = ""
        ContentNoPageP = ""
        ContentTextP = ""
        PageInfoList = New List(Of String)
        ' Once [PageInfo] is seen the flag is never cleared, so any later line starting with Page,
        ' even in a following section, is parsed too.
        For btic = 0 To Binderinilist.Count - 1
            pagestring = Binderinilist(btic)
            If Binderinilist(btic) = "[PageInfo]" Then
                breakflg = True
            End If
            If breakflg = True AndAlso pagestring.StartsWith("Page") = True Then
                ' Only the text between the first and second "=" is used as the value, so a value
                ' holding "=" is cut there; a line with no "=" is skipped.
                listpagearray = Binderinilist(btic).Split("="c)
                If listpagearray.Length > 1 Then
                    ' A Flag line is a key that contains "Flag" but not "ContentFlag". For
                    ' example, "Page3Flag=1" sets ComparePage to "Page3" and pageparameter to
                    ' "1". Only keys with the prefix "Page3" are collected after that.
                    If listpagearray(0).Length = listpagearray(0).Replace("ContentFlag", "").Length AndAlso _
                       listpagearray(0).Length <> listpagearray(0).Replace("Flag", "").Length Then
                        sectorstring = listpagearray(0).Replace("Flag", "")
                        ComparePage = sectorstring
                        pageparameter = listpagearray(1)
                    End If
                    ' A record is appended when the page name differs from the last one seen. That
                    ' happens on the Flag line that opens each page, and the fields collected for the
                    ' page before it are cleared.
                    If PageInfoF <> ComparePage Then
                        ' A page whose Flag line comes again after another page gets a second
                        ' record instead of updating its first one.
                        PageInfoList.Add(ComparePage)
                        PageInfoF = ComparePage
                        IndexContentP = ""
                        IndexColor_RedP = ""
                        IndexColor_GreenP = ""
                        IndexColor_BlueP = ""
                        IndexHeightP = ""
                        IndexTopPosP = ""
                        FilePageP = ""
                        PswPdfP = ""
                        InsProdFlgP = ""
                        ContentFlagP = ""
                        ContentTypeP = ""
                        ContentNoPageP = ""
                        ContentTextP = ""
                    End If
                    ' Each field key is matched by removing its tag and comparing what is left
                    ' with ComparePage: Page3ContentText becomes Page3 and is kept only while
                    ' Page3 is current. Lines before the first Flag line leave ComparePage empty
                    ' and are dropped.
                    If listpagearray(0).Length <> listpagearray(0).Replace("IndexContent", "").Length Then
                        sectorstring = listpagearray(0).Replace("IndexContent", "")
                        If ComparePage = sectorstring Then
                            IndexContentP = listpagearray(1).Replace(Chr(34), "")
                        End If
                    End If
                    If listpagearray(0).Length <> listpagearray(0).Replace("IndexColor_Red", "").Length Then
                        sectorstring = listpagearray(0).Replace("IndexColor_Red", "")
                        If ComparePage = sectorstring Then
                            IndexColor_RedP = listpagearray(1)
                        End If
                    End If
                    If listpagearray(0).Length <> listpagearray(0).Replace("IndexColor_Green", "").Length Then
                        sectorstring = listpagearray(0).Replace("IndexColor_Green", "")
                        If ComparePage = sectorstring Then
                            IndexColor_GreenP = listpagearray(1)
                        End If
                    End If
                    If listpagearray(0).Length <> listpagearray(0).Replace("IndexColor_Blue", "").Length Then
                        sectorstring = listpagearray(0).Replace("IndexColor_Blue", "")
                        If ComparePage = sectorstring Then
                            IndexColor_BlueP = listpagearray(1)
                        End If
                    End If
                    If listpagearray(0).Length <> listpagearray(0).Replace("IndexHeight", "").Length Then
                        sectorstring = listpagearray(0).Replace("IndexHeight", "")
                        If ComparePage = sectorstring Then
                            IndexHeightP = listpagearray(1)
                        End If
                    End If
                    If listpagearray(0).Length <> listpagearray(0).Replace("IndexTopPos", "").Length Then
                        sectorstring = listpagearray(0).Replace("IndexTopPos", "")
                        If ComparePage = sectorstring Then
                            IndexTopPosP = listpagearray(1)
                        End If
                    End If
                    If listpagearray(0).Length <> listpagearray(0).Replace("FilePageID", "").Length Then
                        sectorstring = listpagearray(0).Replace("FilePageID", "")
                        If ComparePage = sectorstring Then
                            FilePageP = listpagearray(1)
                        End If
                    End If
                    If listpagearray(0).Length <> listpagearray(0).Replace("PswPdf", "").Length Then
                        sectorstring = listpagearray(0).Replace("PswPdf", "")
                        If ComparePage = sectorstring Then
                            PswPdfP = listpagearray(1)
                        End If
                    End If
                    If listpagearray(0).Length <> listpagearray(0).Replace("InsProdFlg", "").Length Then
                        sectorstring = listpagearray(0).Replace("InsProdFlg", "")
                        If ComparePage = sectorstring Then
                            InsProdFlgP = listpagearray(1)
                        End If
                    End If
                    If listpagearray(0).Length <> listpagearray(0).Replace("ContentFlag", "").Length Then
                        sectorstring = listpagearray(0).Replace("ContentFlag", "")
                        If ComparePage = sectorstring Then
                            ContentFlagP = listpagearray(1)
                        End If
                    End If
                    If listpagearray(0).Length <> listpagearray(0).Replace("ContentType", "").Length Then
                        sectorstring = listpagearray(0).Replace("ContentType", "")
                        If ComparePage = sectorstring Then
                            ContentTypeP = listpagearray(1)
                        End If
                    End If
                    If listpagearray(0).Length <> listpagearray(0).Replace("ContentNoPage", "").Length Then
                        sectorstring = listpagearray(0).Replace("ContentNoPage", "")
                        If ComparePage = sectorstring Then
                            ContentNoPageP = listpagearray(1)
                        End If
                    End If
                    ' Quotes are removed from ContentText but commas are kept, so a comma inside
                    ' it adds fields beyond the nine.
                    If listpagearray(0).Length <> listpagearray(0).Replace("ContentText", "").Length Then
                        sectorstring = listpagearray(0).Replace("ContentText", "")
                        If ComparePage = sectorstring Then
                            ContentTextP = listpagearray(1).Replace(Chr(34), "")
                        End If
                    End If

                    ' The page's record is rewritten with each of its lines, so it carries its own
                    ' fields. Record layout: name, Flag, FilePageID, PswPdf, InsProdFlg, ContentFlag,
                    ' ContentType, ContentNoPage, ContentText, making nine comma-separated fields.
                    If PageInfoList.Count > 0 Then
                        ' Fields not seen yet appear empty: Page3Flag=1, Page3FilePageID=7 and
                        ' Page3ContentText="abc" give Page3,1,7,,,,,,abc.
                        PageInfoList(PageInfoList.Count - 1) = ComparePage & "," _
                                  & pageparameter & "," _
                                  & FilePageP & "," _
                                  & PswPdfP & "," _
                                  & InsProdFlgP & "," _
                                  & ContentFlagP & "," _
                                  & ContentTypeP & "," _
                                  & ContentNoPageP & "," _
                                  & ContentTextP
                    End If

                End If

            End If
        Next

    End Sub
    ''' <summary>
    ''' Reads the Binderinilist field loaded by the last GetBinderinfo, like GetPageInfo.
    ''' AnnotationCount is reset to 0 on every call.
    ''' </summary>
    Public Sub GetEditInfo(ByVal syokoname As String, ByVal cabinetname As String, _
                           ByVal BinderName As String, ByRef PageInfoList As List(Of String), _
                           ByRef Result As Integer)
        Dim breakflg As Boolean
        Dim Annotationstring As String
        Result = 0
        breakflg = False
        AnnotationCount = 0
        ' Counts each line at or after [EditInfo] whose text contains TextContent anywhere; the
        ' section does not end at the next header, so lines in later sections are counted too.
        For btic = 0 To Binderinilist.Count - 1
            Annotationstring = Binderinilist(btic)
            If Binderinilist(btic) = "[EditInfo]" Then
                breakflg = True
            End If
            If breakflg = True AndAlso _
                                Annotationstring.Length <> Annotationstring.Replace("TextContent", "").Length Then
                AnnotationCount += 1
            End If
        Next

    End Sub
End Class
