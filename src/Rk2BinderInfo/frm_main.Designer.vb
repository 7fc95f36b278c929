<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_main
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_main))
        Me.Label1 = New System.Windows.Forms.Label
        Me.btn_End = New System.Windows.Forms.Button
        Me.btn_EnvSet = New System.Windows.Forms.Button
        Me.btn_バインダ情報 = New System.Windows.Forms.Button
        Me.ErrMsg1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lb_CurrentLinkFlder = New System.Windows.Forms.Label
        Me.lb_Raku2Model = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(112, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(398, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "楽２ライブラリバインダ情報取得ツール"
        '
        'btn_End
        '
        Me.btn_End.Location = New System.Drawing.Point(557, 12)
        Me.btn_End.Name = "btn_End"
        Me.btn_End.Size = New System.Drawing.Size(75, 23)
        Me.btn_End.TabIndex = 1
        Me.btn_End.Text = "終了"
        Me.btn_End.UseVisualStyleBackColor = True
        '
        'btn_EnvSet
        '
        Me.btn_EnvSet.Location = New System.Drawing.Point(522, 60)
        Me.btn_EnvSet.Name = "btn_EnvSet"
        Me.btn_EnvSet.Size = New System.Drawing.Size(110, 42)
        Me.btn_EnvSet.TabIndex = 2
        Me.btn_EnvSet.Text = "動作環境設定"
        Me.btn_EnvSet.UseVisualStyleBackColor = True
        '
        'btn_バインダ情報
        '
        Me.btn_バインダ情報.Location = New System.Drawing.Point(60, 154)
        Me.btn_バインダ情報.Name = "btn_バインダ情報"
        Me.btn_バインダ情報.Size = New System.Drawing.Size(110, 42)
        Me.btn_バインダ情報.TabIndex = 3
        Me.btn_バインダ情報.Text = "バインダ" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "情報出力"
        Me.btn_バインダ情報.UseVisualStyleBackColor = True
        '
        'ErrMsg1
        '
        Me.ErrMsg1.AutoSize = True
        Me.ErrMsg1.ForeColor = System.Drawing.Color.Red
        Me.ErrMsg1.Location = New System.Drawing.Point(154, 60)
        Me.ErrMsg1.Name = "ErrMsg1"
        Me.ErrMsg1.Size = New System.Drawing.Size(148, 12)
        Me.ErrMsg1.TabIndex = 4
        Me.ErrMsg1.Text = "動作環境設定を行ってください"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(58, 108)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(322, 12)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "インストールされている楽２ライブラリ間ｋ地う設定のリックフォルダパス："
        '
        'lb_CurrentLinkFlder
        '
        Me.lb_CurrentLinkFlder.AutoSize = True
        Me.lb_CurrentLinkFlder.ForeColor = System.Drawing.Color.Navy
        Me.lb_CurrentLinkFlder.Location = New System.Drawing.Point(58, 120)
        Me.lb_CurrentLinkFlder.Name = "lb_CurrentLinkFlder"
        Me.lb_CurrentLinkFlder.Size = New System.Drawing.Size(103, 12)
        Me.lb_CurrentLinkFlder.TabIndex = 6
        Me.lb_CurrentLinkFlder.Text = "lb_CurrentLinkFlder"
        '
        'lb_Raku2Model
        '
        Me.lb_Raku2Model.AutoSize = True
        Me.lb_Raku2Model.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lb_Raku2Model.Location = New System.Drawing.Point(423, 60)
        Me.lb_Raku2Model.Name = "lb_Raku2Model"
        Me.lb_Raku2Model.Size = New System.Drawing.Size(73, 19)
        Me.lb_Raku2Model.TabIndex = 7
        Me.lb_Raku2Model.Text = "楽２ＰＳ"
        '
        'frm_main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(644, 266)
        Me.Controls.Add(Me.lb_Raku2Model)
        Me.Controls.Add(Me.lb_CurrentLinkFlder)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ErrMsg1)
        Me.Controls.Add(Me.btn_バインダ情報)
        Me.Controls.Add(Me.btn_EnvSet)
        Me.Controls.Add(Me.btn_End)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frm_main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "楽２ライブラリバインダ情報取得ツール"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btn_End As System.Windows.Forms.Button
    Friend WithEvents btn_EnvSet As System.Windows.Forms.Button
    Friend WithEvents btn_バインダ情報 As System.Windows.Forms.Button
    Friend WithEvents ErrMsg1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lb_CurrentLinkFlder As System.Windows.Forms.Label
    Friend WithEvents lb_Raku2Model As System.Windows.Forms.Label

End Class
