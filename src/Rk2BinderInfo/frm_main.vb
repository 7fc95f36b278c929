' Main window that checks for the two settings files, reads the product model from the control
' settings, and shows it with the current link folder. After the window appears, Check_EnvSet
' loads the settings into Raku2Model, passes that to getlinkfolder and shows the first folder
' returned. The settings button opens a dialog, then reruns the same check. The binder-info button
' opens a separate dialog.
Imports Rk2Systemcommon.Rk2Systemcommon
Imports Rk2Systemctlini.Rk2Systemctlini
Imports Rk2getrk2linkfolder.Rk2getrk2linkfolder
Imports Rk2GetRaku2Info.Rk2GetRaku2Info

Public Class frm_main
    Public ctlini As New Global.Rk2Systemctlini.Rk2Systemctlini
    Public getcurrentlinkfolder As New Global.Rk2getrk2linkfolder.Rk2getrk2linkfolder
    Public Rk2GetRaku2Info As New Global.Rk2GetRaku2Info.Rk2GetRaku2Info
    Dim copyright As String = "copyright Sample Works Inc."
    Dim RkSysComPath As String = "C:\Rk2BinderInfo\ini"
    ''' <summary>
    ''' Set by Get_RkSystemCtl_ini; Check_EnvSet relies on it being read before getlinkfolder is
    ''' called.
    ''' </summary>
    Dim Raku2Model As String
    Dim currentlinkfolderlist As List(Of String)
    Dim Result As Integer

#Region "フォームロード"
    ''' <summary>
    ''' Stops at the first missing ini file, so the second is checked only when the first exists.
    ''' </summary>
    Private Sub frm_main_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Clearfield()
        Dim filepath As String
        filepath = "C:\Rk2BinderInfo\ini\RkSystemCommon.ini"
        If System.IO.File.Exists(filepath) = False Then
            ErrMsg1.Text = "動作環境設定を行なってください"
            Exit Sub
        End If

        filepath = "C:\Rk2BinderInfo\ini\RkSystemCtl.ini"
        If System.IO.File.Exists(filepath) = False Then
            ErrMsg1.Text = "動作環境設定を行なってください"
            Exit Sub
        End If

    End Sub
#End Region

#Region "フォーム表示時"
    ''' <summary>
    ''' Shown fires after Load, so the check runs after the message field has been cleared.
    ''' </summary>
    Private Sub frm_main_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Check_EnvSet()
    End Sub
#End Region

#Region "環境設定チェック"
    Public Sub Check_EnvSet()
        Get_RkSystemCtl_ini()
        ' A new list is made on every call for getlinkfolder to fill.
        currentlinkfolderlist = New List(Of String)

        getcurrentlinkfolder.getlinkfolder(Raku2Model, currentlinkfolderlist, Result)
        ' An empty list is reported as the library not being installed; otherwise only the first
        ' folder is shown.
        If currentlinkfolderlist.Count = 0 Then
            'ここにエラーメッセージ
            Me.lb_CurrentLinkFlder.Text = "このＰＣには楽２ライブラリがインストールされていません"
        Else
            Me.lb_CurrentLinkFlder.Text = currentlinkfolderlist.Item(0)
        End If
    End Sub
#End Region


#Region "メッセージクリア"
    Public Sub Clearfield()
        ErrMsg1.Text = ""
    End Sub
#End Region

#Region "動作環境取得"
    Public Sub Get_RkSystemCtl_ini()
        ctlini.GetSystemctlini(RkSysComPath)
        ' Any exception here is swallowed, leaving Raku2Model and the label as they were.
        Try
            Raku2Model = ctlini.Raku2Model

            ' Only "PS" and "CS" change the label; any other value keeps the previous text.
            If Raku2Model = "PS" Then
                lb_Raku2Model.Text = "楽２ＰＳ"
            End If
            If Raku2Model = "CS" Then
                lb_Raku2Model.Text = "楽２ＣＳ"
            End If

        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "終了ボタンクリック"
    Private Sub btn_End_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btn_End.MouseClick
        Dispose()
        Application.Exit()
    End Sub
#End Region

#Region "環境設定ボタンクリック"
    Private Sub btn_EnvSet_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btn_EnvSet.MouseClick
        frm_EvtSet.ShowDialog()
        ' Mono leaves this window disabled when the dialog closes itself with Dispose.
        Me.Enabled = True

        Clearfield()
        ctlini.GetSystemctlini(RkSysComPath)
        Check_EnvSet()
    End Sub
#End Region

#Region "バインダ情報ボタンクリック"
    Private Sub btn_バインダ情報_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btn_バインダ情報.MouseClick
        frm_GetBinderInfo.ShowDialog()
        ' Re-enabled for the same reason as after the settings dialog.
        Me.Enabled = True

    End Sub
#End Region

End Class
