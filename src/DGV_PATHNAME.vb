' Keeps a list of existing folder paths, and file paths when allowed, in a one-column read-only
' grid. The list is filled from a folder browser dialog opened on double-click, from files dropped
' onto the grid, or by assigning PathName. All three routes feed GP_SetPathName, which may ask
' whether to append or replace, sorts the incoming paths, skips ones already listed, rebuilds
' every row from g_tblPathName according to the display mode, and raises Entried. g_tblPathName
' and its last index g_tblPathNameMax are the shared state; -1 marks an empty list, and every loop
' runs 0 To g_tblPathNameMax.
Imports System.IO
Imports System.ComponentModel

Public Class DGV_PATHNAME
    Inherits DataGridView

    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    ' 変数・定数
    Private g_intDispMode As Integer = 0    '表示方法 0:パスをそのまま表示、1:フォルダ名+パス 2:フォルダ名のみ
    Private g_intEntryMode As Integer = 0   '1 フォルダパスや一覧を表示していてもクリアして入れ直す 0:追加するかを選んだのち追加 
    Private g_blnPermitFile As Boolean = False    'True ファイルも可 False Folderのみ
    Private g_intDispPathNameBytes As Integer = 0 '表示バイト数　ここより大きい場合は[]で簡略化
    Private g_strTitle As String = "フォルダ名"             'メッセージボックスに表示する前置詞
    Private g_strDescriptionText As String = "フォルダを指定して下さい。"  'フォルダの説明文字列
    Private g_strWindowName As String = ""                  'フォームのテキスト(タイトル)
    '［フォルダパス一覧］
    Private g_tblPathName() As String
    ''' <summary>
    ''' Holds the last valid index of g_tblPathName, not a count, so CntPath adds one; a ReDim to -1
    ''' gives a zero-length array.
    ''' </summary>
    Private g_tblPathNameMax As Integer = -1                    '一覧の最大数 （-1で空白）

    '//////////////////////////////////////////////////////////////////////////////////////////////////
    ' フォルダ参照ダイアログボックスを表示
    '//////////////////////////////////////////////////////////////////////////////////////////////////
    Public Sub ShowFolderBrowserDialog()
        ' The working directory is saved here because it is switched to the first listed folder
        ' while the dialog is open, and it must be restored afterwards.
        Dim strCurrentDirectory As String = My.Computer.FileSystem.CurrentDirectory

        ' Only the first entry is used. AndAlso keeps g_tblPathName(0) from being read when the
        ' list is empty.
        If g_tblPathNameMax >= 0 AndAlso Directory.Exists(g_tblPathName(0)) Then
            My.Computer.FileSystem.CurrentDirectory = g_tblPathName(0)
        End If

        Using objFolderBrowser As New FolderBrowserDialog
            With objFolderBrowser
                .Description = g_strDescriptionText
                .ShowNewFolderButton = False
                ' The dialog is modal to the form holding this grid; Refresh and DoEvents repaint
                ' that form before the list is changed.
                Dim dlgResult As DialogResult = .ShowDialog(Me.TopLevelControl)
                Me.TopLevelControl.Refresh()
                Application.DoEvents()
                ' A selected folder goes through the same merge as dropped files, so the
                ' append/replace prompt and duplicate skipping also apply here.
                If dlgResult = DialogResult.OK Then
                    'パスが選択された場合
                    GP_SetPathName(New String() {.SelectedPath})
                End If
            End With
        End Using

        My.Computer.FileSystem.CurrentDirectory = strCurrentDirectory
    End Sub

    '//////////////////////////////////////////////////////////////////////////////////////////////////
    ' 一覧をクリアする
    '//////////////////////////////////////////////////////////////////////////////////////////////////
    Public Sub ClearList()
        '①内部データのクリア
        g_tblPathNameMax = -1
        ' A ReDim with upper bound -1 leaves an empty array rather than Nothing, so the PathName
        ' getter and the lookup loops still have an array to use.
        ReDim g_tblPathName(g_tblPathNameMax)

        '②表示上のクリア
        With Me.Rows
            ' Count is converted to Boolean, so Clear runs only when rows exist.
            If .Count Then .Clear()
        End With
    End Sub

    '//////////////////////////////////////////////////////////////////////////////////////////////////
    ' [パス名]一覧を追加する
    ' Arg tblPathName :追加するパス名の一覧 
    '     swInitialize:True=空白で初期化する / False=追加を行う
    '//////////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub GP_SetPathName(ByVal tblPathName() As String, Optional swInitialize As Boolean = False)
        ' The steps run in a fixed order: decide whether to erase, sort, skip duplicates by full
        ' path (or by name in display mode 2), redraw all rows, then raise Entried. Passing
        ' Nothing with swInitialize=True empties the list and returns without raising Entried.
        Dim i As Integer, intExist As Integer, intMaxNames As Integer, strDispPathName As String

        '①表示している物を入れ替える時(初期化)
        If swInitialize AndAlso tblPathName Is Nothing Then
            ClearList()
            Exit Sub
        End If

        'セル選択をし(反転されるので)選択不能にする
        CurrentCell = Nothing

        '③追加するかを確認する
        Dim swErase As Boolean = False

        ' Select Case True runs the first case whose condition holds, so silent replacement takes
        ' priority over the prompt.
        Select Case True
            ' The list is replaced without asking when initializing, when the list is empty, or
            ' when the entry mode is 1.
            Case (swInitialize OrElse (g_tblPathNameMax < 0) OrElse (g_intEntryMode = 1))
                swErase = True

                '3-1【単一選択モードの時】
                'ModeがFolder一つだけを選ぶ、VBAの出力フォルダや解読ファイルなど
            Case (g_intEntryMode = 0 AndAlso (g_tblPathNameMax >= 0))
                ' Yes leaves swErase False and appends, No replaces, and Cancel returns with the
                ' list and rows unchanged. Any entry mode other than 0 or 1 matches neither case
                ' when the list is non-empty, so new paths are appended without a prompt.
                Select Case (MessageBox2.DialogShow(Me.TopLevelControl, _
                                "表示されているフォルダリストに追加しますか？" & vbNewLine & vbNewLine & _
                                "・「はい」を選択すると追加されます。" & vbNewLine & _
                                "・「いいえ」を選択すると置き換えられます。", g_strTitle, _
                                MessageBoxButtons.YesNoCancel, _
                                MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1))

                    Case DialogResult.Cancel
                        Exit Sub
                    Case DialogResult.No
                        swErase = True
                End Select
                'Case 4-1:追加しても Case 4-2:今あるものを消す
        End Select

        '④今あるものを消す場合
        If swErase Then
            g_tblPathNameMax = -1
            ReDim g_tblPathName(g_tblPathNameMax)
        End If

        '⑤追加する物をソートする
        '（ソートしないと先に入っているものは現在あるものとして
        '追加するときの重複チェックに使われてしまう）
        Array.Sort(tblPathName)

        '⑥現在ある一覧と追加するパスが重複しないように配列を追加する
        'Case 5-1 Pathをそのまま(表示をHiddenボタンの状態に依存しない形)追加したもの(どのMODEでも共通)
        'Case 5-2 FileNameを抜き出してから追加する形(MODE3の時)
        i = 0
        ' GetUpperBound(0) is -1 for an empty array, so the loops below then add nothing.
        intMaxNames = tblPathName.GetUpperBound(0)
        ' Modes 0 and 1 compare full path strings; mode 2 compares the values returned by
        ' FP_GetFileName.
        If (g_intDispMode <> 2) Then
            '⑥-1パス名表示
            'A.(どのモードでも)ファイル名を除いたパス名をそのままの形で追加 
            For i = 0 To intMaxNames
                'フォルダ選択時
                If System.IO.Directory.Exists(tblPathName(i)) Then
                    strDispPathName = tblPathName(i)

                    '既存パスにを含まなければ(intExit=管理数=intMaxPathNamesになっていれば)追加
                    For intExist = 0 To g_tblPathNameMax
                        ' The comparison is an exact string match, so two paths that differ only
                        ' in letter case are both kept.
                        If (g_tblPathName(intExist) = strDispPathName) Then Exit For
                    Next
                    ' When no match breaks the loop, intExist ends at g_tblPathNameMax+1, which is
                    ' the next free index. For example, with indexes 0 to 2 and no match, intExist
                    ' is 3 and the array grows to four entries.
                    If intExist > g_tblPathNameMax Then
                        g_tblPathNameMax = intExist
                        ReDim Preserve g_tblPathName(g_tblPathNameMax)
                        g_tblPathName(g_tblPathNameMax) = strDispPathName
                    End If

                    'ファイル選択を許可する場合
                ElseIf g_blnPermitFile AndAlso System.IO.File.Exists(tblPathName(i)) Then
                    strDispPathName = tblPathName(i)

                    '既存パスにを含まなければ(intExit=管理数=intMaxPathNamesになっていれば)追加
                    For intExist = 0 To g_tblPathNameMax
                        If (g_tblPathName(intExist) = strDispPathName) Then Exit For
                    Next
                    If intExist > g_tblPathNameMax Then
                        g_tblPathNameMax = intExist
                        ReDim Preserve g_tblPathName(g_tblPathNameMax)
                        g_tblPathName(g_tblPathNameMax) = strDispPathName
                    End If
                End If

            Next i
        Else
            '⑥-2ファイル名のみ表示
            'B.（モード3の時）同じ名前には追加しない
            'ファイル名で重複チェックしながらパスを（同一ファイル名があればここでは追加せず無視する）
            Dim tblPathNames() As String
            ' This array holds the names of the entries already listed. It stays the same length
            ' as g_tblPathName, so intExist indexes both.
            ReDim tblPathNames(g_tblPathNameMax)
            For i = 0 To g_tblPathNameMax 'すでにリストにあるパスの内同じファイル名がある物がなければ
                tblPathNames(i) = FP_GetFileName(g_tblPathName(i))
            Next i
            For i = 0 To intMaxNames 'すでにリストにある同じファイル名があれば、無視する
                ' In this mode, incoming paths are not checked against the file system. Existing
                ' entries win over new ones with the same name, and within a batch the first path
                ' in sorted order wins.
                strDispPathName = FP_GetFileName(tblPathName(i))

                For intExist = 0 To g_tblPathNameMax
                    If (tblPathNames(intExist) = strDispPathName) Then Exit For
                Next
                If intExist > g_tblPathNameMax Then
                    g_tblPathNameMax = intExist
                    ReDim Preserve g_tblPathName(g_tblPathNameMax)
                    g_tblPathName(g_tblPathNameMax) = tblPathName(i)
                    ' The name table is extended as well, so later paths in the same batch are
                    ' compared against this one.
                    ReDim Preserve tblPathNames(g_tblPathNameMax)
                    tblPathNames(g_tblPathNameMax) = strDispPathName
                End If
            Next
        End If

        '一旦全消去してから
        If Me.Rows.Count Then Me.Rows.Clear()

        '表示する
        Select Case g_intDispMode
            ' Shows the name and puts the full path in the tooltip.
            Case 1   'フォルダ名＋パス名

                For i = 0 To g_tblPathNameMax
                    ' Rows are added in index order, so row i always shows g_tblPathName(i).
                    Me.Rows.Add()
                    Me.Rows.Item(i).Cells(0).Value = FP_GetFileName(g_tblPathName(i))
                    Me.Rows.Item(i).Cells(0).ToolTipText = g_tblPathName(i)
                Next i

            ' Shows only the name, with no tooltip.
            Case 2  'ファイル名のみ

                For i = 0 To g_tblPathNameMax
                    Me.Rows.Add()
                    Me.Rows.Item(i).Cells(0).Value = FP_GetFileName(g_tblPathName(i))
                    Me.Rows.Item(i).Cells(0).ToolTipText = Nothing
                Next i

            ' Any other mode value shows the path as FP_GetDispPathName shortens it to
            ' g_intDispPathNameBytes, a value the Resize handler recomputes.
            Case Else  '通常表示(Hideなし)

                For i = 0 To g_tblPathNameMax
                    Me.Rows.Add()
                    strDispPathName = FP_GetDispPathName(g_tblPathName(i), g_intDispPathNameBytes)
                    Me.Rows.Item(i).Cells(0).Value = strDispPathName

                    '省略表示になる時にToolTip用のパスを入れる（一時的なシャドー上にパスを表示）
                    If (strDispPathName <> g_tblPathName(i)) Then
                        ' A tooltip is set only when the shown text differs from the stored path.
                        Me.Rows.Item(i).Cells(0).ToolTipText = g_tblPathName(i)
                    Else
                        Me.Rows.Item(i).Cells(0).ToolTipText = Nothing
                    End If
                Next i
        End Select

        'セル選択を無効にする
        CurrentCell = Nothing

        ' Raised after every merge that gets this far, even when nothing new was added; e is
        ' passed as Nothing.
        RaiseEvent Entried(Me, Nothing)

    End Sub '［SetPathNames プロシージャの最後］

    '/////////////////////////////////////////////////////////////////////////////////////
    '八[機能]    ［パス名］がきちんと存在しているかチェックする
    '八[返値]    0 : 問題なし
    '                1 : 一覧に一つも入っていない
    '                2 : 一覧に無いものがある（ErrMsgに該当項目が入る）
    '                9 : 取得する中、キャッチできないエラー
    '    [ErrMsg]パス名が消されていることを示す文字列
    '/////////////////////////////////////////////////////////////////////////////////////
    Private Function FP_CheckPathName( _
            Optional ByRef ErrMsg As String = "") As Integer   'エラーメッセージ

        ' The check stops at the first entry that fails, so ErrMsg describes only that entry. The
        ' file system is checked again on every call.
        Dim intExit As Integer

        If g_tblPathNameMax < 0 Then
            Return 1
        End If

        Try
            For intExit = 0 To g_tblPathNameMax
                ' An entry passes if it is a directory, or if PermitFile is on and it is an
                ' existing file.
                If Not Directory.Exists(g_tblPathName(intExit)) AndAlso _
                   Not (g_blnPermitFile AndAlso File.Exists(g_tblPathName(intExit))) Then   'ディレクトリ(許可時はファイル)の存在チェック
                    ErrMsg = g_strTitle & "が見つかりません。" + vbNewLine + FP_GetDispPathName(g_tblPathName(intExit), g_intDispPathNameBytes)
                    Return 2
                End If
            Next
            Return 0

        Catch ex As Exception
            ' Any exception during the checks is returned as status 9, with its message in ErrMsg.
            ErrMsg = ex.Message
            Return 9
        End Try

    End Function

    ''' <summary>
    ''' Raised only at the end of GP_SetPathName; ClearList does not raise it.
    ''' </summary>
    Public Event Entried(ByVal sender As Object, ByVal e As EventArgs)

    '\\\\\\\\\\\\\\ FOLDERPATHコントロールを直接操作する処理 \\\\\\\\\\\\\\\\\\\\\\\\\\\
    Private Sub DGV_PATHNAME_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick

        ShowFolderBrowserDialog()

    End Sub

    '\\\\\\\\\\\\\\ フォルダドロップの時 \\\\\\\\\\\\\\\\\\\\\\\\\\\
    Private Sub DGV_PATHNAME_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop

        ' Data is read only in the FileDrop format, which gives a String array of full paths.
        If (e.Data.GetDataPresent(DataFormats.FileDrop)) Then
            Dim files() As String
            files = CType(e.Data.GetData(DataFormats.FileDrop), String())

            ' Unless WindowName was set, the window name is taken from the top-level control's
            ' Text on the first drop and then kept. AppActivate brings that window forward, and
            ' any failure is ignored.
            If g_strWindowName.Length = 0 Then g_strWindowName = Me.TopLevelControl.Text
            Try
                AppActivate(g_strWindowName)
            Catch ex As Exception
            End Try

            'ドロップされたフォルダー(string配列)をコントロールに渡し追加する
            GP_SetPathName(files)

            ' Effect is set only when the drop carried FileDrop data.
            e.Effect = DragDropEffects.Copy
        End If

        'セル選択を無効にする
        Me.CurrentCell = Nothing
    End Sub

    Private Sub DGV_PATHNAME_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter

        ' Without Effect set here, the drag shows as not allowed and DragDrop is not raised.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Private Sub DGV_PATHNAME_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged
        If Me.Enabled Then
            ' Text colour follows the Enabled state, grey when disabled.
            DefaultCellStyle.ForeColor = System.Drawing.Color.Black
        Else
            DefaultCellStyle.ForeColor = System.Drawing.Color.DarkGray
        End If
    End Sub

    ''' <summary>
    ''' All grid settings are applied again on every resize, not just once. This handler also
    ''' recomputes g_intDispPathNameBytes, so that value depends on the current width.
    ''' </summary>
    Private Sub DGV_PATHNAME_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' A new Font is created on every resize; the column's previous font is disposed after it
        ' is replaced below.
        Dim MyFont As New Font("ＭＳ ゴシック", 9.75F)
        Dim intColWidth As Integer

        ' Format DataGridView control.　下のDataGridViewと同等にする
        AllowDrop = True
        AllowUserToAddRows = False
        AllowUserToDeleteRows = False
        AllowUserToOrderColumns = False
        AllowUserToResizeColumns = False
        AllowUserToResizeRows = False
        AutoSize = False
        Me.ReadOnly = True                                      ' Value entered in this column can't be changed.
        AllowUserToResizeColumns = False                        ' Disable the ability to resize columns.
        AllowUserToResizeRows = False                           ' Disable the ability to resize rows.
        EnableHeadersVisualStyles = False
        RowHeadersVisible = False                               ' Don't display headers column to left of cells.
        ColumnHeadersVisible = False                            ' Don't display headers row above cells.
        ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing   ' Prevent user from resizing column header.
        ' ColumnCount = 1 makes sure Columns(0) exists before it is formatted below.
        ColumnCount = 1                                         ' Set number of columns to 1.
        DefaultCellStyle.ForeColor = Drawing.Color.Black        ' Set foreground color of cell text to black.
        DefaultCellStyle.BackColor = Drawing.Color.White        ' Set background color of cell to white.
        EditMode = DataGridViewEditMode.EditOnEnter             ' Allow editing of cells.

        ' Format column 0 of DataGridView control.
        intColWidth = Me.Width - VerticalScrollingOffset - 20
        ' The column width is the control width minus the vertical scrolling offset and a 20-pixel
        ' margin; for example, a 300-pixel-wide control with offset 0 gives 280.
        With Columns(0)
            .Width = intColWidth
            Dim objOldFont As Font = .DefaultCellStyle.Font
            .DefaultCellStyle.Font = MyFont
            If objOldFont IsNot Nothing Then objOldFont.Dispose()     ' 置き換えた前回のフォントを解放
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            .SortMode = DataGridViewColumnSortMode.NotSortable
        End With

        '表示可能バイト数を計算
        g_intDispPathNameBytes = FP_GetLengthShowableDGV(Me)

    End Sub

    '//////////////////////////////////////////////////////////////
    '　選択セルが無効にする
    '//////////////////////////////////////////////////////////////
    Private Sub DGV_PATHNAME_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SelectionChanged
        'セル選択を無効にする
        CurrentCell = Nothing
    End Sub

    ''' <summary>
    ''' Changing the mode does not redraw the current rows; it takes effect at the next
    ''' GP_SetPathName.
    ''' </summary>
    Public WriteOnly Property DispMode() As Integer
        Set(ByVal intDispMode As Integer)
            g_intDispMode = intDispMode
        End Set
    End Property

    Public WriteOnly Property EntryMode() As Integer
        Set(ByVal value As Integer)
            g_intEntryMode = value
        End Set
    End Property

    Public WriteOnly Property PermitFile() As Boolean
        Set(ByVal value As Boolean)
            g_blnPermitFile = value
        End Set
    End Property

    ''' <summary>
    ''' Any value set here is overwritten at the next Resize.
    ''' </summary>
    Public WriteOnly Property DispPathNameBytes() As Integer
        Set(ByVal intDispPathNameBytes As Integer)
            g_intDispPathNameBytes = intDispPathNameBytes
        End Set
    End Property

    ''' <summary>
    ''' Used as the message-box caption and as the start of the missing-path message.
    ''' </summary>
    Public WriteOnly Property Title() As String
        Set(ByVal strTitle As String)
            g_strTitle = strTitle
        End Set
    End Property

    Public WriteOnly Property DescriptionText() As String
        Set(ByVal strDescriptionText As String)
            g_strDescriptionText = strDescriptionText
        End Set
    End Property

    ''' <summary>
    ''' If left empty, the first drop fills it from the top-level control's Text.
    ''' </summary>
    Public WriteOnly Property WindowName() As String
        Set(ByVal strWindowName As String)
            g_strWindowName = strWindowName
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the internal array itself. The setter replaces the list without
    ''' prompting, and assigning Nothing clears it.
    ''' </summary>
    Public Property PathName() As String()
        Get
            Return g_tblPathName
        End Get
        Set(ByVal tblPathName() As String)
            GP_SetPathName(tblPathName, True)
        End Set
    End Property

    ''' <summary>
    ''' The count is the last index plus one, so 0 for an empty list.
    ''' </summary>
    Public ReadOnly Property CntPath() As Integer
        Get
            Return g_tblPathNameMax + 1
        End Get
    End Property

    ''' <summary>
    ''' Each read runs the existence check again, so ErrStatus and ErrMsg can differ if the disk
    ''' changes between the two reads.
    ''' </summary>
    Public ReadOnly Property ErrStatus() As Integer
        Get
            Dim dummy As String = ""
            Return FP_CheckPathName(dummy)
        End Get
    End Property

    Public ReadOnly Property ErrMsg() As String
        Get
            ' Stays empty for statuses 0 and 1, because only statuses 2 and 9 set the message.
            Dim dummy As String = String.Empty
            FP_CheckPathName(dummy)
            Return dummy
        End Get
    End Property


End Class
