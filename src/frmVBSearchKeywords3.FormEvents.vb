' Prepares the main search form and moves its saved settings between My.Settings and the controls.
' The constructor sets up a one-column keyword grid, the captions of the two folder connector
' controls and DPI sizing, except when running in the designer. Form_Load restores the window
' location and parses the SystemInfo setting into the g_tblSystem table and g_tblSystemMAX, then
' reads four option flags and measures the status text length. Form_Shown, which runs after Load,
' copies that state into the combo box, check boxes and grid, and sets g_objOmitDoubleClick.Shown
' last, after the other controls are set. Form_FormClosed writes the table and flags back only
' when g_swUpdate is set.
Imports VBSearchKeywords3.modCommonModule1
Imports VBSearchKeywords3.modPathFileControl
Imports VBSearchKeywords3.modFormDpiMgr1
Imports VBSearchKeywords3.modAdjustLocationSize
Imports System.IO

Partial Public Class frmVBSearchKeywords3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Nothing beyond InitializeComponent runs in design mode, so the designer never builds
    ''' g_objOmitDoubleClick or calls the DPI routine; at runtime the DPI adjustment is the last
    ''' step.
    ''' </summary>
    Public Sub New()
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        If Me.DesignMode() Then
            ' デザイナーのエラーを避けるため  
        Else
            Dim w_intWidth As Integer
            '-------------------------------------------------
            'DataGridView -- DGV_KEYWORDS の設定・Columnの追加
            '-------------------------------------------------
            g_objOmitDoubleClick = New clsOmitDoubleClick2(Me, True, g_blnEnabledODC)
            ' The grid is a single headerless column that users cannot resize or sort, and a cell
            ' enters edit mode as soon as it gets focus; g_objOmitDoubleClick is created just
            ' before with g_blnEnabledODC, whose initializer has already set it to False.
            With DGV_KEYWORDS
                .AutoSize = False
                .AllowUserToResizeColumns = False
                .AllowUserToResizeRows = False
                .EnableHeadersVisualStyles = False
                .RowHeadersVisible = False
                .ColumnHeadersVisible = False
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .ColumnCount = 1
                .DefaultCellStyle.ForeColor = Color.Black
                .DefaultCellStyle.BackColor = Color.White
                .EditMode = DataGridViewEditMode.EditOnEnter
                ' Example: a 300-pixel grid that is not yet scrolled (offset 0) gives a column 280
                ' pixels wide, leaving 20 pixels to the right of the column.
                w_intWidth = .Width - .VerticalScrollingOffset - 20
                With .Columns(0)
                    .Width = w_intWidth
                    .AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                    .ToolTipText = "検索キーワードを入力して下さい。"
                End With
            End With
            '-------------------------------------------------
            'Connector -- CCN_TXT_PATHNAME の設定
            '-------------------------------------------------
            With CCN_TXT_PATHNAME
                .Title = "ルートフォルダ"
                .DescriptionText = "「ルートフォルダ」を指定して下さい"
                ' WindowName copies the form caption as it is at construction time, so a later
                ' change to Me.Text does not reach the connectors.
                .WindowName = Me.Text
            End With
            '-------------------------------------------------
            'Connector -- CCN_DGV_PATHNAME の設定
            '-------------------------------------------------
            With CCN_DGV_PATHNAME
                .Title = "検索を除外するフォルダ"
                .DescriptionText = "「検索を除外するフォルダ」を指定して下さい" & vbCrLf & "(複数の場合は繰り返し指定できます)"
                .WindowName = Me.Text
            End With
            '-------------------------------------------------
            'フォームのDpi対応(DpiMisMacthedが呼ばれるタイミングの前に行う)
            '-------------------------------------------------
            Call GP_AdjustFormSizeByDpi(Me)
        End If
    End Sub

    '-------------------------------------------------
    'フォーム定数
    '-------------------------------------------------
    ReadOnly g_cnsYen As String = System.IO.Path.DirectorySeparatorChar

    '-------------------------------------------------
    'Predicate-DoubleClick
    '-------------------------------------------------
    Private g_blnEnabledODC As Boolean = False

    '-------------------------------------------------
    'INI保存対象
    '-------------------------------------------------
    'コメント除外優先
    Private g_strSystemTitle As String = ""                                     'システムタイトル
    ''' <summary>
    ''' Set to empty in Form_Shown when no systems are stored, together with g_strSystemTitle.
    ''' </summary>
    Private g_strRootPathName As String = ""                                    'ルートフォルダ
    '-------------------------------------------------------------------------------------------------------------------------
    Private g_tblKeywordMAX As Integer = -1                                     '検索キーワードの数 Array.Length()をしない
    Private g_tblKeywordNeed As Integer = 0                                     '検索キーワードの必要数
    Private g_blnOmitComment As Boolean = False                                 'コメントLINE無視
    Private g_blnCase As Boolean = True                                         '大文字／小文字を区別する
    Private g_blnRegex As Boolean = False                                       '正規表現
    Private g_blnPrevNext As Boolean = False                                    '探索順序 前後
    Private g_blnAndCase As Boolean = False                                     'マルチキーワード AND検索
    Private g_strDispKeyword As String = ""                                     'キーワードの表示制御文字列(ヒット件数)
    ''' <summary>
    ''' Held with g_intExcelRowCount; neither is read or written by the form events here.
    ''' </summary>
    Private g_intExcelVersion As Integer = 11                                   'Excelのバージョン    Allオプション時に使用['Office 2003以降'以外
    Private g_intExcelRowCount As Integer = 1048576                             'Excelのバージョン最大行数
    Private g_blnCellWordWrap As Boolean = False                                    'セルの折り返し 折りたたみON時でも機能する

    '-------------------------------------------------
    'INI保存とともに作成する
    '-------------------------------------------------
    Private g_swUpdate As Boolean = False                                       'プロパティに更新済信号
    '-------------------------------------------------
    Private g_tblSystemMAX As Integer = -1                                      'システムの数 Array.Length()をしない
    '-------------------------------------------------
    '除外ファルダリスト
    '-------------------------------------------------
    'フォルダ
    '-------------------------------------------------
    'ファイル数を求める
    '-------------------------------------------------
    Private g_tblSelectKeyword() As String
    ''' <summary>
    ''' Kept next to g_tblSelectKeyword; neither array is allocated by these events.
    ''' </summary>
    Private g_tblOrgKeyword() As String                                         'MultiKeywordに使用
    '-------------------------------------------------
    '進捗状況 表示文字最大MAX値
    '-------------------------------------------------
    Private g_intStatusLength As Integer = 100                                  '初期値
    '-------------------------------------------------
    '検索結果
    '-------------------------------------------------
    Private g_tblSouceRowMax As Integer = -1                                    '検索キーワードの数 Array.Length()をしない
    ''' <summary>
    ''' Both result bounds start at -1, the empty value used by every MAX field.
    ''' </summary>
    Private g_tblSouceRow2Max As Integer = -1                                   '検索キーワードの数 Array.Length()をしない

#Region "フォームイベント"

    ''' <summary>
    ''' Runs on every activation, not just the first, so this form is the shared owner again each
    ''' time it regains focus.
    ''' </summary>
    Private Sub Form_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        '-------------------------------------------------
        '共通OWNERオブジェクト
        '-------------------------------------------------
        g_objOwnerForm = Me
    End Sub

    ''' <summary>
    ''' Saving happens on close, so values changed during the session persist only if g_swUpdate was
    ''' set before closing.
    ''' </summary>
    Private Sub Form_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim w_intCnt As Integer
        Dim w_intCnt2 As Integer
        '-------------------------------------------------
        'フォームの位置を保存
        '-------------------------------------------------
        If Me.WindowState = System.Windows.Forms.FormWindowState.Normal Then
            ' The location is stored only in the Normal state, so closing while minimized or
            ' maximized keeps the previously saved position.
            My.Settings.FormLocation = Me.Location
        End If
        '-------------------------------------------------
        'プロパティに更新済信号があれば保存する
        '-------------------------------------------------
        If g_swUpdate Then
            '-------------------------------------------------
            'システム情報の構成
            '-------------------------------------------------
            Dim w_strROW2 As String
            ' Builds the exact text that Form_Load parses: one line per system made of SYS_NAME,
            ' ROOTPATH and each OMITPATH entry joined by tabs, for example
            ' "A<tab>C:\src<tab>C:\src\obj".
            Dim w_strSystemInfo As String = String.Empty
            '
            For w_intCnt = 0 To g_tblSystemMAX
                With g_tblSystem(w_intCnt)
                    w_strROW2 = .SYS_NAME & vbTab & .ROOTPATH
                    ' A system loaded without exclusion folders has OMITPATH holding one empty
                    ' string, so its line ends with a tab and an empty field.
                    For w_intCnt2 = 0 To .OMITPATH.GetUpperBound(0)
                        w_strROW2 = w_strROW2 & vbTab & .OMITPATH(w_intCnt2)
                    Next
                    ' CRLF goes only between records, so there is no trailing line break that
                    ' would turn into an extra empty record on the next load.
                    If w_strSystemInfo.Length <> 0 Then w_strSystemInfo = w_strSystemInfo & vbCrLf
                    w_strSystemInfo = w_strSystemInfo & w_strROW2
                End With
            Next
            My.Settings.SystemInfo = w_strSystemInfo
            '-------------------------------------------------
            '他プロパティも設定しておく
            '-------------------------------------------------
            My.Settings.OmitComment = g_blnOmitComment        'コメント除外優先
            ' Only these four option flags are written back; g_blnPrevNext, g_blnAndCase and the
            ' Excel fields are not stored here.
            My.Settings.UCase = g_blnCase                      '大文字／小文字を区別する
            My.Settings.Regex = g_blnRegex                    '正規表現
            My.Settings.CellWordWrap = g_blnCellWordWrap      'セルの折り返し 折りたたみON時でも機能する
        End If
    End Sub


    ''' <summary>
    ''' The field values set here are what Form_Shown copies into the controls.
    ''' </summary>
    Private Sub Form_Load(sender As Object, e As EventArgs) Handles Me.Load
        '-------------------------------------------------
        '共通OWNERオブジェクト
        '-------------------------------------------------
        g_objOwnerForm = Me
        ' Set alongside g_objOwnerForm so both refer to this form from Load onward.
        My.Application.TargetForm = Me
        '-------------------------------------------------
        'ファンクションキー機能用処理
        '-------------------------------------------------
        Me.MNU_CLEAR_KEYWORD.Visible = False            'キーワードのクリア
        ' Both menu items stay hidden from load; these events never show them again.
        Me.MNU_DELETE_TITLE.Visible = False             'システムを削除
        '-------------------------------------------------
        'プロパティを読み込む
        'アップグレード
        '-------------------------------------------------
        Dim w_intCnt As Integer = 0
        ' When the flag is set, Upgrade copies the values kept by a previous build of the
        ' application, and clearing and saving the flag makes this happen only once.
        If My.Settings.UpgradeRequired Then
            'アップグレードする
            My.Settings.Upgrade()
            My.Settings.UpgradeRequired = False
            'プロパティを保存
            My.Settings.Save()
        End If
        ' Runs after any upgrade, so the location it receives may be one carried over by Upgrade.
        Call GP_FormAdjustLocation1(Me, My.Settings.FormLocation, False, Nothing)
        '-------------------------------------------------
        'システムテーブル: g_tblSystem() & g_tblSystemMAX
        '[64][128][MAX_PATH][MAX_PATH][MAX_PATH][MAX_PATH][MAX_PATH][MAX_PATH]
        'g_tblSystemMAXを設定後にg_tblSystemを配列作成すること
        '-------------------------------------------------
        Dim w_intCnt2 As Integer
        Dim w_strREC As String
        Dim w_strBODY As String
        '-------------------------------------------------
        w_strBODY = String.Empty & My.Settings.SystemInfo
        If w_strBODY.Length > 0 Then
            ' Each line of the setting becomes one system entry; with two lines the upper bound is
            ' 1, so g_tblSystemMAX is 1 and the table gets indexes 0 and 1, which is why the MAX
            ' value is set before the ReDim.
            Dim w_strROW As String() = w_strBODY.Split(vbCrLf)
            g_tblSystemMAX = w_strROW.GetUpperBound(0)
            ReDim g_tblSystem(0 To g_tblSystemMAX)
            For w_intCnt = 0 To g_tblSystemMAX
                w_strREC = w_strROW(w_intCnt)
                ' Column 0 is the system name, column 1 the root folder, and columns 2 and up are
                ' the excluded folders; Trim removes surrounding white space from each one.
                Dim w_strColumn As String() = w_strREC.Split(vbTab)
                With g_tblSystem(w_intCnt)
                    ' NO is 1-based, while the table index is 0-based.
                    .NO = w_intCnt + 1
                    .SYS_NAME = w_strColumn(0).Trim
                    .ROOTPATH = w_strColumn(1).Trim
                    If w_strColumn.GetUpperBound(0) >= 2 Then
                        ' Example: five columns give an upper bound of 4, so OMITPATH is sized 0
                        ' To 2 and receives columns 2, 3 and 4.
                        ReDim .OMITPATH(0 To w_strColumn.GetUpperBound(0) - 2)
                        w_intCnt2 = 2
                        Dim w_intIdx As Integer = 0
                        While w_intCnt2 <= w_strColumn.GetUpperBound(0)
                            .OMITPATH(w_intIdx) = w_strColumn(w_intCnt2).Trim
                            w_intCnt2 = w_intCnt2 + 1
                            w_intIdx = w_intIdx + 1
                        End While
                    Else
                        ' With no exclusion columns, OMITPATH still gets one empty element instead
                        ' of being left unallocated, so the save loop in Form_FormClosed can
                        ' always call GetUpperBound on it.
                        ReDim .OMITPATH(0 To 0)
                        .OMITPATH(0) = String.Empty
                    End If
                End With
            Next
        Else
            g_tblSystemMAX = -1                                  'システムの数 Array.Length()をしない
            ' ReDim 0 To -1 makes a zero-length array rather than Nothing, so later loops from 0
            ' To g_tblSystemMAX run zero times.
            ReDim g_tblSystem(0 To g_tblSystemMAX)
        End If
        '-------------------------------------------------
        '除外ファルダリスト
        '-------------------------------------------------
        ReDim g_tblOmitFolder(0 To -1)

        '-------------------------------------------------
        'オプションコントロール
        '-------------------------------------------------
        'コメント除外優先
        g_blnOmitComment = My.Settings.OmitComment          '読込時にチェック反映
        ' These flags are only copied into fields here; the check boxes get them in Form_Shown.
        g_blnCase = My.Settings.UCase                       '読込時にチェック反映
        g_blnRegex = My.Settings.Regex                      '読込時にチェック反映
        g_blnCellWordWrap = My.Settings.CellWordWrap        '読込時に反映
        '-------------------------------------------------
        'ステータスバー 表示文字最大MAX値
        '-------------------------------------------------
        ' This TextBox only measures how many characters of the status font fit the strip width.
        ' It is disposed right after.
        Dim w_objTextBox As New TextBox
        ' A temporary TextBox with the status label's font and the strip's width is passed to
        ' FP_GetLengthShowable.
        w_objTextBox.Font = STS_STATUS.Font
        w_objTextBox.Width = StatusStrip1.Width
        '-------------------------------------------------
        g_intStatusLength = FP_GetLengthShowable(w_objTextBox) - 16 '16DOT少ない値 適応桁数で良い
        w_objTextBox.Dispose()
        w_objTextBox = Nothing
    End Sub

    Private Sub Form_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        '-------------------------------------------------
        '画面表示方法調整
        '-------------------------------------------------
        Me.Refresh()
        ' The Refresh and DoEvents pair lets the form paint before the controls are filled.
        Application.DoEvents()
        Dim w_intCnt As Integer
        '-------------------------------------------------
        '画面設定 
        '-------------------------------------------------
        '-------------------------------------------------
        'システムタイトル
        '-------------------------------------------------
        If g_tblSystemMAX >= 0 Then
            w_intCnt = 0
            With CBO_SYSTEM_TITLE
                With .Items
                    ' The list is cleared first so every name appears only once, in the same order
                    ' as g_tblSystem.
                    If .Count <> 0 Then
                        .Clear()
                    End If
                    While w_intCnt <= g_tblSystemMAX
                        .Add(g_tblSystem(w_intCnt).SYS_NAME)
                        w_intCnt = w_intCnt + 1
                    End While
                End With
                ' Setting SelectedIndex to 0 raises the combo's selection-change event for the
                ' first system now, before the keyword grid is cleared below.
                .SelectedIndex = 0                      'イベント発生
            End With
        Else
            ' With no stored systems, the title, root folder and exclusion list are all shown
            ' empty.
            g_strSystemTitle = String.Empty
            g_strRootPathName = String.Empty
            CBO_SYSTEM_TITLE.Text = g_strSystemTitle
            CCN_TXT_PATHNAME.PathName = g_strRootPathName
            CCN_DGV_PATHNAME.ClearList()
        End If
        '-------------------------------------------------
        'キーワード
        '-------------------------------------------------
        With DGV_KEYWORDS.Rows
            ' The keyword grid always starts with no rows, whatever the selection event above did.
            If .Count <> 0 Then .Clear()
        End With
        '-------------------------------------------------
        'オプションコントロール
        '-------------------------------------------------
        'コメント除外優先
        CHK_OMIT_COMMENTS.Checked = g_blnOmitComment          '読込時にチェック反映
        ' The check boxes show the values Form_Load read from My.Settings.
        CHK_CASE.Checked = g_blnCase                          '読込時にチェック反映
        CHK_REGEX.Checked = g_blnRegex                        '読込時にチェック反映
        CHK_WORDWRAP.Checked = g_blnCellWordWrap              '読込時に反映
        '-------------------------------------------------
        '進捗状況 初期表示
        '-------------------------------------------------
        Me.STS_STATUS.Text = "タイトル、ルートフォルダ、キーワード等を指定して「処理開始」をクリックして下さい。 (Ver" & My.Application.Info.Version.ToString() & ")"
        '-------------------------------------------------
        'フォーカスの設定
        '-------------------------------------------------
        Me.CBO_SYSTEM_TITLE.Select()
        '-------------------------------------------------
        'DataGridView -- DGV_KEYWORDS
        '-------------------------------------------------
        '両方でクリア
        DGV_KEYWORDS.CurrentCell = Nothing
        '---------------------------------------------------------------
        'clsOmitDoubleClick2 -- フォームの他コントロール設定後に実施する
        '---------------------------------------------------------------
        g_objOmitDoubleClick.Shown = True
    End Sub

#End Region


End Class
