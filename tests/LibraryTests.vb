''' <summary>
''' The library calls that the program's buttons do not reach, and the rules of the parts that
''' the program rests on, called as their callers call them.
''' </summary>
Public Class Rk2GetRaku2InfoTests

    <Fact>
    Public Sub GetPageInfo_GivesOneRecordAPage_WithItsOwnFields()
        NewRunFolder()
        WriteIni("C:/L/Folder.ini", "[Folder]", "NameList=S")
        ' The test calls GetSyokoNamelist, then GetBinderinfo, then GetPageInfo on one tree with
        ' one area, one cabinet and one binder, in the same order the program's callers use.
        WriteIni("C:/L/S/C/B/B.ini", "[BinderInfo]", "Title=""T""", "", "[PageInfo]",
                 "Page1Flag=0", "Page1FilePageID=11", "Page2Flag=2", "Page2ContentText=""x""")
        Dim info As New Global.Rk2GetRaku2Info.Rk2GetRaku2Info
        Dim result As Integer, pages As List(Of String) = Nothing
        info.GetSyokoNamelist("C:\L", result)
        info.GetBinderinfo("S", "C", "B", result)
        info.GetPageInfo("S", "C", "B", pages, result)
        Assert.Equal({"Page1,0,11,,,,,,", "Page2,2,,,,,,,x"}, pages)
    End Sub

    <Fact>
    Public Sub ResultCodes_ForMissingFolderOrIni_AndEmptyNameList()
        ' Each step adds one more piece of the tree before calling again, so every result code
        ' belongs to exactly one missing piece.
        NewRunFolder()
        Dim info As New Global.Rk2GetRaku2Info.Rk2GetRaku2Info
        Dim result As Integer
        info.GetSyokoNamelist("C:\L", result)
        Assert.Equal(10, result)
        Directory.CreateDirectory("C:/L")
        info.GetSyokoNamelist("C:\L", result)
        Assert.Equal(11, result)
        WriteIni("C:/L/Folder.ini", "[Folder]", "NameList=")
        info.GetSyokoNamelist("C:\L", result)
        Assert.Equal(13, result)
        WriteIni("C:/L/Folder.ini", "[Folder]", "NameList=S,,T")
        info.GetSyokoNamelist("C:\L", result)
        ' NameList "S,,T" gives {"S", "T"}, so an empty entry between two commas is dropped from
        ' SyokoNamelist.
        Assert.Equal({"S", "T"}, info.SyokoNamelist)
        info.GetCabinetNamelist("S", result)
        ' These are the cabinet-level codes for area S: 21 while S has no Folder.ini, and 23 once
        ' its NameList is empty.
        Assert.Equal(21, result)
        WriteIni("C:/L/S/Folder.ini", "[Folder]", "NameList=")
        info.GetCabinetNamelist("S", result)
        Assert.Equal(23, result)
        info.GetBinderinfo("S", "C", "B", result)
        ' GetBinderinfo gives 40 because S\C\B\B.ini does not exist.
        Assert.Equal(40, result)
    End Sub

End Class

Public Class Rk2GetPosTests

    <Fact>
    Public Sub GetPos_GivesPositions_AndGetBinderName_TheBinderFolder()
        NewRunFolder()
        ' S is second in "S0,S" and C is second in "C0,C", so both positions are 2; area and
        ' cabinet positions count from 1 in NameList.
        WriteIni("C:/L/Folder.ini", "[Folder]", "NameList=S0,S")
        WriteIni("C:/L/S/Folder.ini", "[Folder]", "NameList=C0,C")
        ' B is second in NameList "A,B", so its position is the second PosList entry, 1, and not
        ' its own place in the list.
        WriteIni("C:/L/S/C/Folder.ini", "[Folder]", "NameList=A,B", "PosList=3,1")
        Dim p As New Global.Rk2GetPos.Rk2GetPos
        Dim s, c, b, result As Integer
        p.GetPos("C:\L", "S", "C", "B", s, c, b, result)
        Assert.Equal({2, 2, 1, 0}, {s, c, b, result})

        ' Rk2GetBinderName reads this csv from the given folder and matches area, cabinet, Title1
        ' and Title2 against the first four fields. The row with an empty Title2 does not match
        ' "T2", so the name comes from the fifth field of the second row, B02.
        WriteIni("C:/D/バインダ情報ファイル.csv", "S,C,T1,,B01", "S,C,T1,T2,B02")
        Dim name As String = Nothing
        p.Rk2GetBinderName("C:\D", "S", "C", "T1", "T2", name)
        Assert.Equal("B02", name)
    End Sub

    <Fact>
    Public Sub GetPos_ResultCodes_ForMissingRootOrIni_AndNoNames()
        NewRunFolder()
        Dim p As New Global.Rk2GetPos.Rk2GetPos
        Dim s, c, b, result As Integer
        p.GetPos("C:\L", "S", "C", "B", s, c, b, result)
        ' The root is missing, so the result is 10; a root without Folder.ini gives 11.
        Assert.Equal(10, result)
        Directory.CreateDirectory("C:/L")
        p.GetPos("C:\L", "S", "C", "B", s, c, b, result)
        Assert.Equal(11, result)
        ' Here Folder.ini has no NameList key at all. This gives 15, which differs from the 13
        ' that GetSyokoNamelist gives for an empty NameList.
        WriteIni("C:/L/Folder.ini", "[Folder]")
        p.GetPos("C:\L", "S", "C", "B", s, c, b, result)
        Assert.Equal(15, result)
        WriteIni("C:/L/Folder.ini", "[Folder]", "NameList=S")
        WriteIni("C:/L/S/Folder.ini", "[Folder]", "NameList=C")
        p.GetPos("C:\L", "S", "C", "B", s, c, b, result)
        ' Area and cabinet are both found at position 1, but the cabinet has no Folder.ini. So b
        ' stays 0 and the result is 31.
        Assert.Equal({1, 1, 0, 31}, {s, c, b, result})
    End Sub

