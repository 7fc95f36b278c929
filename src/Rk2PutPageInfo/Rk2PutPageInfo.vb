' Turns the [PageInfo] section of a binder ini file into two CSV files, one with index pages and
' one with contents pages. PutPageInfo loads the ini lines into Binderinilist and scans them for
' page flag lines. For each page found, StackIndexPage or StackContentsPage fills the shared Page*
' fields, and Stack_IndexInfolist or Stack_ContentsInfolist then turns those fields into one
' comma-joined record. Once the scan ends, Put_IndexInfo drops repeated index records and writes
' its list, and Put_ContentsInfo writes the contents list unchanged. The lists are created only in
' PutPageInfo, so the other methods depend on it having run first.
Imports PutMasterlist
Imports StackMasterlist

Public Class Rk2PutPageInfo
    ''' <summary>
    ''' Master reads the ini lines into Binderinilist in PutPageInfo, and PutMasterlist writes both
    ''' CSV lists out in Put_IndexInfo and Put_ContentsInfo.
    ''' </summary>
    Public Master As New StackMasterlist.StackMasterlist
    Public PutMasterlist As New PutMasterlist.PutMasterlist


    Dim copyright$ = "copyright Example Works"
    ''' <summary>
    ''' Holds the ini lines; Stack_PageInfo edits entries in place, so later readers see flag lines
    ''' with the trailing comment and the spaces removed.
    ''' </summary>
    Dim Binderinilist As List(Of String)
    Dim IndexInfolist As List(Of String)
    Dim ContentsInfolist As List(Of String)
    ''' <summary>
    ''' The Page* fields hold the values of the page being read: a Stack*Page method writes them and
    ''' the matching Stack_*Infolist reads them, so those two calls must run in that order for each
    ''' page.
    ''' </summary>
    Dim PageCounttext$
    Dim PageFlag$
    Dim PageIndexContent$
    Dim PageIndexColor_Red$
    Dim PageIndexColor_Green$
    Dim PageIndexColor_Blue$
    Dim PageIndexHeight$
    Dim PageIndexTopPos$
    Dim PageFilePageID$
    Dim PagePswPdf$
    Dim PageInsProdFlg$
    Dim PageContentFlag$
    Dim PageContentType$
    Dim PageContentNoPage$
    Dim PageContentText$

    ''' <summary>
    ''' This is the only place that creates the three lists, so it must run before any other method
    ''' of the class.
    ''' </summary>
    Public Sub PutPageInfo(System_Data_Folder, バインダ識別名称, BinderiniPath)

        Binderinilist = New List(Of String)
        Master.StackDBlist(BinderiniPath, Binderinilist)

        IndexInfolist = New List(Of String)
        ContentsInfolist = New List(Of String)


        ' Each line that is exactly "[PageInfo]" starts a separate scan, so a second header would
        ' stack its pages again.
        For i As Integer = 0 To Binderinilist.Count - 1
            Select Case Binderinilist(i)
                Case "[PageInfo]"
                    Stack_PageInfo(i)
            End Select
        Next i

        ' Both writes come after every header has been scanned, so each CSV holds the records of
        ' all pages.
        Put_IndexInfo(System_Data_Folder, バインダ識別名称)
        Put_ContentsInfo(System_Data_Folder, バインダ識別名称)


    End Sub

    Public Sub Stack_PageInfo(iPos)

        Dim iBaseCount% = iPos + 1

        ' The scan runs to the end of the list rather than stopping at the next section header, so
        ' Page lines in later sections are read as well.
        For i As Integer = iBaseCount To Binderinilist.Count - 1

            If Binderinilist(i).StartsWith("Page") = True Then

                ' i2 tries each page number from 1 up to the line count until the line matches
                ' "Page{i2}Flag=…"; lines holding other keys never match, and the loop simply runs
                ' out.
                For i2 As Integer = 1 To Binderinilist.Count

                    ' Values are cleared on every try so a record never carries a value left over
                    ' from an earlier page; the index layout fields are not among those cleared.
                    PageCounttext = ""
                    PageFlag = ""
                    PageFilePageID = ""
                    PagePswPdf = ""
                    PageInsProdFlg = ""
                    PageContentFlag = ""
                    PageContentType = ""
                    PageContentNoPage = ""
                    PageContentText = ""

                    ' Removes the known trailing ini comment, so "Page3Flag=2  ;0---Image,
                    ' 1---Hollow, 2---Index, 3---Ledger" becomes "Page3Flag=2".
                    If Binderinilist(i).Length <> Binderinilist(i).Replace("  ;0---Image, 1---Hollow, 2---Index, 3---Ledger", "").Length Then
                        Binderinilist(i) = Binderinilist(i).Replace("  ;0---Image, 1---Hollow, 2---Index, 3---Ledger", "")
                    End If
                    If Binderinilist(i).Length <> Binderinilist(i).Replace("   ;0---Image, 1---Hollow, 2---Index, 3---content", "").Length Then
                        Binderinilist(i) = Binderinilist(i).Replace("   ;0---Image, 1---Hollow, 2---Index, 3---content", "")
                    End If
                    ' Half-width and full-width spaces are stripped only when the key is written
                    ' exactly, so "Page3Flag= 2" becomes "Page3Flag=2", while "Page3Flag = 2" is
                    ' left as it is and never matches.
                    If Binderinilist(i).StartsWith("Page" & i2 & "Flag=") = True Then
                        Binderinilist(i) = Binderinilist(i).Replace(" ", "")
                        Binderinilist(i) = Binderinilist(i).Replace("　", "")
                    End If

                    ' Flag 0 yields a contents record and flag 2 an index record; flag 1 and any
                    ' other value yield none.
                    If Binderinilist(i) = "Page" & i2 & "Flag=0" Then
                        StackContentsPage(i2, i)
                        Stack_ContentsInfolist()

                        Exit For

                    ElseIf Binderinilist(i) = "Page" & i2 & "Flag=1" Then
                        Exit For
                    ElseIf Binderinilist(i) = "Page" & i2 & "Flag=2" Then

                        StackIndexPage(i2, i)
                        Stack_IndexInfolist()

                        Exit For
                    End If

                Next i2

            End If
        Next i

    End Sub

    ''' <summary>
    ''' Reads the keys of one page, starting at its flag line and going forward until the first line
    ''' that does not start with "Page{n}". Keys that appear before the flag line are not read.
    ''' </summary>
    Public Sub StackIndexPage(Pagecount, i)

        For i2 As Integer = i To 9999

            If i2 > Binderinilist.Count - 1 Then
                Exit Sub
            End If

            ' "Page1" also accepts "Page10…" lines, so the walk continues through them, but the
            ' full-key tests below keep their values out of page 1.
            If Binderinilist(i2).StartsWith("Page" & Pagecount) = False Then
                Exit Sub
            End If

            PageCounttext = "Page" & Pagecount.ToString

            If Binderinilist(i2).StartsWith("Page" & Pagecount & "Flag=") = True Then
                PageFlag = Binderinilist(i2).Replace("Page" & Pagecount & "Flag=", "")
            End If


            If Binderinilist(i2).StartsWith("Page" & Pagecount & "IndexContent=") = True Then

                PageIndexContent = Binderinilist(i2).Replace("Page" & Pagecount & "IndexContent=", "")
                ' Double quotes are removed so the value can go into a CSV field without them.
                PageIndexContent = PageIndexContent.Replace("""", "")

            End If

            If Binderinilist(i2).StartsWith("Page" & Pagecount & "IndexColor_Red=") = True Then
                PageIndexColor_Red = Binderinilist(i2).Replace("Page" & Pagecount & "IndexColor_Red=", "")
            End If

            If Binderinilist(i2).StartsWith("Page" & Pagecount & "IndexColor_Green=") = True Then
                PageIndexColor_Green = Binderinilist(i2).Replace("Page" & Pagecount & "IndexColor_Green=", "")
            End If

            If Binderinilist(i2).StartsWith("Page" & Pagecount & "IndexColor_Blue=") = True Then
                PageIndexColor_Blue = Binderinilist(i2).Replace("Page" & Pagecount & "IndexColor_Blue=", "")
            End If

            If Binderinilist(i2).StartsWith("Page" & Pagecount & "IndexHeight=") = True Then
                PageIndexHeight = Binderinilist(i2).Replace("Page" & Pagecount & "IndexHeight=", "")
            End If

            If Binderinilist(i2).StartsWith("Page" & Pagecount & "IndexTopPos=") = True Then
                PageIndexTopPos = Binderinilist(i2).Replace("Page" & Pagecount & "IndexTopPos=", "")
            End If

            If Binderinilist(i2).StartsWith("Page" & Pagecount & "ContentFlag=") = True Then
                PageContentFlag = Binderinilist(i2).Replace("Page" & Pagecount & "ContentFlag=", "")
            End If

            If Binderinilist(i2).StartsWith("Page" & Pagecount & "ContentType=") = True Then
                PageContentType = Binderinilist(i2).Replace("Page" & Pagecount & "ContentType=", "")
            End If
            If Binderinilist(i2).StartsWith("Page" & Pagecount & "ContentNoPage=") = True Then
                PageContentNoPage = Binderinilist(i2).Replace("Page" & Pagecount & "ContentNoPage=", "")
            End If

            'Page1ContentText=
            If Binderinilist(i2).StartsWith("Page" & Pagecount & "ContentText=") = True Then

                PageContentText = Binderinilist(i2).Replace("Page" & Pagecount & "ContentText=", "")
                PageContentText = PageContentText.Replace("""", "")

            End If
        Next i2

    End Sub

    ''' <summary>
    ''' Works like StackIndexPage, but reads the file, password and product keys that a contents
    ''' record needs instead of the index layout keys.
    ''' </summary>
    Public Sub StackContentsPage(Pagecount, i)

        For i2 As Integer = i To 9999

            If i2 > Binderinilist.Count - 1 Then
                Exit Sub
            End If

            If Binderinilist(i2).StartsWith("Page" & Pagecount) = False Then
                Exit Sub
            End If

            PageCounttext = "Page" & Pagecount.ToString

            If Binderinilist(i2).StartsWith("Page" & Pagecount & "Flag=") = True Then
                PageFlag = Binderinilist(i2).Replace("Page" & Pagecount & "Flag=", "")
            End If

            If Binderinilist(i2).StartsWith("Page" & Pagecount & "FilePageID=") = True Then
                PageFilePageID = Binderinilist(i2).Replace("Page" & Pagecount & "FilePageID=", "")
            End If
            If Binderinilist(i2).StartsWith("Page" & Pagecount & "PswPdf=") = True Then
                PagePswPdf = Binderinilist(i2).Replace("Page" & Pagecount & "PswPdf=", "")
            End If

            If Binderinilist(i2).StartsWith("Page" & Pagecount & "InsProdFlg=") = True Then

                PageInsProdFlg = Binderinilist(i2).Replace("Page" & Pagecount & "InsProdFlg=", "")
                ' Commas are removed so the value cannot split into extra CSV columns.
                PageInsProdFlg = PageInsProdFlg.Replace(",", "")
                PageInsProdFlg = PageInsProdFlg.Replace("""", "")

            End If

            If Binderinilist(i2).StartsWith("Page" & Pagecount & "ContentFlag=") = True Then
                PageContentFlag = Binderinilist(i2).Replace("Page" & Pagecount & "ContentFlag=", "")
            End If

            If Binderinilist(i2).StartsWith("Page" & Pagecount & "ContentType=") = True Then
                PageContentType = Binderinilist(i2).Replace("Page" & Pagecount & "ContentType=", "")
            End If
            If Binderinilist(i2).StartsWith("Page" & Pagecount & "ContentNoPage=") = True Then
                PageContentNoPage = Binderinilist(i2).Replace("Page" & Pagecount & "ContentNoPage=", "")
            End If
            If Binderinilist(i2).StartsWith("Page" & Pagecount & "ContentText=") = True Then
                PageContentText = Binderinilist(i2).Replace("Page" & Pagecount & "ContentText=", "")
            End If
        Next i2

    End Sub

    Public Sub Stack_IndexInfolist()

        ' Builds twelve fields: page name, flag, index text, RGB color, height, top position and
        ' the four content fields. Put_IndexInfo relies on this order.
        Dim ContentsInfo$ =
            PageCounttext & "," &
            PageFlag & "," &
            PageIndexContent & "," &
            PageIndexColor_Red & "," &
            PageIndexColor_Green & "," &
            PageIndexColor_Blue & "," &
            PageIndexHeight & "," &
            PageIndexTopPos & "," &
            PageContentFlag & "," &
            PageContentType & "," &
            PageContentNoPage & "," &
            PageContentText

        IndexInfolist.Add(ContentsInfo)

    End Sub

    Public Sub Stack_ContentsInfolist()

        ' Builds nine fields: page name, flag, file page ID, PDF password, product flag and the
        ' four content fields.
        Dim ContentsInfo$ =
            PageCounttext & "," &
            PageFlag & "," &
            PageFilePageID & "," &
            PagePswPdf & "," &
            PageInsProdFlg & "," &
            PageContentFlag & "," &
            PageContentType & "," &
            PageContentNoPage & "," &
            PageContentText

        ContentsInfolist.Add(ContentsInfo)

    End Sub

    ''' <summary>
    ''' Keeps an index record only when fields 1–11 differ from those of the last record kept, then
    ''' writes the kept records to the IndexInfo folder.
    ''' </summary>
    Public Sub Put_IndexInfo(System_Data_Folder As String, バインダ識別名称 As String)

        Dim 前レコード$ = ""

        Dim IndexInfo As New List(Of String)

        For i As Integer = 0 To IndexInfolist.Count - 1


            Dim s$ = IndexInfolist(i)
            Dim ss As String() = s.Split(",")

            ' Field 0, the page name, is left out of the key, so Page3 and Page4 with identical
            ' values give the same key. Splitting always yields at least twelve pieces, because
            ' the record joins twelve values with eleven commas.
            Dim ThisRecords$ = ss(1) & ss(2) & ss(3) & ss(4) & ss(5) & ss(6) & ss(7) & ss(8) & ss(9) & ss(10) & ss(11)

            ' Only adjacent repeats are dropped: the sequence A, A, B, A keeps A, B, A.
            If ThisRecords <> 前レコード Then

                IndexInfo.Add(IndexInfolist(i))
                前レコード = ThisRecords

            End If

        Next i

        IndexInfolist = IndexInfo

        ' Every "Data" in the path is replaced, so "C:\App\Data" becomes "C:\App\IndexInfo"; a
        ' folder name such as "DataRoot" earlier in the path changes too.
        Dim InfoFolder$ = System_Data_Folder.Replace("Data", "IndexInfo")

        If System.IO.Directory.Exists(InfoFolder) = False Then
            System.IO.Directory.CreateDirectory(InfoFolder)
        End If

        Dim InfoPath$ = InfoFolder & "\" & バインダ識別名称 & "_インデックス情報.csv"
        PutMasterlist.PutDBlist(InfoPath, IndexInfolist)

    End Sub

    ''' <summary>
    ''' Contents records are written in scan order with no duplicate check, into a folder derived
    ''' from the data folder in the same way.
    ''' </summary>
    Public Sub Put_ContentsInfo(System_Data_Folder As String, バインダ識別名称 As String)

        Dim InfoFolder$ = System_Data_Folder.Replace("Data", "ContentsInfo")

        If System.IO.Directory.Exists(InfoFolder) = False Then
            System.IO.Directory.CreateDirectory(InfoFolder)
        End If

        Dim InfoPath$ = InfoFolder & "\" & バインダ識別名称 & "_目次情報.csv"
        PutMasterlist.PutDBlist(InfoPath, ContentsInfolist)

    End Sub

End Class
