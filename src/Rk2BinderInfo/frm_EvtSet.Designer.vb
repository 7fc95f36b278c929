<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_EvtSet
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_EvtSet))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbt_Rk2CS = New System.Windows.Forms.RadioButton()
        Me.rbt_Rk2PS = New System.Windows.Forms.RadioButton()
        Me.btn_Rtn = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txb_DataFolder = New System.Windows.Forms.TextBox()
        Me.btn_DataFolder = New System.Windows.Forms.Button()
        Me.txb_LinkFolder = New System.Windows.Forms.TextBox()
        Me.btn_LinkFolder = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btn_Set = New System.Windows.Forms.Button()
        Me.lb_InfoSaved = New System.Windows.Forms.Label()
        Me.ErrMsg1 = New System.Windows.Forms.Label()
        Me.InfoMsg1 = New System.Windows.Forms.Label()
        Me.lb_Raku2Model = New System.Windows.Forms.Label()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(54, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(226, 24)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "動作環境の基本設定"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(516, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 12)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "楽２ライブラリの種別"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbt_Rk2CS)
        Me.GroupBox1.Controls.Add(Me.rbt_Rk2PS)
        Me.GroupBox1.Location = New System.Drawing.Point(622, 20)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(225, 30)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        '
        'rbt_Rk2CS
        '
        Me.rbt_Rk2CS.AutoSize = True
        Me.rbt_Rk2CS.Checked = True
        Me.rbt_Rk2CS.Location = New System.Drawing.Point(132, 10)
        Me.rbt_Rk2CS.Name = "rbt_Rk2CS"
        Me.rbt_Rk2CS.Size = New System.Drawing.Size(79, 16)
        Me.rbt_Rk2CS.TabIndex = 1
        Me.rbt_Rk2CS.TabStop = True
        Me.rbt_Rk2CS.Text = "楽２クラサバ"
        Me.rbt_Rk2CS.UseVisualStyleBackColor = True
        '
        'rbt_Rk2PS
        '
        Me.rbt_Rk2PS.AutoSize = True
        Me.rbt_Rk2PS.Location = New System.Drawing.Point(10, 10)
        Me.rbt_Rk2PS.Name = "rbt_Rk2PS"
        Me.rbt_Rk2PS.Size = New System.Drawing.Size(92, 16)
        Me.rbt_Rk2PS.TabIndex = 0
        Me.rbt_Rk2PS.Text = "楽２パーソナル"
        Me.rbt_Rk2PS.UseVisualStyleBackColor = True
        '
        'btn_Rtn
        '
        Me.btn_Rtn.Location = New System.Drawing.Point(941, 12)
        Me.btn_Rtn.Name = "btn_Rtn"
        Me.btn_Rtn.Size = New System.Drawing.Size(75, 23)
        Me.btn_Rtn.TabIndex = 7
        Me.btn_Rtn.Text = "戻る"
        Me.btn_Rtn.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(49, 102)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(149, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "バインダ情報出力先フォルダ"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(49, 128)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(139, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "楽２ライブラリリンクフォルダ"
        '
        'txb_DataFolder
        '
        Me.txb_DataFolder.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txb_DataFolder.Location = New System.Drawing.Point(200, 99)
        Me.txb_DataFolder.Name = "txb_DataFolder"
        Me.txb_DataFolder.Size = New System.Drawing.Size(453, 20)
        Me.txb_DataFolder.TabIndex = 10
        '
        'btn_DataFolder
        '
        Me.btn_DataFolder.Location = New System.Drawing.Point(661, 98)
        Me.btn_DataFolder.Name = "btn_DataFolder"
        Me.btn_DataFolder.Size = New System.Drawing.Size(47, 23)
        Me.btn_DataFolder.TabIndex = 11
        Me.btn_DataFolder.Text = "参照"
        Me.btn_DataFolder.UseVisualStyleBackColor = True
        '
        'txb_LinkFolder
        '
        Me.txb_LinkFolder.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txb_LinkFolder.Location = New System.Drawing.Point(200, 125)
        Me.txb_LinkFolder.Name = "txb_LinkFolder"
        Me.txb_LinkFolder.Size = New System.Drawing.Size(453, 20)
        Me.txb_LinkFolder.TabIndex = 12
        '
        'btn_LinkFolder
        '
        Me.btn_LinkFolder.Location = New System.Drawing.Point(661, 122)
        Me.btn_LinkFolder.Name = "btn_LinkFolder"
        Me.btn_LinkFolder.Size = New System.Drawing.Size(47, 23)
        Me.btn_LinkFolder.TabIndex = 13
        Me.btn_LinkFolder.Text = "参照"
        Me.btn_LinkFolder.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(711, 85)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 12)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "設定例"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(715, 103)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(123, 12)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "C:\Rk2BinderInfo\Data"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(715, 129)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(261, 12)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "C:\Program Files\PFU\Raku2ENT\DocumentRoot"
        '
        'btn_Set
        '
        Me.btn_Set.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn_Set.Location = New System.Drawing.Point(641, 171)
        Me.btn_Set.Name = "btn_Set"
        Me.btn_Set.Size = New System.Drawing.Size(89, 42)
        Me.btn_Set.TabIndex = 36
        Me.btn_Set.Text = "設定内容" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "保存"
        Me.btn_Set.UseVisualStyleBackColor = True
        '
        'lb_InfoSaved
        '
        Me.lb_InfoSaved.AutoSize = True
        Me.lb_InfoSaved.ForeColor = System.Drawing.Color.Navy
        Me.lb_InfoSaved.Location = New System.Drawing.Point(630, 220)
        Me.lb_InfoSaved.Name = "lb_InfoSaved"
        Me.lb_InfoSaved.Size = New System.Drawing.Size(122, 12)
        Me.lb_InfoSaved.TabIndex = 37
        Me.lb_InfoSaved.Text = "設定内容を保存しました"
        '
        'ErrMsg1
        '
        Me.ErrMsg1.AutoSize = True
        Me.ErrMsg1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ErrMsg1.ForeColor = System.Drawing.Color.Red
        Me.ErrMsg1.Location = New System.Drawing.Point(59, 155)
        Me.ErrMsg1.Name = "ErrMsg1"
        Me.ErrMsg1.Size = New System.Drawing.Size(139, 13)
        Me.ErrMsg1.TabIndex = 38
        Me.ErrMsg1.Text = "楽２ライブラリリンクフォルダ"
        '
        'InfoMsg1
        '
        Me.InfoMsg1.AutoSize = True
        Me.InfoMsg1.ForeColor = System.Drawing.Color.Navy
        Me.InfoMsg1.Location = New System.Drawing.Point(198, 187)
        Me.InfoMsg1.Name = "InfoMsg1"
        Me.InfoMsg1.Size = New System.Drawing.Size(51, 12)
        Me.InfoMsg1.TabIndex = 39
        Me.InfoMsg1.Text = "InfoMsg1"
        '
        'lb_Raku2Model
        '
        Me.lb_Raku2Model.AutoSize = True
        Me.lb_Raku2Model.ForeColor = System.Drawing.Color.Navy
        Me.lb_Raku2Model.Location = New System.Drawing.Point(616, 53)
        Me.lb_Raku2Model.Name = "lb_Raku2Model"
        Me.lb_Raku2Model.Size = New System.Drawing.Size(231, 12)
        Me.lb_Raku2Model.TabIndex = 40
        Me.lb_Raku2Model.Text = "現バージョンでは楽２パーソナルは未サポートです"
        '
        'frm_EvtSet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 266)
        Me.Controls.Add(Me.lb_Raku2Model)
        Me.Controls.Add(Me.InfoMsg1)
        Me.Controls.Add(Me.ErrMsg1)
        Me.Controls.Add(Me.lb_InfoSaved)
        Me.Controls.Add(Me.btn_Set)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btn_LinkFolder)
        Me.Controls.Add(Me.txb_LinkFolder)
        Me.Controls.Add(Me.btn_DataFolder)
        Me.Controls.Add(Me.txb_DataFolder)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btn_Rtn)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frm_EvtSet"
        Me.Text = "frm_EvtSet"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbt_Rk2CS As System.Windows.Forms.RadioButton
    Friend WithEvents rbt_Rk2PS As System.Windows.Forms.RadioButton
    Friend WithEvents btn_Rtn As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txb_DataFolder As System.Windows.Forms.TextBox
    Friend WithEvents btn_DataFolder As System.Windows.Forms.Button
    Friend WithEvents txb_LinkFolder As System.Windows.Forms.TextBox
    Friend WithEvents btn_LinkFolder As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btn_Set As System.Windows.Forms.Button
    Friend WithEvents lb_InfoSaved As System.Windows.Forms.Label
    Friend WithEvents ErrMsg1 As System.Windows.Forms.Label
    Friend WithEvents InfoMsg1 As System.Windows.Forms.Label
    Friend WithEvents lb_Raku2Model As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
End Class
