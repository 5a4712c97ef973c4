Partial Class frmVBSearchKeywords3
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVBSearchKeywords3))
        Me.BTN_OK = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.BTN_CANCEL = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.STS_STATUS = New System.Windows.Forms.ToolStripStatusLabel()
        Me.DGV_KEYWORDS = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CMS_PASTE = New System.Windows.Forms.ToolStripMenuItem()
        Me.CBO_SYSTEM_TITLE = New System.Windows.Forms.ComboBox()
        Me.BTN_PATHNAME = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GRB_INSTANCE = New VBSearchKeywords3.ColoredGroupBox1()
        Me.OPT_OLD_INSTANCE = New System.Windows.Forms.RadioButton()
        Me.OPT_NEW_INSTANCE = New System.Windows.Forms.RadioButton()
        Me.GRB_MULTI = New VBSearchKeywords3.ColoredGroupBox1()
        Me.OPT_AND = New System.Windows.Forms.RadioButton()
        Me.OPT_OR = New System.Windows.Forms.RadioButton()
        Me.GRB_OPTION = New VBSearchKeywords3.ColoredGroupBox1()
        Me.CHK_SEPARATE_MODULE = New System.Windows.Forms.CheckBox()
        Me.CHK_OMIT_COMMENTS = New System.Windows.Forms.CheckBox()
        Me.CHK_REGEX = New System.Windows.Forms.CheckBox()
        Me.CHK_PREV_NEXT = New System.Windows.Forms.CheckBox()
        Me.CHK_CASE = New System.Windows.Forms.CheckBox()
        Me.BTN_PATHNAME2 = New System.Windows.Forms.Button()
        Me.GRB_MODE = New VBSearchKeywords3.ColoredGroupBox1()
        Me.OPT_SIN = New System.Windows.Forms.RadioButton()
        Me.OPT_VB = New System.Windows.Forms.RadioButton()
        Me.CCN_DGV_PATHNAME = New VBSearchKeywords3.DGV_PATHNAME()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CCN_TXT_PATHNAME = New VBSearchKeywords3.TXT_PATHNAME()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.MNU_CLEAR_KEYWORD = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU_CLEAR_OMITPATH = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU_DELETE_TITLE = New System.Windows.Forms.ToolStripMenuItem()
        Me.MNU_GUIDE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CHK_WORDWRAP = New System.Windows.Forms.CheckBox()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.DGV_KEYWORDS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GRB_INSTANCE.SuspendLayout()
        Me.GRB_MULTI.SuspendLayout()
        Me.GRB_OPTION.SuspendLayout()
        Me.GRB_MODE.SuspendLayout()
        CType(Me.CCN_DGV_PATHNAME, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BTN_OK
        '
        Me.BTN_OK.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BTN_OK.ForeColor = System.Drawing.Color.Red
        Me.BTN_OK.Location = New System.Drawing.Point(505, 427)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.Size = New System.Drawing.Size(153, 93)
        Me.BTN_OK.TabIndex = 9
        Me.BTN_OK.Text = "処理開始"
        Me.BTN_OK.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Green
        Me.Label1.Location = New System.Drawing.Point(19, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "ルートフォルダ"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Label1, "フォルダウィンドウからの" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ドラッグ＆ドロップで登録できます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "プロジェクトフォルダ、ソリューション" & _
                "フォルダ、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "又はProjects全体でも構いません。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Green
        Me.Label2.Location = New System.Drawing.Point(7, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(97, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "システムタイトル"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Label2, "プルダウンリストから選択するか、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "新しいシステムタイトルを入力します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "新しいシステムタイトルを入力して検索処理の実行すると" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "次回からはその新しいシステムタイトルが" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "プルダウンリストに追加されます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Green
        Me.Label3.Location = New System.Drawing.Point(14, 209)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "検索キーワード"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Label3, "検索するキーワードを入力します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ワイルドカード文字は認識されません。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "複数のキーワードを指定した場合は" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "OR条件として動作" & _
                "します。")
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Green
        Me.Label4.Location = New System.Drawing.Point(12, 59)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(92, 39)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "検索を除外する" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "フォルダ" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(複数登録可)"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Label4, "フォルダウィンドウから" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "複数の除外フォルダを一度に" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ドラッグ＆ドロップで登録できます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(ルートフォルダ" & _
                "配下であること)")
        '
        'BTN_CANCEL
        '
        Me.BTN_CANCEL.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_CANCEL.Location = New System.Drawing.Point(0, 0)
        Me.BTN_CANCEL.Name = "BTN_CANCEL"
        Me.BTN_CANCEL.Size = New System.Drawing.Size(0, 0)
        Me.BTN_CANCEL.TabIndex = 8
        Me.BTN_CANCEL.TabStop = False
        Me.BTN_CANCEL.Text = "Cancel"
        Me.BTN_CANCEL.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.STS_STATUS})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 549)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(667, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 10
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'STS_STATUS
        '
        Me.STS_STATUS.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.STS_STATUS.Name = "STS_STATUS"
        Me.STS_STATUS.Size = New System.Drawing.Size(131, 17)
        Me.STS_STATUS.Text = "ToolStripStatusLabel1"
        Me.STS_STATUS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DGV_KEYWORDS
        '
        Me.DGV_KEYWORDS.AllowDrop = True
        Me.DGV_KEYWORDS.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_KEYWORDS.ContextMenuStrip = Me.ContextMenuStrip1
        Me.DGV_KEYWORDS.Location = New System.Drawing.Point(106, 206)
        Me.DGV_KEYWORDS.Name = "DGV_KEYWORDS"
        Me.DGV_KEYWORDS.RowTemplate.Height = 21
        Me.DGV_KEYWORDS.Size = New System.Drawing.Size(533, 145)
        Me.DGV_KEYWORDS.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.DGV_KEYWORDS, "検索するキーワードを入力します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ワイルドカード文字は認識されません。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "複数のキーワードを指定した場合は" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "OR条件として動作" & _
                "します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ContextMenuStrip1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CMS_PASTE})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.ShowImageMargin = False
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(185, 26)
        '
        'CMS_PASTE
        '
        Me.CMS_PASTE.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.CMS_PASTE.Name = "CMS_PASTE"
        Me.CMS_PASTE.Size = New System.Drawing.Size(184, 22)
        Me.CMS_PASTE.Text = "テキストをまとめて貼り付け"
        Me.CMS_PASTE.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.CMS_PASTE.ToolTipText = "複数行のテキストをコピーしておいて、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "このメニューでまとめて貼り付けられます。"
        '
        'CBO_SYSTEM_TITLE
        '
        Me.CBO_SYSTEM_TITLE.FormattingEnabled = True
        Me.CBO_SYSTEM_TITLE.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.CBO_SYSTEM_TITLE.Location = New System.Drawing.Point(106, 7)
        Me.CBO_SYSTEM_TITLE.MaxLength = 100
        Me.CBO_SYSTEM_TITLE.Name = "CBO_SYSTEM_TITLE"
        Me.CBO_SYSTEM_TITLE.Size = New System.Drawing.Size(533, 21)
        Me.CBO_SYSTEM_TITLE.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.CBO_SYSTEM_TITLE, "プルダウンリストから選択するか、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "新しいシステムタイトルを入力します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "新しいシステムタイトルを入力して検索処理の実行すると" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "次回からはその新しいシステムタイトルが" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "プルダウンリストに追加され" & _
                "ます。")
        '
        'BTN_PATHNAME
        '
        Me.BTN_PATHNAME.Location = New System.Drawing.Point(639, 31)
        Me.BTN_PATHNAME.Name = "BTN_PATHNAME"
        Me.BTN_PATHNAME.Size = New System.Drawing.Size(19, 21)
        Me.BTN_PATHNAME.TabIndex = 2
        Me.BTN_PATHNAME.TabStop = False
        Me.BTN_PATHNAME.Text = "-"
        Me.ToolTip1.SetToolTip(Me.BTN_PATHNAME, "フォルダの指定はこの参照ボタンの他、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "フォルダウィンドウからのドラッグ＆ドロップでも" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "登録できます。")
        Me.BTN_PATHNAME.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.CHK_WORDWRAP)
        Me.Panel1.Controls.Add(Me.GRB_INSTANCE)
        Me.Panel1.Controls.Add(Me.GRB_MULTI)
        Me.Panel1.Controls.Add(Me.GRB_OPTION)
        Me.Panel1.Controls.Add(Me.BTN_PATHNAME2)
        Me.Panel1.Controls.Add(Me.CBO_SYSTEM_TITLE)
        Me.Panel1.Controls.Add(Me.GRB_MODE)
        Me.Panel1.Controls.Add(Me.BTN_OK)
        Me.Panel1.Controls.Add(Me.CCN_DGV_PATHNAME)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.BTN_PATHNAME)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.CCN_TXT_PATHNAME)
        Me.Panel1.Controls.Add(Me.DGV_KEYWORDS)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 24)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(667, 525)
        Me.Panel1.TabIndex = 18
        '
        'GRB_INSTANCE
        '
        Me.GRB_INSTANCE.AddWidth = 4
        Me.GRB_INSTANCE.AdjustHeight = 10
        Me.GRB_INSTANCE.BorderColor = System.Drawing.Color.DarkGray
        Me.GRB_INSTANCE.Controls.Add(Me.OPT_OLD_INSTANCE)
        Me.GRB_INSTANCE.Controls.Add(Me.OPT_NEW_INSTANCE)
        Me.GRB_INSTANCE.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GRB_INSTANCE.ForeColor = System.Drawing.Color.Purple
        Me.GRB_INSTANCE.Location = New System.Drawing.Point(10, 460)
        Me.GRB_INSTANCE.Name = "GRB_INSTANCE"
        Me.GRB_INSTANCE.Size = New System.Drawing.Size(489, 39)
        Me.GRB_INSTANCE.TabIndex = 7
        Me.GRB_INSTANCE.TabStop = False
        Me.GRB_INSTANCE.Text = "出力するExcelインスタンス指定"
        '
        'OPT_OLD_INSTANCE
        '
        Me.OPT_OLD_INSTANCE.AutoSize = True
        Me.OPT_OLD_INSTANCE.ForeColor = System.Drawing.Color.Blue
        Me.OPT_OLD_INSTANCE.Location = New System.Drawing.Point(211, 16)
        Me.OPT_OLD_INSTANCE.Name = "OPT_OLD_INSTANCE"
        Me.OPT_OLD_INSTANCE.Size = New System.Drawing.Size(240, 17)
        Me.OPT_OLD_INSTANCE.TabIndex = 1
        Me.OPT_OLD_INSTANCE.Text = "既存インスタンス(既に開いているExcel)"
        Me.ToolTip1.SetToolTip(Me.OPT_OLD_INSTANCE, "[既存インスタンス(既に開いているExcel)]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "既にExcelが開いている時はそのインスタンス上にワークブックを開きます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "以前に開いていたExcelワークブックとは" & _
                "関数等で連携がとれますが、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "本処理中にExcelを操作してしまうと処理が異常終了してしまいます。")
        Me.OPT_OLD_INSTANCE.UseVisualStyleBackColor = True
        '
        'OPT_NEW_INSTANCE
        '
        Me.OPT_NEW_INSTANCE.AutoSize = True
        Me.OPT_NEW_INSTANCE.Checked = True
        Me.OPT_NEW_INSTANCE.ForeColor = System.Drawing.Color.Blue
        Me.OPT_NEW_INSTANCE.Location = New System.Drawing.Point(53, 16)
        Me.OPT_NEW_INSTANCE.Name = "OPT_NEW_INSTANCE"
        Me.OPT_NEW_INSTANCE.Size = New System.Drawing.Size(117, 17)
        Me.OPT_NEW_INSTANCE.TabIndex = 0
        Me.OPT_NEW_INSTANCE.TabStop = True
        Me.OPT_NEW_INSTANCE.Text = "新規インスタンス"
        Me.ToolTip1.SetToolTip(Me.OPT_NEW_INSTANCE, "[新規インスタンス]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "新しいExcelのインスタンスを起動して、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "その上にワークブックを開きます" & _
                "。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "以前に開いていたExcelワークブックとは連携がとれなくなりますが、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Excelは複数のインスタンス間ですべてが分離しているわけではな" & _
                "いので" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "他のExcelを操作して問題がないわけではありません。")
        Me.OPT_NEW_INSTANCE.UseVisualStyleBackColor = True
        '
        'GRB_MULTI
        '
        Me.GRB_MULTI.AddWidth = 2
        Me.GRB_MULTI.AdjustHeight = 10
        Me.GRB_MULTI.BorderColor = System.Drawing.Color.DarkGray
        Me.GRB_MULTI.Controls.Add(Me.OPT_AND)
        Me.GRB_MULTI.Controls.Add(Me.OPT_OR)
        Me.GRB_MULTI.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GRB_MULTI.ForeColor = System.Drawing.Color.Purple
        Me.GRB_MULTI.Location = New System.Drawing.Point(10, 228)
        Me.GRB_MULTI.Name = "GRB_MULTI"
        Me.GRB_MULTI.Size = New System.Drawing.Size(90, 72)
        Me.GRB_MULTI.TabIndex = 4
        Me.GRB_MULTI.TabStop = False
        Me.GRB_MULTI.Text = "複数指定時" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "の動作"
        '
        'OPT_AND
        '
        Me.OPT_AND.AutoSize = True
        Me.OPT_AND.ForeColor = System.Drawing.Color.Blue
        Me.OPT_AND.Location = New System.Drawing.Point(8, 49)
        Me.OPT_AND.Name = "OPT_AND"
        Me.OPT_AND.Size = New System.Drawing.Size(71, 16)
        Me.OPT_AND.TabIndex = 1
        Me.OPT_AND.Text = "AND条件"
        Me.ToolTip1.SetToolTip(Me.OPT_AND, "[AND条件]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "複数のキーワードを指定した場合は、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "AND条件として検索を行ないます。")
        Me.OPT_AND.UseVisualStyleBackColor = True
        '
        'OPT_OR
        '
        Me.OPT_OR.AutoSize = True
        Me.OPT_OR.Checked = True
        Me.OPT_OR.ForeColor = System.Drawing.Color.Blue
        Me.OPT_OR.Location = New System.Drawing.Point(8, 28)
        Me.OPT_OR.Name = "OPT_OR"
        Me.OPT_OR.Size = New System.Drawing.Size(63, 16)
        Me.OPT_OR.TabIndex = 0
        Me.OPT_OR.TabStop = True
        Me.OPT_OR.Text = "OR条件"
        Me.ToolTip1.SetToolTip(Me.OPT_OR, "[OR条件]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "複数のキーワードを指定した場合は、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "OR条件として検索を行ないます。")
        Me.OPT_OR.UseVisualStyleBackColor = True
        '
        'GRB_OPTION
        '
        Me.GRB_OPTION.AddWidth = 2
        Me.GRB_OPTION.AdjustHeight = 10
        Me.GRB_OPTION.BorderColor = System.Drawing.Color.DarkGray
        Me.GRB_OPTION.Controls.Add(Me.CHK_SEPARATE_MODULE)
        Me.GRB_OPTION.Controls.Add(Me.CHK_OMIT_COMMENTS)
        Me.GRB_OPTION.Controls.Add(Me.CHK_REGEX)
        Me.GRB_OPTION.Controls.Add(Me.CHK_PREV_NEXT)
        Me.GRB_OPTION.Controls.Add(Me.CHK_CASE)
        Me.GRB_OPTION.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GRB_OPTION.ForeColor = System.Drawing.Color.Purple
        Me.GRB_OPTION.Location = New System.Drawing.Point(10, 354)
        Me.GRB_OPTION.Name = "GRB_OPTION"
        Me.GRB_OPTION.Size = New System.Drawing.Size(649, 62)
        Me.GRB_OPTION.TabIndex = 5
        Me.GRB_OPTION.TabStop = False
        Me.GRB_OPTION.Text = "検索オプション"
        '
        'CHK_SEPARATE_MODULE
        '
        Me.CHK_SEPARATE_MODULE.AutoSize = True
        Me.CHK_SEPARATE_MODULE.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CHK_SEPARATE_MODULE.ForeColor = System.Drawing.Color.Blue
        Me.CHK_SEPARATE_MODULE.Location = New System.Drawing.Point(22, 40)
        Me.CHK_SEPARATE_MODULE.Name = "CHK_SEPARATE_MODULE"
        Me.CHK_SEPARATE_MODULE.Size = New System.Drawing.Size(226, 17)
        Me.CHK_SEPARATE_MODULE.TabIndex = 4
        Me.CHK_SEPARATE_MODULE.Text = "モジュール(ファイル単位)で罫線分割"
        Me.ToolTip1.SetToolTip(Me.CHK_SEPARATE_MODULE, "[モジュールで罫線分割]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "通常は内部パス単位に横罫線で区別されて表示されますが、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "チェックを付けると" & _
                "、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "フォーム、クラス等のモジュール単位で横罫線が引かれます。")
        Me.CHK_SEPARATE_MODULE.UseVisualStyleBackColor = True
        '
        'CHK_OMIT_COMMENTS
        '
        Me.CHK_OMIT_COMMENTS.AutoSize = True
        Me.CHK_OMIT_COMMENTS.Checked = True
        Me.CHK_OMIT_COMMENTS.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHK_OMIT_COMMENTS.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CHK_OMIT_COMMENTS.ForeColor = System.Drawing.Color.Blue
        Me.CHK_OMIT_COMMENTS.Location = New System.Drawing.Point(22, 17)
        Me.CHK_OMIT_COMMENTS.Name = "CHK_OMIT_COMMENTS"
        Me.CHK_OMIT_COMMENTS.Size = New System.Drawing.Size(136, 17)
        Me.CHK_OMIT_COMMENTS.TabIndex = 0
        Me.CHK_OMIT_COMMENTS.Text = "コメント行を無視する"
        Me.ToolTip1.SetToolTip(Me.CHK_OMIT_COMMENTS, "[コメント行を無視する]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "チェックを付けると、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "コメント部分は検索対象から除外されます。")
        Me.CHK_OMIT_COMMENTS.UseVisualStyleBackColor = True
        '
        'CHK_REGEX
        '
        Me.CHK_REGEX.AutoSize = True
        Me.CHK_REGEX.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CHK_REGEX.ForeColor = System.Drawing.Color.Blue
        Me.CHK_REGEX.Location = New System.Drawing.Point(366, 17)
        Me.CHK_REGEX.Name = "CHK_REGEX"
        Me.CHK_REGEX.Size = New System.Drawing.Size(114, 17)
        Me.CHK_REGEX.TabIndex = 2
        Me.CHK_REGEX.Text = "正規表現を使用"
        Me.ToolTip1.SetToolTip(Me.CHK_REGEX, "[キーワード指定に正規表現を使用]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "チェックを付けると、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & ".NET Framework" & _
                "の「正規表現」を" & "使用して検索されます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(正規表現を熟知されている方が利用対象となります)")
        Me.CHK_REGEX.UseVisualStyleBackColor = True
        '
        'CHK_PREV_NEXT
        '
        Me.CHK_PREV_NEXT.AutoSize = True
        Me.CHK_PREV_NEXT.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CHK_PREV_NEXT.ForeColor = System.Drawing.Color.Blue
        Me.CHK_PREV_NEXT.Location = New System.Drawing.Point(503, 17)
        Me.CHK_PREV_NEXT.Name = "CHK_PREV_NEXT"
        Me.CHK_PREV_NEXT.Size = New System.Drawing.Size(114, 17)
        Me.CHK_PREV_NEXT.TabIndex = 3
        Me.CHK_PREV_NEXT.Text = "前後の行も抽出"
        Me.ToolTip1.SetToolTip(Me.CHK_PREV_NEXT, "[検索結果に前後の行も表示]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "チェックを付けると、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "検索でヒットした行をExcelシート" & _
                "に展開する時に、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "直前・直後の行も表示されるようになります。")
        Me.CHK_PREV_NEXT.UseVisualStyleBackColor = True
        '
        'CHK_CASE
        '
        Me.CHK_CASE.AutoSize = True
        Me.CHK_CASE.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CHK_CASE.ForeColor = System.Drawing.Color.Blue
        Me.CHK_CASE.Location = New System.Drawing.Point(174, 17)
        Me.CHK_CASE.Name = "CHK_CASE"
        Me.CHK_CASE.Size = New System.Drawing.Size(173, 17)
        Me.CHK_CASE.TabIndex = 1
        Me.CHK_CASE.Text = "大文字と小文字を区別する"
        Me.ToolTip1.SetToolTip(Me.CHK_CASE, "[大文字と小文字を区別する]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "チェックを付けると、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "検索キーワー" & _
                "ドの大文字と小文字が区別されます。")
        Me.CHK_CASE.UseVisualStyleBackColor = True
        '
        'BTN_PATHNAME2
        '
        Me.BTN_PATHNAME2.Location = New System.Drawing.Point(639, 55)
        Me.BTN_PATHNAME2.Name = "BTN_PATHNAME2"
        Me.BTN_PATHNAME2.Size = New System.Drawing.Size(19, 21)
        Me.BTN_PATHNAME2.TabIndex = 18
        Me.BTN_PATHNAME2.TabStop = False
        Me.BTN_PATHNAME2.Text = "-"
        Me.ToolTip1.SetToolTip(Me.BTN_PATHNAME2, "フォルダの指定はこの参照ボタンの他、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "フォルダウィンドウからのドラッグ＆ドロップでも" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "登録できます。(複数フォルダ" & _
                "対応)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.BTN_PATHNAME2.UseVisualStyleBackColor = True
        '
        'GRB_MODE
        '
        Me.GRB_MODE.AddWidth = 4
        Me.GRB_MODE.AdjustHeight = 10
        Me.GRB_MODE.BorderColor = System.Drawing.Color.DarkGray
        Me.GRB_MODE.Controls.Add(Me.OPT_SIN)
        Me.GRB_MODE.Controls.Add(Me.OPT_VB)
        Me.GRB_MODE.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GRB_MODE.ForeColor = System.Drawing.Color.Purple
        Me.GRB_MODE.Location = New System.Drawing.Point(10, 419)
        Me.GRB_MODE.Name = "GRB_MODE"
        Me.GRB_MODE.Size = New System.Drawing.Size(489, 39)
        Me.GRB_MODE.TabIndex = 6
        Me.GRB_MODE.TabStop = False
        Me.GRB_MODE.Text = "ファイル検索モード"
        '
        'OPT_SIN
        '
        Me.OPT_SIN.AutoSize = True
        Me.OPT_SIN.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OPT_SIN.ForeColor = System.Drawing.Color.Blue
        Me.OPT_SIN.Location = New System.Drawing.Point(254, 16)
        Me.OPT_SIN.Name = "OPT_SIN"
        Me.OPT_SIN.Size = New System.Drawing.Size(203, 16)
        Me.OPT_SIN.TabIndex = 1
        Me.OPT_SIN.Text = "*.sln、*.vbproj、*.Designer.vb"
        Me.ToolTip1.SetToolTip(Me.OPT_SIN, "[*.sln、*.vbproj、*.Designer.vb]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "チェックを付けると、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "・Windowsフォーム等のデ" & _
                "ザイナ設定ファイル" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "・プロジェクトの設定ファイル" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "・ソリューションの設定ファイル" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "が検索対象になります。")
        Me.OPT_SIN.UseVisualStyleBackColor = True
        '
        'OPT_VB
        '
        Me.OPT_VB.AutoSize = True
        Me.OPT_VB.Checked = True
        Me.OPT_VB.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OPT_VB.ForeColor = System.Drawing.Color.Blue
        Me.OPT_VB.Location = New System.Drawing.Point(53, 16)
        Me.OPT_VB.Name = "OPT_VB"
        Me.OPT_VB.Size = New System.Drawing.Size(173, 16)
        Me.OPT_VB.TabIndex = 0
        Me.OPT_VB.TabStop = True
        Me.OPT_VB.Text = "*.vb(*.Designer.vbは除く)"
        Me.ToolTip1.SetToolTip(Me.OPT_VB, "[*.vb(*.Designer.vbは除く)]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "チェックを付けると、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ユーザーが作成したモジュ" & _
                "ールやクラスのソースコードが" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "検索対象になります。")
        Me.OPT_VB.UseVisualStyleBackColor = True
        '
        'CCN_DGV_PATHNAME
        '
        Me.CCN_DGV_PATHNAME.AllowDrop = True
        Me.CCN_DGV_PATHNAME.AllowUserToAddRows = False
        Me.CCN_DGV_PATHNAME.AllowUserToDeleteRows = False
        Me.CCN_DGV_PATHNAME.AllowUserToResizeColumns = False
        Me.CCN_DGV_PATHNAME.AllowUserToResizeRows = False
        Me.CCN_DGV_PATHNAME.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.CCN_DGV_PATHNAME.ColumnHeadersVisible = False
        Me.CCN_DGV_PATHNAME.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1})
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle15.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CCN_DGV_PATHNAME.DefaultCellStyle = DataGridViewCellStyle15
        Me.CCN_DGV_PATHNAME.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.CCN_DGV_PATHNAME.EnableHeadersVisualStyles = False
        Me.CCN_DGV_PATHNAME.Location = New System.Drawing.Point(106, 56)
        Me.CCN_DGV_PATHNAME.Name = "CCN_DGV_PATHNAME"
        Me.CCN_DGV_PATHNAME.PathName = New String(-1) {}
        Me.CCN_DGV_PATHNAME.ReadOnly = True
        Me.CCN_DGV_PATHNAME.RowHeadersVisible = False
        Me.CCN_DGV_PATHNAME.RowTemplate.Height = 21
        Me.CCN_DGV_PATHNAME.Size = New System.Drawing.Size(533, 145)
        Me.CCN_DGV_PATHNAME.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.CCN_DGV_PATHNAME, "[検索を除外するフォルダ]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ここに検索を除外するフォルダがあればドラッグ＆ドロップで登録できます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "複数のフォルダは同時にドラッグで" & "きますが、所属するおやフォルダが異なる場合は" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "複数回に分けてドラッグさせて下さい。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "２回目以降は追加か置き換えかのメッセージが表示されるので" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "判断の上でご利用下さい。")
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle16.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle16
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn1.Width = 513
        '
        'CCN_TXT_PATHNAME
        '
        Me.CCN_TXT_PATHNAME.AllowDrop = True
        Me.CCN_TXT_PATHNAME.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.CCN_TXT_PATHNAME.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CCN_TXT_PATHNAME.Location = New System.Drawing.Point(106, 32)
        Me.CCN_TXT_PATHNAME.MaxLength = 1024
        Me.CCN_TXT_PATHNAME.Name = "CCN_TXT_PATHNAME"
        Me.CCN_TXT_PATHNAME.PathName = ""
        Me.CCN_TXT_PATHNAME.ReadOnly = True
        Me.CCN_TXT_PATHNAME.Size = New System.Drawing.Size(533, 20)
        Me.CCN_TXT_PATHNAME.TabIndex = 1
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.MenuStrip1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MNU_CLEAR_KEYWORD, Me.MNU_CLEAR_OMITPATH, Me.MNU_DELETE_TITLE, Me.MNU_GUIDE})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(667, 24)
        Me.MenuStrip1.TabIndex = 19
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'MNU_CLEAR_KEYWORD
        '
        Me.MNU_CLEAR_KEYWORD.Name = "MNU_CLEAR_KEYWORD"
        Me.MNU_CLEAR_KEYWORD.Size = New System.Drawing.Size(112, 20)
        Me.MNU_CLEAR_KEYWORD.Text = "キーワード消去(&C)"
        Me.MNU_CLEAR_KEYWORD.ToolTipText = "[キーワード消去]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "現在登録されている検索キーワードをすべて消去します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'MNU_CLEAR_OMITPATH
        '
        Me.MNU_CLEAR_OMITPATH.Name = "MNU_CLEAR_OMITPATH"
        Me.MNU_CLEAR_OMITPATH.Size = New System.Drawing.Size(124, 20)
        Me.MNU_CLEAR_OMITPATH.Text = "除外フォルダ消去(&D)"
        Me.MNU_CLEAR_OMITPATH.ToolTipText = "[除外フォルダ消去]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "現在登録されている除外フォルダをすべて消去します。"
        '
        'MNU_DELETE_TITLE
        '
        Me.MNU_DELETE_TITLE.Name = "MNU_DELETE_TITLE"
        Me.MNU_DELETE_TITLE.Size = New System.Drawing.Size(140, 20)
        Me.MNU_DELETE_TITLE.Text = "システムタイトル削除(&X)"
        Me.MNU_DELETE_TITLE.ToolTipText = "[システムタイトル削除]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "現在選択されているシステムタイトルを削除します。"
        '
        'MNU_GUIDE
        '
        Me.MNU_GUIDE.Name = "MNU_GUIDE"
        Me.MNU_GUIDE.Size = New System.Drawing.Size(81, 20)
        Me.MNU_GUIDE.Text = "概要説明(&H)"
        Me.MNU_GUIDE.ToolTipText = "[概要説明]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "概要説明テキストを表示します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'CHK_WORDWRAP
        '
        Me.CHK_WORDWRAP.AutoSize = True
        Me.CHK_WORDWRAP.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CHK_WORDWRAP.ForeColor = System.Drawing.Color.Blue
        Me.CHK_WORDWRAP.Location = New System.Drawing.Point(63, 503)
        Me.CHK_WORDWRAP.Name = "CHK_WORDWRAP"
        Me.CHK_WORDWRAP.Size = New System.Drawing.Size(296, 17)
        Me.CHK_WORDWRAP.TabIndex = 8
        Me.CHK_WORDWRAP.Text = "シート上の表示内容を列幅内で自動的に折り返す"
        Me.CHK_WORDWRAP.UseVisualStyleBackColor = True
        '
        'frmVBSearchKeywords3
        '
        Me.AcceptButton = Me.BTN_OK
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.CancelButton = Me.BTN_CANCEL
        Me.ClientSize = New System.Drawing.Size(667, 571)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.BTN_CANCEL)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "frmVBSearchKeywords3"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "VB.NETキーワード使用一覧"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.DGV_KEYWORDS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GRB_INSTANCE.ResumeLayout(False)
        Me.GRB_INSTANCE.PerformLayout()
        Me.GRB_MULTI.ResumeLayout(False)
        Me.GRB_MULTI.PerformLayout()
        Me.GRB_OPTION.ResumeLayout(False)
        Me.GRB_OPTION.PerformLayout()
        Me.GRB_MODE.ResumeLayout(False)
        Me.GRB_MODE.PerformLayout()
        CType(Me.CCN_DGV_PATHNAME, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