End Class

Public Class SettingsIniTests

    <Fact>
    Public Sub Systemcommon_DropsTheQuotesAroundFolders_AndSystemctlini_AroundEveryValue()
        NewRunFolder()
        WriteIni("C:/I/RkSystemCommon.ini", "[RkSystemCommon_Input]", "SysteminiFolder=""C:\I""", "SystemDataFolder=""C:\Data""", "LicenseInfo=""k""")
        ' LinkFolder appears twice; the later value, C:\b, is the one read.
        WriteIni("C:/I/RkSystemCtl.ini", "[RkSystemCtl_Input]", "Raku2Model=""PS""", "LinkFolder=""C:\a""", "LinkFolder=""C:\b""")
        Dim common As New Rk2Systemcommon.Rk2Systemcommon
        common.RkSystemCommon("C:\I")
        ' RkSystemCommon removes the quotes around the two folder values but keeps them on
        ' LicenseInfo, which comes back as "k" with its quotes.
        Assert.Equal({"C:\I", "C:\Data", """k"""}, {common.Rk2ini, common.Rk2Data, common.Rk2license})
        Dim ctl As New Rk2Systemctlini.Rk2Systemctlini
        Dim titles As List(Of String) = AnsweredMessages(
            Sub()
                ' RkSystemCtl.ini is held open by a read-sharing stream while GetSystemctlini
                ' reads it. The empty title list shows that the read still succeeds without any
                ' message box.
                Using reader As New FileStream("C:/I/RkSystemCtl.ini", FileMode.Open, FileAccess.Read, FileShare.Read)
                    ctl.GetSystemctlini("C:\I")
                End Using
            End Sub)
        Assert.Equal({"PS", "C:\b"}, {ctl.Raku2Model, ctl.LinkFolder})
        Assert.Empty(titles)
    End Sub

    <Fact>
    Public Sub LinkFolder_PS_IsTheOneWhoseShowStateIs1()
        NewRunFolder()
        ' commoninfo.ini is written under the folder this variable names, and getlinkfolder reads
        ' it from there for model PS.
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", "C:\AppData")
        WriteIni("C:/AppData/PFU/Raku2Personal/commoninfo.ini", "LinkFolder1=/a", "ShowState1=0", "LinkFolder2=/b", "ShowState2=1")
        Dim g As New Rk2getrk2linkfolder.Rk2getrk2linkfolder
        Dim list As List(Of String) = Nothing, result As Integer = -1
        g.getlinkfolder("PS", list, result)
        ' The variable is cleared before the asserts, so a failing assert cannot leave it set for
        ' later tests.
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Nothing)
        ' Only LinkFolder2 is listed, because its ShowState2 is 1 and ShowState1 is 0.
        Assert.Equal({"/b"}, list)
        Assert.Equal(0, result)
    End Sub

    <Fact>
    Public Sub LinkFolder_CS_WithoutTheLibraryIni_Is10()
        NewRunFolder()
        Dim g As New Rk2getrk2linkfolder.Rk2getrk2linkfolder
        Dim list As List(Of String) = Nothing, result As Integer
        g.getlinkfolder("CS", list, result)
        ' For CS without the library ini, the list comes back empty rather than Nothing, and the
        ' result is 10.
        Assert.Empty(list)
        Assert.Equal(10, result)
    End Sub

End Class

