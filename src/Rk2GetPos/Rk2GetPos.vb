' Looks up names in folder configuration files under a root path and turns them into one-based
' positions. GetPos runs the steps in order: it checks the root, loads the top-level name list
' into SyokoNamelist, finds Sname in it, then reads the NameList of the Sname folder and the
' NameList and PosList of the Sname\Cname folder. Each step reports failure through the shared
' Result code, and GetPos stops at the first nonzero code. Search_SyokoName depends on
' SyokoNamelist, so Stack_SyokoNamelist must run first. Rk2GetBinderName is a separate lookup in a
' CSV file.
Imports StackMasterlist
Public Class Rk2GetPos
    Public Master As New StackMasterlist.StackMasterlist
    Dim copyright As String = "copyright PRIBERIX SYSTEM SOLUTION"


    Public LinkFolderPath As String
    ''' <summary>
    ''' Rebuilt by each Stack_SyokoNamelist call and read by Search_SyokoName and GetPos.
    ''' </summary>
    Public SyokoNamelist As List(Of String)
    Public BinderInfolist As List(Of String)

    Public Sub Rk2GetBinderName(ByVal System_Data_Folder, ByVal 書庫名, ByVal キャビネット名, ByVal タイトル１, ByVal タイトル２, ByRef バインダ名)
        Dim BinderInfoPath As String
        Dim BinderInfo() As String

        バインダ名 = ""
        BinderInfoPath = System_Data_Folder & "\バインダ情報ファイル.csv"

        ' The loop below reads BinderInfolist as comma-separated rows once Master.StackDBlist has
        ' been given the CSV path.
        Master.StackDBlist(BinderInfoPath, BinderInfolist)


        ' The loop never exits early, so when several rows match, the last one sets バインダ名; with no
        ' match it stays "". For example, the row "S,C,T1,T2,B" matched by all four arguments
        ' gives バインダ名 = "B".
        For i = 0 To BinderInfolist.Count - 1
            BinderInfo = BinderInfolist(i).Split(",")
            If 書庫名 = BinderInfo(0) Then

            Else
                GoTo nextrecord
            End If
            If キャビネット名 = BinderInfo(1) Then
            Else
                GoTo nextrecord
            End If
            If タイトル１ = BinderInfo(2) Then
            Else
                GoTo nextrecord
            End If
            If タイトル２ = BinderInfo(3) Then
            Else
                GoTo nextrecord
            End If


            バインダ名 = BinderInfo(4)
nextrecord:
        Next

    End Sub

    Public Sub GetPos(ByVal Rk2RootPath As String, ByVal Sname As String, ByVal Cname As String, ByVal Bname As String, ByRef Spos As Integer, ByRef Cpos As Integer, ByRef Bpos As Integer, ByRef Result As Integer)

        'Result　0:　OK
        '       10:  Rk2ルートパスが見つからない
        '       11:  Rk2素材フォルダの（書誌）名リスト取得元が見つからない
        '       12:  Rk2素材フォルダの（書誌）名リスト取得元にレコードがない
        '       13:  Rk2素材フォルダの（書誌）名リスト取得元に"NameList="がない
        '       14:　Rk2素材フォルダの（書誌）名リストがとれない
        '       15:  Rk2素材フォルダに（書誌）フォルダがない
        '       20:  Rk2素材フォルダに書誌名がない。
        '       21:  (書誌)/キャビネット/Folder.iniがみつからない
        '       22:  (書誌)/キャビネット/Folder.iniに名リストがない or 名リストが""
        '       31:  (書誌)/キャビネット/Folder.iniが見つからない
        '       32:  (書誌)/キャビネット/Folder.iniに名リストがない or 名リストが""
        '       33:  Folder.iniにポジションリストがない or が""

        Spos = 0
        Cpos = 0
        Bpos = 0
        Result = 0


        If IO.Directory.Exists(Rk2RootPath) Then
        Else
            Result = 10
            Exit Sub
        End If

        Me.LinkFolderPath = Rk2RootPath

        Stack_SyokoNamelist(Rk2RootPath, Result)

        If Result <> 0 Then
            Exit Sub
        End If

        If Me.SyokoNamelist.Count = 0 Then
            Result = 15
            Exit Sub
        End If


        ' An empty Sname returns Result 0 with only SyokoNamelist loaded and every position left
        ' at 0.
        If Sname = "" Then
            Exit Sub
        End If

        Search_SyokoName(Sname, Spos, Result)
        ' Search_SyokoName leaves Spos untouched when the name is missing, so the 0 set above
        ' shows that Result is 20.
        If Spos = 0 Then
            Exit Sub
        End If
        GetCabinetPos(Rk2RootPath, Sname, Cname, Cpos, Result)

        If Result <> 0 Then
            Exit Sub
        End If

        GetBinderPos(Rk2RootPath, Sname, Cname, Bname, Bpos, Result)

        ' Result is passed on from GetBinderPos as it stands, so 31, 32 or 33 reach the caller
        ' here.
        Exit Sub

    End Sub

    Public Sub Stack_SyokoNamelist(ByVal Rk2RootPath As String, ByRef Result As Integer)
        Result = 0

        Dim Folderinifile As String = Rk2RootPath & "\Folder.ini"
        Dim FolderINI As List(Of String)
        Dim SyokoName As String

        Dim NameList() As String

        FolderINI = New List(Of String)

        If IO.File.Exists(Folderinifile) Then
        Else
            Result = 11
            Exit Sub
        End If

        Master.StackDBlist(Folderinifile, FolderINI)
        If FolderINI.Count = 0 Then
            Result = 12
            Exit Sub
        End If
        SyokoName = ""

        ' If several NameList= lines exist, the last one wins.
        For i = 0 To FolderINI.Count - 1
            If FolderINI(i).StartsWith("NameList=") Then
                SyokoName = FolderINI(i).Replace("NameList=", "")
                If SyokoName.Length < 1 Then
                    Result = 13
                    Exit Sub
                End If
            End If
        Next
        ' With no NameList= line, SyokoName is "" and the split gives one empty element, so the
        ' filtered list ends up empty, which GetPos reports as 15.
        NameList = SyokoName.Split(",")
        If NameList.Length = 0 Then
            Result = 14
            Exit Sub
        End If
        SyokoNamelist = New List(Of String)
        ' Empty entries are dropped, so "NameList=A,,B," gives {"A","B"}.
        For i = 0 To NameList.Length - 1
            If NameList(i) <> "" Then
                SyokoNamelist.Add(NameList(i))
            End If
        Next
        Result = 0
    End Sub

    Public Sub Search_SyokoName(ByVal Sname As String, ByRef Spos As Integer, ByRef Result As Integer)
        Result = 0

        For i = 0 To SyokoNamelist.Count - 1
            If Sname = SyokoNamelist(i) Then
                ' Positions are one-based: with {"A","B"} and Sname "B", Spos becomes 2.
                Spos = i + 1
                Exit Sub
            End If
        Next
        Result = 20
        MsgBox("Sname=" & Sname & " Result=" & Result)
    End Sub

    Public Sub GetCabinetPos(ByVal Rk2RootPath, ByVal Sname, ByVal Cname, ByRef Cpos, ByRef Result)

        Result = 0

        ' The cabinet list is read from the Folder.ini inside the Sname folder.
        Dim Folderinifile As String = Rk2RootPath & "\" & Sname & "\Folder.ini"
        Dim FolderINI As List(Of String)
        Dim nameList As String
        Dim NameAry() As String

        FolderINI = New List(Of String)

        If IO.File.Exists(Folderinifile) Then
        Else
            MsgBox(Folderinifile)

            Result = 21
            Exit Sub
        End If

        Master.StackDBlist(Folderinifile, FolderINI)


        nameList = ""
        For i = 0 To FolderINI.Count - 1
            If FolderINI(i).StartsWith("NameList=") Then
                nameList = FolderINI(i).Replace("NameList=", "")
                If nameList.Length < 1 Then
                    Result = 22
                    Exit Sub
                End If
            End If
        Next
        nameList = nameList.Replace("NameList=", "")


        NameAry = nameList.Split(",")

        ' Empty entries are kept here, so "NameList=X,,Y" makes Y position 3. If Cname is not
        ' found, Cpos keeps the value the caller passed in, which GetPos sets to 0.
        For i = 0 To NameAry.Length - 1
            If Cname = NameAry(i) Then
                Cpos = i + 1
                Exit For
            End If
        Next

    End Sub

    Public Sub GetBinderPos(ByVal Rk2RootPath, ByVal Sname, ByVal Cname, ByVal Bname, ByRef Bpos, ByRef Result)

        ' The binder list is read from the Folder.ini two levels down, in Sname\Cname.
        Dim Folderinifile As String = Rk2RootPath & "\" & Sname & "\" & Cname & "\Folder.ini"
        Dim FolderINI As List(Of String)
        Dim NameList As String
        Dim PosList As String
        Dim NameAry() As String
        Dim PosAry() As String

        FolderINI = New List(Of String)

        If IO.File.Exists(Folderinifile) Then
        Else
            Result = 31
            Exit Sub
        End If

        Master.StackDBlist(Folderinifile, FolderINI)

        NameList = ""
        PosList = ""

        For i = 0 To FolderINI.Count - 1
            If FolderINI(i).StartsWith("NameList=") Then
                NameList = FolderINI(i).Replace("NameList=", "")
                If NameList.Length < 1 Then
                    Result = 32
                    Exit Sub
                End If
            End If
            If FolderINI(i).StartsWith("PosList=") Then
                PosList = FolderINI(i).Replace("PosList=", "")
                If PosList.Length < 1 Then
                    Result = 33
                    Exit Sub
                End If
            End If
        Next
        NameAry = NameList.Split(",")
        PosAry = PosList.Split(",")


        ' The position comes from PosList at the same index as the matching name, not from the
        ' index itself. For example, NameList=x,y with PosList=5,9 and Bname y gives Bpos 9.
        For i = 0 To NameAry.Length - 1
            If Bname = NameAry(i) Then
                Bpos = PosAry(i)
                Exit For
            End If
        Next


    End Sub

End Class
