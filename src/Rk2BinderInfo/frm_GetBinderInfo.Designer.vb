<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_GetBinderInfo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_GetBinderInfo))
        Me.btn_End = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btn_AllBinderInfo = New System.Windows.Forms.Button()
        Me.btn_Annotation = New System.Windows.Forms.Button()
        Me.btn_eDocSearch = New System.Windows.Forms.Button()
        Me.btn_PutPageInfo = New System.Windows.Forms.Button()
        Me.btn_BinderCheck = New System.Windows.Forms.Button()
        Me.PBar_Annotation = New System.Windows.Forms.ProgressBar()
        Me.PBar_eDocSearch = New System.Windows.Forms.ProgressBar()
        Me.PBar_IndexInfo = New System.Windows.Forms.ProgressBar()
        Me.PBar_BinderCheck = New System.Windows.Forms.ProgressBar()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lb_AllBinderInfo = New System.Windows.Forms.Label()
        Me.lb_一括モードバインダ = New System.Windows.Forms.Label()
        Me.lb_制限長を超えるキャビネット名 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lb_Annotation = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lb_eDocSearch = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lb_IndexInfo = New System.Windows.Forms.Label()
        Me.lb_MergeIndexInfo = New System.Windows.Forms.Label()
        Me.lb_SameTitle = New System.Windows.Forms.Label()
        Me.lb_NoIndexBinder = New System.Windows.Forms.Label()
        Me.lb_インデックス同名 = New System.Windows.Forms.Label()
        Me.lb_インデックス使用制限文字 = New System.Windows.Forms.Label()
        Me.lb_空バインダリスト = New System.Windows.Forms.Label()
        Me.lb_FirstNoIndex = New System.Windows.Forms.Label()
        Me.lb_IndexTabSpace = New System.Windows.Forms.Label()
        Me.lb_空インデックス = New System.Windows.Forms.Label()
        Me.btn_Exec = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lb_LinkFolderPath = New System.Windows.Forms.Label()
        Me.InfoMsg1 = New System.Windows.Forms.Label()
        Me.ErrMsg1 = New System.Windows.Forms.Label()
        Me.lb_Check項目 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btn_End
        '
        Me.btn_End.Location = New System.Drawing.Point(929, 12)
        Me.btn_End.Name = "btn_End"
        Me.btn_End.Size = New System.Drawing.Size(75, 23)
        Me.btn_End.TabIndex = 2
        Me.btn_End.Text = "終了"
        Me.btn_End.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(176, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(193, 24)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "バインダ情報取得"
        '
        'btn_AllBinderInfo
        '
        Me.btn_AllBinderInfo.Location = New System.Drawing.Point(100, 90)
        Me.btn_AllBinderInfo.Name = "btn_AllBinderInfo"
        Me.btn_AllBinderInfo.Size = New System.Drawing.Size(110, 42)
        Me.btn_AllBinderInfo.TabIndex = 4
        Me.btn_AllBinderInfo.Text = "全バインダ情報" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "出力"
        Me.btn_AllBinderInfo.UseVisualStyleBackColor = True
        '
        'btn_Annotation
        '
        Me.btn_Annotation.Location = New System.Drawing.Point(100, 190)
        Me.btn_Annotation.Name = "btn_Annotation"
        Me.btn_Annotation.Size = New System.Drawing.Size(110, 42)
        Me.btn_Annotation.TabIndex = 5
        Me.btn_Annotation.Text = "アボテーション" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "有無チェック"
        Me.btn_Annotation.UseVisualStyleBackColor = True
        '
        'btn_eDocSearch
        '
        Me.btn_eDocSearch.Location = New System.Drawing.Point(100, 290)
        Me.btn_eDocSearch.Name = "btn_eDocSearch"
        Me.btn_eDocSearch.Size = New System.Drawing.Size(110, 42)
        Me.btn_eDocSearch.TabIndex = 6
        Me.btn_eDocSearch.Text = "リンクフォルダ内" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "電子データの有無"
        Me.btn_eDocSearch.UseVisualStyleBackColor = True
        '
        'btn_PutPageInfo
        '
        Me.btn_PutPageInfo.Location = New System.Drawing.Point(100, 390)
        Me.btn_PutPageInfo.Name = "btn_PutPageInfo"
        Me.btn_PutPageInfo.Size = New System.Drawing.Size(110, 42)
        Me.btn_PutPageInfo.TabIndex = 7
        Me.btn_PutPageInfo.Text = "インデックス情報" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "出力" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.btn_PutPageInfo.UseVisualStyleBackColor = True
        '
        'btn_BinderCheck
        '
        Me.btn_BinderCheck.Location = New System.Drawing.Point(100, 490)
        Me.btn_BinderCheck.Name = "btn_BinderCheck"
        Me.btn_BinderCheck.Size = New System.Drawing.Size(110, 42)
        Me.btn_BinderCheck.TabIndex = 8
        Me.btn_BinderCheck.Text = "バインダ情報情報" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "チェック"
        Me.btn_BinderCheck.UseVisualStyleBackColor = True
        '
        'PBar_Annotation
        '
        Me.PBar_Annotation.Location = New System.Drawing.Point(225, 208)
        Me.PBar_Annotation.Name = "PBar_Annotation"
        Me.PBar_Annotation.Size = New System.Drawing.Size(500, 10)
        Me.PBar_Annotation.TabIndex = 9
        '
        'PBar_eDocSearch
        '
        Me.PBar_eDocSearch.Location = New System.Drawing.Point(225, 308)
        Me.PBar_eDocSearch.Name = "PBar_eDocSearch"
        Me.PBar_eDocSearch.Size = New System.Drawing.Size(500, 10)
        Me.PBar_eDocSearch.TabIndex = 10
        '
        'PBar_IndexInfo
        '
        Me.PBar_IndexInfo.Location = New System.Drawing.Point(225, 408)
        Me.PBar_IndexInfo.Name = "PBar_IndexInfo"
        Me.PBar_IndexInfo.Size = New System.Drawing.Size(500, 10)
        Me.PBar_IndexInfo.TabIndex = 11
        '
        'PBar_BinderCheck
        '
        Me.PBar_BinderCheck.Location = New System.Drawing.Point(225, 508)
        Me.PBar_BinderCheck.Name = "PBar_BinderCheck"
        Me.PBar_BinderCheck.Size = New System.Drawing.Size(500, 10)
        Me.PBar_BinderCheck.TabIndex = 12
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(225, 90)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(345, 12)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "リンクフォルダは以下の全バインダ情報を取得し、バインダ情報.csvを出力"
        '
        'lb_AllBinderInfo
        '
        Me.lb_AllBinderInfo.AutoSize = True
        Me.lb_AllBinderInfo.ForeColor = System.Drawing.Color.Navy
        Me.lb_AllBinderInfo.Location = New System.Drawing.Point(225, 105)
        Me.lb_AllBinderInfo.Name = "lb_AllBinderInfo"
        Me.lb_AllBinderInfo.Size = New System.Drawing.Size(84, 12)
        Me.lb_AllBinderInfo.TabIndex = 15
        Me.lb_AllBinderInfo.Text = "lb_AllBinderInfo"
        '
        'lb_一括モードバインダ
        '
        Me.lb_一括モードバインダ.AutoSize = True
        Me.lb_一括モードバインダ.ForeColor = System.Drawing.Color.Red
        Me.lb_一括モードバインダ.Location = New System.Drawing.Point(225, 120)
        Me.lb_一括モードバインダ.Name = "lb_一括モードバインダ"
        Me.lb_一括モードバインダ.Size = New System.Drawing.Size(107, 12)
        Me.lb_一括モードバインダ.TabIndex = 16
        Me.lb_一括モードバインダ.Text = "lb_一括モードバインダ"
        '
        'lb_制限長を超えるキャビネット名
        '
        Me.lb_制限長を超えるキャビネット名.AutoSize = True
        Me.lb_制限長を超えるキャビネット名.ForeColor = System.Drawing.Color.Red
        Me.lb_制限長を超えるキャビネット名.Location = New System.Drawing.Point(225, 135)
        Me.lb_制限長を超えるキャビネット名.Name = "lb_制限長を超えるキャビネット名"
        Me.lb_制限長を超えるキャビネット名.Size = New System.Drawing.Size(495, 12)
        Me.lb_制限長を超えるキャビネット名.TabIndex = 17
        Me.lb_制限長を超えるキャビネット名.Text = "制限長を超えるキャビネット名が件あります。キャビネット命が制限長を超えるリスト.csvで確認してください。"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(225, 193)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(291, 12)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "スタンプ/付箋紙\マーカなどのアノテーションの有無をチェッキウ"
        '
        'lb_Annotation
        '
        Me.lb_Annotation.AutoSize = True
        Me.lb_Annotation.ForeColor = System.Drawing.Color.Navy
        Me.lb_Annotation.Location = New System.Drawing.Point(225, 220)
        Me.lb_Annotation.Name = "lb_Annotation"
        Me.lb_Annotation.Size = New System.Drawing.Size(73, 12)
        Me.lb_Annotation.TabIndex = 19
        Me.lb_Annotation.Text = "lb_Annotation"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(225, 293)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(472, 12)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "リンクフォルダ配下に、.ini .pdf以外の以降対象外ファイルリスト.csvを出力→Lockedの確認をすること"
        '
        'lb_eDocSearch
        '
        Me.lb_eDocSearch.AutoSize = True
        Me.lb_eDocSearch.ForeColor = System.Drawing.Color.Navy
        Me.lb_eDocSearch.Location = New System.Drawing.Point(225, 320)
        Me.lb_eDocSearch.Name = "lb_eDocSearch"
        Me.lb_eDocSearch.Size = New System.Drawing.Size(79, 12)
        Me.lb_eDocSearch.TabIndex = 21
        Me.lb_eDocSearch.Text = "ｌb_eDocSearch"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(225, 393)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(383, 12)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "バインダ.iniファイルからインデックス情報を取得してインデックス情報.csvを出力する"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(225, 493)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(131, 12)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "バインダ情報の各種チェック"
        '
        'lb_IndexInfo
        '
        Me.lb_IndexInfo.AutoSize = True
        Me.lb_IndexInfo.ForeColor = System.Drawing.Color.Navy
        Me.lb_IndexInfo.Location = New System.Drawing.Point(225, 420)
        Me.lb_IndexInfo.Name = "lb_IndexInfo"
        Me.lb_IndexInfo.Size = New System.Drawing.Size(64, 12)
        Me.lb_IndexInfo.TabIndex = 24
        Me.lb_IndexInfo.Text = "lb_IndexInfo"
        '
        'lb_MergeIndexInfo
        '
        Me.lb_MergeIndexInfo.AutoSize = True
        Me.lb_MergeIndexInfo.ForeColor = System.Drawing.Color.Navy
        Me.lb_MergeIndexInfo.Location = New System.Drawing.Point(225, 435)
        Me.lb_MergeIndexInfo.Name = "lb_MergeIndexInfo"
        Me.lb_MergeIndexInfo.Size = New System.Drawing.Size(95, 12)
        Me.lb_MergeIndexInfo.TabIndex = 25
        Me.lb_MergeIndexInfo.Text = "lb_MergeIndexInfo"
        '
        'lb_SameTitle
        '
        Me.lb_SameTitle.AutoSize = True
        Me.lb_SameTitle.ForeColor = System.Drawing.Color.Navy
        Me.lb_SameTitle.Location = New System.Drawing.Point(225, 520)
        Me.lb_SameTitle.Name = "lb_SameTitle"
        Me.lb_SameTitle.Size = New System.Drawing.Size(69, 12)
        Me.lb_SameTitle.TabIndex = 26
        Me.lb_SameTitle.Text = "lb_SameTitle"
        '
        'lb_NoIndexBinder
        '
        Me.lb_NoIndexBinder.AutoSize = True
        Me.lb_NoIndexBinder.ForeColor = System.Drawing.Color.Navy
        Me.lb_NoIndexBinder.Location = New System.Drawing.Point(225, 535)
        Me.lb_NoIndexBinder.Name = "lb_NoIndexBinder"
        Me.lb_NoIndexBinder.Size = New System.Drawing.Size(92, 12)
        Me.lb_NoIndexBinder.TabIndex = 27
        Me.lb_NoIndexBinder.Text = "lb_NoIndexBinder"
        '
        'lb_インデックス同名
        '
        Me.lb_インデックス同名.AutoSize = True
        Me.lb_インデックス同名.ForeColor = System.Drawing.Color.Navy
        Me.lb_インデックス同名.Location = New System.Drawing.Point(225, 550)
        Me.lb_インデックス同名.Name = "lb_インデックス同名"
        Me.lb_インデックス同名.Size = New System.Drawing.Size(94, 12)
        Me.lb_インデックス同名.TabIndex = 28
        Me.lb_インデックス同名.Text = "lb_インデックス同名"
        '
        'lb_インデックス使用制限文字
        '
        Me.lb_インデックス使用制限文字.AutoSize = True
        Me.lb_インデックス使用制限文字.ForeColor = System.Drawing.Color.Navy
        Me.lb_インデックス使用制限文字.Location = New System.Drawing.Point(225, 565)
        Me.lb_インデックス使用制限文字.Name = "lb_インデックス使用制限文字"
        Me.lb_インデックス使用制限文字.Size = New System.Drawing.Size(142, 12)
        Me.lb_インデックス使用制限文字.TabIndex = 29
        Me.lb_インデックス使用制限文字.Text = "lb_インデックス使用制限文字"
        '
        'lb_空バインダリスト
        '
        Me.lb_空バインダリスト.AutoSize = True
        Me.lb_空バインダリスト.ForeColor = System.Drawing.Color.Navy
        Me.lb_空バインダリスト.Location = New System.Drawing.Point(225, 580)
        Me.lb_空バインダリスト.Name = "lb_空バインダリスト"
        Me.lb_空バインダリスト.Size = New System.Drawing.Size(91, 12)
        Me.lb_空バインダリスト.TabIndex = 30
        Me.lb_空バインダリスト.Text = "lb_空バインダリスト"
        '
        'lb_FirstNoIndex
        '
        Me.lb_FirstNoIndex.AutoSize = True
        Me.lb_FirstNoIndex.ForeColor = System.Drawing.Color.Navy
        Me.lb_FirstNoIndex.Location = New System.Drawing.Point(225, 595)
        Me.lb_FirstNoIndex.Name = "lb_FirstNoIndex"
        Me.lb_FirstNoIndex.Size = New System.Drawing.Size(83, 12)
        Me.lb_FirstNoIndex.TabIndex = 31
        Me.lb_FirstNoIndex.Text = "lb_FirstNoIndex"
        '
        'lb_IndexTabSpace
        '
        Me.lb_IndexTabSpace.AutoSize = True
        Me.lb_IndexTabSpace.ForeColor = System.Drawing.Color.Navy
        Me.lb_IndexTabSpace.Location = New System.Drawing.Point(225, 610)
        Me.lb_IndexTabSpace.Name = "lb_IndexTabSpace"
        Me.lb_IndexTabSpace.Size = New System.Drawing.Size(95, 12)
        Me.lb_IndexTabSpace.TabIndex = 32
        Me.lb_IndexTabSpace.Text = "lb_IndexTabSpace"
        '
        'lb_空インデックス
        '
        Me.lb_空インデックス.AutoSize = True
        Me.lb_空インデックス.ForeColor = System.Drawing.Color.Navy
        Me.lb_空インデックス.Location = New System.Drawing.Point(225, 625)
        Me.lb_空インデックス.Name = "lb_空インデックス"
        Me.lb_空インデックス.Size = New System.Drawing.Size(82, 12)
        Me.lb_空インデックス.TabIndex = 33
        Me.lb_空インデックス.Text = "lb_空インデックス"
        '
        'btn_Exec
        '
        Me.btn_Exec.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn_Exec.Location = New System.Drawing.Point(747, 70)
        Me.btn_Exec.Name = "btn_Exec"
        Me.btn_Exec.Size = New System.Drawing.Size(89, 42)
        Me.btn_Exec.TabIndex = 35
        Me.btn_Exec.Text = "実行"
        Me.btn_Exec.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(757, 53)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(67, 15)
        Me.Label9.TabIndex = 36
        Me.Label9.Text = "連続実行"
        '
        'lb_LinkFolderPath
        '
        Me.lb_LinkFolderPath.AutoSize = True
        Me.lb_LinkFolderPath.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lb_LinkFolderPath.ForeColor = System.Drawing.Color.Magenta
        Me.lb_LinkFolderPath.Location = New System.Drawing.Point(374, 51)
        Me.lb_LinkFolderPath.Name = "lb_LinkFolderPath"
        Me.lb_LinkFolderPath.Size = New System.Drawing.Size(142, 16)
        Me.lb_LinkFolderPath.TabIndex = 37
        Me.lb_LinkFolderPath.Text = "lb_LinkFolderPath"
        '
        'InfoMsg1
        '
        Me.InfoMsg1.AutoSize = True
        Me.InfoMsg1.ForeColor = System.Drawing.Color.Navy
        Me.InfoMsg1.Location = New System.Drawing.Point(745, 115)
        Me.InfoMsg1.Name = "InfoMsg1"
        Me.InfoMsg1.Size = New System.Drawing.Size(106, 12)
        Me.InfoMsg1.TabIndex = 38
        Me.InfoMsg1.Text = "チェックが終了しました"
        '
        'ErrMsg1
        '
        Me.ErrMsg1.AutoSize = True
        Me.ErrMsg1.ForeColor = System.Drawing.Color.Red
        Me.ErrMsg1.Location = New System.Drawing.Point(223, 656)
        Me.ErrMsg1.Name = "ErrMsg1"
        Me.ErrMsg1.Size = New System.Drawing.Size(47, 12)
        Me.ErrMsg1.TabIndex = 39
        Me.ErrMsg1.Text = "ErrMsg1"
        '
        'lb_Check項目
        '
        Me.lb_Check項目.AutoSize = True
        Me.lb_Check項目.ForeColor = System.Drawing.Color.Navy
        Me.lb_Check項目.Location = New System.Drawing.Point(375, 493)
        Me.lb_Check項目.Name = "lb_Check項目"
        Me.lb_Check項目.Size = New System.Drawing.Size(74, 12)
        Me.lb_Check項目.TabIndex = 40
        Me.lb_Check項目.Text = "lb_Check項目"
        '
        'frm_GetBinderInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 706)
        Me.Controls.Add(Me.lb_Check項目)
        Me.Controls.Add(Me.ErrMsg1)
        Me.Controls.Add(Me.InfoMsg1)
        Me.Controls.Add(Me.lb_LinkFolderPath)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.btn_Exec)
        Me.Controls.Add(Me.lb_空インデックス)
        Me.Controls.Add(Me.lb_IndexTabSpace)
        Me.Controls.Add(Me.lb_FirstNoIndex)
        Me.Controls.Add(Me.lb_空バインダリスト)
        Me.Controls.Add(Me.lb_インデックス使用制限文字)
        Me.Controls.Add(Me.lb_インデックス同名)
        Me.Controls.Add(Me.lb_NoIndexBinder)
        Me.Controls.Add(Me.lb_SameTitle)
        Me.Controls.Add(Me.lb_MergeIndexInfo)
        Me.Controls.Add(Me.lb_IndexInfo)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lb_eDocSearch)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lb_Annotation)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lb_制限長を超えるキャビネット名)
        Me.Controls.Add(Me.lb_一括モードバインダ)
        Me.Controls.Add(Me.lb_AllBinderInfo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.PBar_BinderCheck)
        Me.Controls.Add(Me.PBar_IndexInfo)
        Me.Controls.Add(Me.PBar_eDocSearch)
        Me.Controls.Add(Me.PBar_Annotation)
        Me.Controls.Add(Me.btn_BinderCheck)
        Me.Controls.Add(Me.btn_PutPageInfo)
        Me.Controls.Add(Me.btn_eDocSearch)
        Me.Controls.Add(Me.btn_Annotation)
        Me.Controls.Add(Me.btn_AllBinderInfo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btn_End)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frm_GetBinderInfo"
        Me.Text = "frm_GetBinderInfo"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_End As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btn_AllBinderInfo As System.Windows.Forms.Button
    Friend WithEvents btn_Annotation As System.Windows.Forms.Button
    Friend WithEvents btn_eDocSearch As System.Windows.Forms.Button
    Friend WithEvents btn_PutPageInfo As System.Windows.Forms.Button
    Friend WithEvents btn_BinderCheck As System.Windows.Forms.Button
    Friend WithEvents PBar_Annotation As System.Windows.Forms.ProgressBar
    Friend WithEvents PBar_eDocSearch As System.Windows.Forms.ProgressBar
    Friend WithEvents PBar_IndexInfo As System.Windows.Forms.ProgressBar
    Friend WithEvents PBar_BinderCheck As System.Windows.Forms.ProgressBar
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lb_AllBinderInfo As System.Windows.Forms.Label
    Friend WithEvents lb_一括モードバインダ As System.Windows.Forms.Label
    Friend WithEvents lb_制限長を超えるキャビネット名 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lb_Annotation As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lb_eDocSearch As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lb_IndexInfo As System.Windows.Forms.Label
    Friend WithEvents lb_MergeIndexInfo As System.Windows.Forms.Label
    Friend WithEvents lb_SameTitle As System.Windows.Forms.Label
    Friend WithEvents lb_NoIndexBinder As System.Windows.Forms.Label
    Friend WithEvents lb_インデックス同名 As System.Windows.Forms.Label
    Friend WithEvents lb_インデックス使用制限文字 As System.Windows.Forms.Label
    Friend WithEvents lb_空バインダリスト As System.Windows.Forms.Label
    Friend WithEvents lb_FirstNoIndex As System.Windows.Forms.Label
    Friend WithEvents lb_IndexTabSpace As System.Windows.Forms.Label
    Friend WithEvents lb_空インデックス As System.Windows.Forms.Label
    Friend WithEvents btn_Exec As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lb_LinkFolderPath As System.Windows.Forms.Label
    Friend WithEvents InfoMsg1 As System.Windows.Forms.Label
    Friend WithEvents ErrMsg1 As System.Windows.Forms.Label
    Friend WithEvents lb_Check項目 As System.Windows.Forms.Label
End Class