Public Class ReportPartsTests

    <Fact>
    Public Sub PutPageInfo_SkipsHollowPages_AndDropsARepeatedIndexRow()
        NewRunFolder()
        ' Pages 1 and 2 repeat the index "A", so only Page1's row is kept. Page3, with Flag 1 and
        ' no fields, gives no row in either file. Page4's " 0" still counts as flag 0 despite its
        ' leading space.
        WriteIni("C:/L/B.ini", "[PageInfo]", "Page1Flag=2", "Page1IndexContent=""A""", "Page2Flag=2", "Page2IndexContent=""A""",
                 "Page3Flag=1", "Page4Flag= 0", "Page4FilePageID=4")
        Directory.CreateDirectory("C:/R/Data")
        Dim p As New Rk2PutPageInfo.Rk2PutPageInfo
        ' Output goes to IndexInfo and ContentsInfo beside the given Data folder, in files named
        ' with the K prefix.
        p.PutPageInfo("C:\R\Data", "K", "C:\L\B.ini")
        Assert.Equal({"Page1,2,A,,,,,,,,,"}, ReadCsv("C:/R/IndexInfo/K_インデックス情報.csv"))
        Assert.Equal({"Page4,0,4,,,,,,"}, ReadCsv("C:/R/ContentsInfo/K_目次情報.csv"))
    End Sub

    <Fact>
    Public Sub AllBinderTable_ModelPS_KeepsBackslashes_AndSplitsTheTitleOnlyAtTheMarkPair()
        NewRunFolder()
        LaySettings("PS")
        WriteIni("C:/Raku2Link/Folder.ini", "[Folder]", "NameList=S")
        WriteIni("C:/Raku2Link/S/Folder.ini", "[Folder]", "NameList=C")
        WriteIni("C:/Raku2Link/S/C/Folder.ini", "[Folder]", "NameList=B0,B1,B2")
        ' A title with Chr(24) then Chr(25) splits into Title1 "A" and Title2 "B". The B2 title
        ' has Chr(24) alone, so it stays inside Title1 and Title2 is empty.
        WriteIni("C:/Raku2Link/S/C/B1/B1.ini", "[BinderInfo]", "Title=""A" & Chr(24) & Chr(25) & "B""")
        WriteIni("C:/Raku2Link/S/C/B2/B2.ini", "[BinderInfo]", "Title=""A" & Chr(24) & "B""")
        Dim t As New Rk2PutAllBinderInfo.Rk2PutAllBinderInfo
        Dim result As Integer
        t.Rk2PutAllBinderTable(RkSysComPath, "C:\Raku2Link", result)
        Assert.Equal(0, result)
        Dim rows As String() = ReadCsv(DataFolder & "バインダ情報ファイル.csv")
        ' B0 has no ini, so the first row belongs to B1. Under model PS its field 15 path keeps
        ' backslashes.
        Assert.Equal({"A", "B", "\S\C\B1\B1.pdf"}, {rows(0).Split(","c)(2), rows(0).Split(","c)(3), rows(0).Split(","c)(15)})
        Assert.Equal({"A" & Chr(24) & "B", ""}, {rows(1).Split(","c)(2), rows(1).Split(","c)(3)})

        ' The cabinet Folder.ini now has a PosList but no NameList, which gives 51 and a message
        ' box with that title.
        WriteIni("C:/Raku2Link/S/C/Folder.ini", "[Folder]", "PosList=1")
        Dim titles As List(Of String) = AnsweredMessages(Sub() t.Rk2PutAllBinderTable(RkSysComPath, "C:\Raku2Link", result))
        Assert.Equal(51, result)
        Assert.Equal({"Rk2CrtAllBinderTable Get_Binder_ini"}, titles)
    End Sub

    <Fact>
    Public Sub BinderInfoTable_FromSortedRows_GivesEachAreaItsCabinets_AndEachCabinetItsTitles()
        Dim t As New Rk2PutAllBinderInfo.Rk2PutAllBinderInfo
        ' clear_BinderInfoTable runs first, so the tables hold only these rows.
        t.clear_BinderInfoTable()
        ' Rows come in sorted by area, then cabinet. A new area restarts the cabinet index at 0
        ' (C3 at (1,0)), and a new cabinet restarts the title index (T3 at (0,1,0)).
        t.Stack_BinderInfoTable(New List(Of String) From {"S1,C1,T1", "S1,C1,T2", "S1,C2,T3", "S2,C3,T4"})
        Assert.Equal({"S1", "S2"}, {t.SyokoName_TBL(0), t.SyokoName_TBL(1)})
        Assert.Equal({"C1", "C2", "C3"}, {t.CabinetName_TBL(0, 0), t.CabinetName_TBL(0, 1), t.CabinetName_TBL(1, 0)})
        Assert.Equal({"T1", "T2", "T3", "T4"},
                     {t.BinderTitle_TBL(0, 0, 0), t.BinderTitle_TBL(0, 0, 1), t.BinderTitle_TBL(0, 1, 0), t.BinderTitle_TBL(1, 0, 0)})
    End Sub

    <Theory>
    <InlineData("総務部", "Nothing")>
    <InlineData("a/b c", "/")>
    Public Sub CheckStr_GivesNothingOrTheFirstRejectedCharacter(text As String, expected As String)
        Dim chkstr As String = ""
        Dim k As New Rk2KinsokuStr.Rk2KinsokuStr
        k.CheckStr(text, chkstr)
        Assert.Equal(expected, chkstr)
    End Sub

    <Fact>
    Public Sub StackDBlist_HandsBackANewListOfTheFile_EmptyWhenMissing()
        NewRunFolder()
        WriteIni("C:/a.ini", "x", "y")
        Dim m As New StackMasterlist.StackMasterlist
        ' The list starts with "old"; the asserts show it is replaced, not appended to.
        Dim list As New List(Of String) From {"old"}
        m.StackDBlist("C:\a.ini", list)
        Assert.Equal({"x", "y"}, list)
        m.StackDBlist("C:\none.ini", list)
        Assert.Empty(list)
    End Sub

End Class
