''' <summary>
''' Finds a binder's title and its position in its cabinet from the binder folder name.
''' </summary>
Public Class Rk2GetBinderTitle
    Public ctlini As New Rk2Systemctlini.Rk2Systemctlini
    Public Rk2GetRaku2Info As New Global.Rk2GetRaku2Info.Rk2GetRaku2Info
    Public Rk2GetPos As New Global.Rk2GetPos.Rk2GetPos

    ''' <summary>
    ''' BinderName is Title1 of the binder's ini, BinderPos its PosList entry in the cabinet's
    ''' Folder.ini. Result is 0 when both are found, else the code of the call that failed.
    ''' </summary>
    Public Sub GetBinderTitle(ByVal RkSysComPath As String, ByVal Syokoname As String, ByVal CabinetName As String, ByVal BinderFolderName As String,
                              ByRef BinderName As String, ByRef BinderPos As String, ByRef Result As Integer)
        Dim LinkFolderPath As String

        'リンクフォルダはRkSystemCtl.iniから取得する
        ctlini.GetSystemctlini(RkSysComPath)
        LinkFolderPath = ctlini.LinkFolder

        'バインダのiniからタイトルを取得する
        Rk2GetRaku2Info.GetSyokoNamelist(LinkFolderPath, Result)
        If Result <> 0 Then
            Exit Sub
        End If
        Rk2GetRaku2Info.GetBinderinfo(Syokoname, CabinetName, BinderFolderName, Result)
        If Result <> 0 Then
            Exit Sub
        End If
        ' Title1 is the part before Chr(24), as frm_GetBinderInfo cuts it.
        BinderName = Rk2GetRaku2Info.Title.Replace(Chr(34), "").Split(Chr(24))(0)

        'キャビネットのFolder.iniからバインダPosを取得する
        Rk2GetPos.GetBinderPos(LinkFolderPath, Syokoname, CabinetName, BinderFolderName, BinderPos, Result)
    End Sub

End Class
