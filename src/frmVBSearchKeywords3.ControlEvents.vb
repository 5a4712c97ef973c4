' Event handlers for the keyword-search form: most buttons and menu items act only when
' g_objOmitDoubleClick reports no recent double click, the keyword grid is filled from the
' clipboard or from a dropped text file, and the system-title combo box loads or deletes saved
' entries of g_tblSystem. Pressing OK runs GP_OK_Click, which validates the form, scans the root
' folder into the source tables g_tblSouceRow and g_tblSouceRow2, copies them into two-dimensional
' arrays and writes each array in one block to its own Excel worksheet. Afterwards the title, root
' path and excluded folders are saved back into g_tblSystem, which is sorted so this title comes
' first, and the combo box is rebuilt. g_swExcelDuringProc links GP_OK_Click and the Cancel
' button: while it is True, Cancel sets g_swPrintCancel instead of closing the form. Both handlers
' that change g_tblSystem also set g_swUpdate.
Imports VBSearchKeywords3.modPathFileControl
Imports VBSearchKeywords3.modAboutExcel1
Imports VBSearchKeywords3.modCommonModule1

Partial Public Class frmVBSearchKeywords3
    Inherits System.Windows.Forms.Form

    '   システムタイトル          
    '   ルートフォルダ名    
    '   キーワードの配列 
    '   キーワードの配列の最大添字  
    '   除外するフォルダ名の配列  
    '   画面表示用キーワード  
    '   Excelのバージョン                             
    '   Excelのシートの収容行数                           
    '   更新フラグ                          
    '   システムテーブル          
    '   システムテーブルの最大添字        
    '   ソーステーブル             
    '   ソーステーブルの最大添字       
    '   ソーステーブル名１参照テーブル          
    '   ソーステーブル名１参照テーブルの最大添字    


    Private Sub BTN_OK_Click(sender As Object, e As EventArgs) Handles BTN_OK.Click

        'If -- ダブルクリックの除外を設定しており、直前にダブルクリックされていない
        If g_blnEnabledODC = True AndAlso
            g_objOmitDoubleClick.CheckDoubleClick(False) = False Then

            'フォーカス移動 (入力項目の More チェックを行わせる)
            BTN_OK.Focus()
            ' DoEvents lets the Leave and validation events of the control that lost focus run
            ' before processing starts, so GP_OK_Click sees the checked input.
            System.Windows.Forms.Application.DoEvents()

            '処理開始
            GP_OK_Click()
        End If

    End Sub

    ''' <summary>
    ''' Cancel has two roles: during Excel processing it requests a stop, otherwise it closes the
    ''' form; the double-click check here is called with True, unlike the other handlers.
    ''' </summary>
    Private Sub BTN_CANCEL_Click(sender As Object, e As EventArgs) Handles BTN_CANCEL.Click

        '-- 処理中、又はダブルクリックの除外を設定しており、直前にダブルクリックされていない
        If g_swExcelDuringProc = True OrElse (g_blnEnabledODC = True AndAlso
            g_objOmitDoubleClick.CheckDoubleClick(True) = False) Then

            ' The processing flag is tested before the double-click check matters, so a cancel
            ' request during processing is never swallowed by the double-click filter.
            If g_swExcelDuringProc = True Then
                '処理中の時  (Esc は処理中の DoEvents で届く)
                g_swPrintCancel = True
            Else
                ' Reached only when not processing and the click passed the double-click check.
                Close()
            End If
        End If

    End Sub

    Private Sub BTN_PATHNAME_Click(sender As Object, e As EventArgs) Handles BTN_PATHNAME.Click

        '-- ダブルクリックの除外を設定しており、直前にダブルクリックされていない
        If g_blnEnabledODC = True AndAlso
            g_objOmitDoubleClick.CheckDoubleClick(False) = False Then

            ' The folder dialog belongs to the path control, which stores the chosen folder in its
            ' own PathName.
            CCN_TXT_PATHNAME.ShowFolderBrowserDialog()
        End If

    End Sub

    Private Sub BTN_PATHNAME2_Click(sender As Object, e As EventArgs) Handles BTN_PATHNAME2.Click

        '-- ダブルクリックの除外を設定しており、直前にダブルクリックされていない
        If g_blnEnabledODC = True AndAlso
            g_objOmitDoubleClick.CheckDoubleClick(False) = False Then

            ' Same as the root-folder button, but for the control holding the list of excluded
            ' folders.
            CCN_DGV_PATHNAME.ShowFolderBrowserDialog()
        End If

    End Sub

    ''' <summary>
    ''' Loads the saved root path and excluded folders of the chosen title from g_tblSystem; the
    ''' combo items are filled in g_tblSystem order, so SelectedIndex is also the table index.
    ''' </summary>
    Private Sub CBO_SYSTEM_TITLE_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBO_SYSTEM_TITLE.SelectedIndexChanged

        Dim intIndex As Integer

        intIndex = CBO_SYSTEM_TITLE.SelectedIndex

        ' SelectedIndex is -1 when the items are cleared or nothing is chosen; the fields are then
        ' left as they are.
        If intIndex >= 0 Then
            '-- Index ＝ 0以上の時
            'ルートフォルダ名を、パス名テキストボックスにセット
            CCN_TXT_PATHNAME.PathName = g_tblSystem(intIndex).ROOTPATH

            '除外するフォルダ名を、グリッドにセット
            If g_tblSystem(intIndex).OMITPATH Is Nothing = False Then
                ' Clone gives g_tblOmitFolder its own array, so later edits to the excluded
                ' folders do not change the saved entry in g_tblSystem.
                g_tblOmitFolder = CType(g_tblSystem(intIndex).OMITPATH.Clone, String())
            Else
                ' An entry without OMITPATH gets an empty array, not Nothing, so
                ' GP_Disp_DGV_OmitFolder always receives an array.
                g_tblOmitFolder = New String() {}

            End If
            ' Refreshes the excluded-folder grid from g_tblOmitFolder set just above.
            GP_Disp_DGV_OmitFolder()

        End If

    End Sub
    ''' <summary>
    ''' Pasting replaces every keyword row with the non-empty lines of the clipboard text.
    ''' </summary>
    Private Sub CMS_PASTE_Click(sender As System.Object, e As System.EventArgs) Handles CMS_PASTE.Click

        Dim ClipboardText As String
        Dim i As Integer
        Dim arrLine() As String
        Dim strWk As String
        Dim intNO As Integer

        ' Non-text clipboard content, such as files or images, is ignored and the grid is left
        ' untouched.
        If Clipboard.ContainsText() = False Then Exit Sub
        ClipboardText = String.Empty + Clipboard.GetText()

        ' Empty text returns before Rows.Clear, so pasting nothing keeps the existing keywords.
        If ClipboardText.Length = 0 Then Exit Sub

        '配列へ一括転記 
        arrLine = ClipboardText.Split(vbCr)
        ' i walks the split lines while intNO counts only the rows actually added, so row indexes
        ' stay dense when empty lines are skipped.
        i = 0
        intNO = -1
        With DGV_KEYWORDS
            If .Rows.Count > 0 Then
                .Rows.Clear()
            End If

            ' Example: "A" CR LF "B" CR LF splits on CR into "A", LF "B" and LF; removing LF gives
            ' "A", "B" and an empty piece, so two rows are added.
            Do While i <= arrLine.GetUpperBound(0)
                ' Removing LF handles both CR LF and bare CR line ends; text that uses only LF is
                ' not split and its lines are joined into one keyword.
                strWk = arrLine(i).Replace(vbLf, String.Empty)
                If strWk.Length <> 0 Then
                    .Rows.Add()
                    intNO = intNO + 1
                    .Rows(intNO).Cells(0).Value = strWk
                End If
                i = i + 1
            Loop
            ' A cell that started editing before its value was set shows that value.
            .RefreshEdit()
        End With

    End Sub

    ''' <summary>
    ''' Dropping exactly one .txt file replaces the keyword grid with its lines; other drops leave
    ''' the grid unchanged.
    ''' </summary>
    Private Sub DGV_KEYWORDS_DragDrop(sender As Object, e As DragEventArgs) Handles DGV_KEYWORDS.DragDrop

        Dim blkName() As String
        Dim strBuf As String

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then

            ' FileDrop data is an array of full paths, one per dropped item.
            blkName = CType(e.Data.GetData(DataFormats.FileDrop), String())

            Try
                ' Brings the form to the front after the drop; failure to activate is ignored
                ' because it does not affect loading.
                AppActivate(Me.Text)
            Catch ex As Exception
            End Try
            ' Drops of several files are refused; the length check comes after activation, so the
            ' window is still brought forward.
            If blkName.Length <> 1 Then Exit Sub

            strBuf = blkName(0)
            ' ToUpper makes the extension test case-insensitive, so ".txt" and ".TXT" are both
            ' accepted.
            If System.IO.Path.GetExtension(strBuf).ToUpper <> ".TXT" Then Exit Sub
            Try
                ' Encoding.Default reads the file in the system's default code page; a file saved
                ' in another encoding may show wrong characters.
                Using sr As New System.IO.StreamReader(strBuf, System.Text.Encoding.Default)
                    Dim i As Integer
                    i = 0
                    With DGV_KEYWORDS
                        If .Rows.Count > 0 Then
                            .Rows.Clear()
                        End If
                        ' Unlike pasting, every line is added, including empty ones, one row per
                        ' line read.
                        Do While sr.EndOfStream = False
                            .Rows.Add()
                            .Rows(i).Cells(0).Value = sr.ReadLine
                            i = i + 1
                        Loop
                        .RefreshEdit()
                    End With
                    sr.Close()
                End Using
            Catch ex As Exception
                ' Any read error, such as a missing or locked file, is shown with its message and
                ' leaves whatever rows were already added.
                MessageBox2.DialogShow(Me,
                                   "ファイルの読み出しに失敗しました。" & ControlChars.CrLf & ex.Message,
                                    "VB.NETキーワード使用一覧作成",
                                    MessageBoxButtons.OK, MessageBoxIcon.Error,
                                    MessageBoxDefaultButton.Button1)
            End Try
        End If

        ' Clearing the current cell leaves no cell selected or in edit mode after the drop.
        DGV_KEYWORDS.CurrentCell = Nothing

    End Sub
    ''' <summary>
    ''' Only file drops are shown as Copy; any other data leaves Effect unchanged, so DragDrop is
    ''' not offered for it.
    ''' </summary>
    Private Sub DGV_KEYWORDS_DragEnter(sender As Object, e As DragEventArgs) Handles DGV_KEYWORDS.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then

            e.Effect = DragDropEffects.Copy

        End If
        Return

    End Sub
    ''' <summary>
    ''' Leaving the grid deselects its cell so no selection highlight remains while another control
    ''' has focus.
    ''' </summary>
    Private Sub DGV_Keywords_Leave(sender As Object, e As EventArgs) Handles DGV_KEYWORDS.Leave
        DGV_KEYWORDS.CurrentCell = Nothing
    End Sub

    ''' <summary>
    ''' Clears both the grid and the keyword table g_tblKeyword after confirmation.
    ''' </summary>
    Private Sub MNU_CLEAR_KEYWORD_Click(sender As Object, e As EventArgs) Handles MNU_CLEAR_KEYWORD.Click

        'If -- ダブルクリックの除外を設定しており、直前にダブルクリックされていない
        If g_blnEnabledODC = True AndAlso
            g_objOmitDoubleClick.CheckDoubleClick(False) = False Then

            'データが中に含まれているか？ -- 含まれている
            If DGV_KEYWORDS.Rows.Count > 0 AndAlso DGV_KEYWORDS.Rows(0).IsNewRow = False Then

                ' The confirmation appears only when a real row exists; a grid holding just the
                ' new-row placeholder counts as empty.
                If MessageBox2.DialogShow(Me,
                                               "「検索キーワード」を消去します。" & ControlChars.CrLf &
                                               "よろしいですね？",
                                           "VB.NETキーワード使用一覧作成",
                                           MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk,
                                           MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    DGV_KEYWORDS.Rows.Clear()
                    'キーワード配列
                    g_tblKeywordMAX = -1
                    ' ReDim to -1 leaves an empty array, matching g_tblKeywordMAX = -1, which
                    ' marks "no keywords".
                    ReDim g_tblKeyword(g_tblKeywordMAX)
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Clears the excluded-folder list; the check uses the control's PathName, so an empty PathName
    ''' skips both the dialog and the clear.
    ''' </summary>
    Private Sub MNU_CLEAR_OMITPATH_Click(sender As Object, e As EventArgs) Handles MNU_CLEAR_OMITPATH.Click

        'If -- ダブルクリックの除外を設定しており、直前にダブルクリックされていない
        If g_blnEnabledODC = True AndAlso
            g_objOmitDoubleClick.CheckDoubleClick(False) = False Then

            'データが中に含まれているか？ -- 含まれている
            If CCN_DGV_PATHNAME.PathName.Length <> 0 Then
                'パス名    
                If MessageBox2.DialogShow(Me,
                                               "「検索を除外するフォルダ」を消去します。" & ControlChars.CrLf &
                                               "よろしいですね？",
                                           "VB.NETキーワード使用一覧作成",
                                           MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk,
                                           MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    CCN_DGV_PATHNAME.ClearList()
                    ' Empties g_tblOmitFolder as well, so the next save in GP_OK_Click stores the
                    ' list without the cleared folders.
                    ReDim g_tblOmitFolder(-1)
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' Removes the selected title from g_tblSystem, rebuilds the combo box and marks the table as
    ''' changed.
    ''' </summary>
    Private Sub MNU_DELETE_TITLE_Click(sender As Object, e As EventArgs) Handles MNU_DELETE_TITLE.Click

        Dim i As Integer
        Dim j As Integer
        Dim typWT() As g_typSystem

        'If -- ダブルクリックの除外を設定しており、直前にダブルクリックされていない
        If g_blnEnabledODC = True AndAlso
            g_objOmitDoubleClick.CheckDoubleClick(False) = False Then

            ' Needs both a selection and at least one table entry, so an empty table cannot
            ' underflow g_tblSystemMAX below.
            If CBO_SYSTEM_TITLE.SelectedIndex < 0 _
                OrElse g_tblSystemMAX < 0 Then
                Exit Sub
            End If

            'システムテーブルから該当データを削除
            If MessageBox2.DialogShow(Me,
                                           "システムタイトル「" & CBO_SYSTEM_TITLE.Text & "」を削除します。" & ControlChars.CrLf &
                                           "よろしいですね？",
                                       "VB.NETキーワード使用一覧作成",
                                       MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk,
                                       MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

                ' Controls are disabled while the table and combo box are rebuilt and enabled
                ' again afterwards.
                GP_SetEnabled(False)

                i = 0
                j = -1
                ' The table is copied to typWT and rebuilt from the copy, skipping the selected
                ' index; e.g. entries 0 to 3 with index 1 selected become typWT(0), typWT(2),
                ' typWT(3).
                typWT = CType(g_tblSystem.Clone, g_typSystem())
                ReDim g_tblSystem(j)

                Do While i <= g_tblSystemMAX
                    If i <> CBO_SYSTEM_TITLE.SelectedIndex Then
                        j = j + 1
                        ReDim Preserve g_tblSystem(j)
                        g_tblSystem(j) = typWT(i)
                    End If
                    i = i + 1
                Loop

                ' Exactly one entry was skipped, so the upper bound drops by one; with one entry
                ' left it becomes -1, the empty-table value.
                g_tblSystemMAX = g_tblSystemMAX - 1

                'システムタイトルコンボボックス連設   
                With CBO_SYSTEM_TITLE
                    With .Items
                        If .Count <> 0 Then
                            .Clear()
                        End If
                        i = 0
                        Do While i <= g_tblSystemMAX
                            .Add(g_tblSystem(i).SYS_NAME)
                            i = i + 1
                        Loop
                    End With
                    'Index 指定

                    If g_tblSystemMAX >= 0 Then
                        ' Selecting index 0 raises SelectedIndexChanged, which reloads the root
                        ' path and excluded folders of the new first entry.
                        .SelectedIndex = 0
                    Else
                        'Index -1
                        .SelectedIndex = -1
                        ' With no entries left the handler skips index -1, so the text and both
                        ' path controls are cleared here instead.
                        .Text = String.Empty
                        'パス名    
                        CCN_TXT_PATHNAME.PathName = String.Empty
                        'パス名複数指定  
                        CCN_DGV_PATHNAME.ClearList()

                    End If
                End With


                GP_SetEnabled(True)
                ' g_swUpdate marks that g_tblSystem differs from what was loaded.
                g_swUpdate = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens the text guide file stored in the application's folder with its associated program.
    ''' </summary>
    Private Sub MNU_GUIDE_Click(sender As Object, e As EventArgs) Handles MNU_GUIDE.Click

        Dim strPathName As String

        'If -- ダブルクリックの除外を設定しており、直前にダブルクリックされていない
        If g_blnEnabledODC = True AndAlso
            g_objOmitDoubleClick.CheckDoubleClick(False) = False Then

            strPathName = My.Application.Info.DirectoryPath
            ' A trailing separator is added only when missing, so the file name is joined
            ' correctly whether or not DirectoryPath ends with one.
            If strPathName.EndsWith(System.IO.Path.DirectorySeparatorChar) = False Then
                strPathName = strPathName + System.IO.Path.DirectorySeparatorChar
            End If
            Try
                ' Process.Start on a document path opens it with its associated program; a missing
                ' file or association raises an exception shown below.
                System.Diagnostics.Process.Start(strPathName & "VB.NETキーワード使用一覧3.txt")
            Catch ex As Exception
                'システムエラー - メッセージボックス表示
                MessageBox2.DialogShow(Me,
                                   ex.Message,
                                  "VBSearchKeywords3",
                                   MessageBoxButtons.OK, MessageBoxIcon.Exclamation,
                                   MessageBoxDefaultButton.Button1)

            End Try
        End If

    End Sub

    '***************************************************************
    '   処理名  ： 処理開始処理
    '
    Private Sub GP_OK_Click()

        '   ① 必須入力項目チェック
        '   ② 入力内容チェック
        '      ・指定に従って入力されているか
        If FP_CheckForm() = True Then

            'チェックOK

            '   ③ 処理開始確認

            If MessageBox2.DialogShow(Me,
                           "指定の内容で処理を開始します。" & ControlChars.CrLf &
                           "よろしいですね？" & ControlChars.CrLf &
                           ControlChars.CrLf & "※処理中はExcelを操作しないで下さい。",
                           "VB.NETキーワード使用一覧作成",
                           MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk,
                           MessageBoxDefaultButton.Button1) = DialogResult.Yes Then


                'ダブルクリックの処理： ダブルクリックは判定せず、次に来るクリックを除外する 
                g_objOmitDoubleClick.OmitDoubleClick = True

                'Excel作業中フラグ
                g_swExcelDuringProc = True
                ' g_swExcelDuringProc switches Cancel to request mode, and g_swPrintCancel is
                ' reset so a request left over from an earlier run does not stop this one.
                g_swPrintCancel = False

                GP_SetEnabled(False)

                'ソーステーブルクリア
                g_tblSouceRowMax = -1
                ' Both source tables start empty (upper bound -1) before the scan fills them.
                ReDim g_tblSouceRow(g_tblSouceRowMax)

                'ソーステーブル名１参照テーブルクリア
                g_tblSouceRow2Max = -1
                ReDim g_tblSouceRow2(g_tblSouceRow2Max)

                'どのフォルダを選んだか？  -- VB.NET 

                If (OPT_VB.Checked = True AndAlso FP_SubFolderProc_VB(g_strRootPathName) = False) OrElse
                    (OPT_SIN.Checked = True AndAlso FP_SubFolderProc_SIN(g_strRootPathName) = False) Then
                    ' A failed scan with a fatal message still goes on to Excel when some rows
                    ' were found; only a failure with zero rows ends the run here.
                    If g_strFatalErrMSG.Length <> 0 Then
                        'エラー終了 - メッセージボックス表示
                        MessageBox2.DialogShow(Me,
                                   g_strFatalErrMSG,
                                    "VB.NETキーワード使用一覧作成",
                                   MessageBoxButtons.OK, MessageBoxIcon.Error,
                                   MessageBoxDefaultButton.Button1)
                        'ソーステーブル無で終了  
                        If g_tblSouceRowMax < 0 Then
                            ' Restores the ready state so the form behaves as before OK was
                            ' pressed.
                            g_swExcelDuringProc = False
                            GP_SetEnabled(True)
                            STS_STATUS.Text = "タイトル、ルートフォルダ、キーワード等を指定して「処理開始」をクリックして下さい。"
                            Exit Sub
                        End If
                    End If
                ElseIf g_tblSouceRowMax < 0 Then
                    '対象件数無しの時、メッセージボックス表示後、開始性処理前と同じ状態に戻し終了
                    MessageBox2.DialogShow(Me,
                                   "対象となるキーワードは１件もありません。",
                                     "VB.NETキーワード使用一覧作成",
                                   MessageBoxButtons.OK, MessageBoxIcon.Asterisk,
                                   MessageBoxDefaultButton.Button1)
                    ' Also reached when neither OPT_VB nor OPT_SIN is checked, because no scan
                    ' runs and the source table stays empty.
                    g_swExcelDuringProc = False
                    GP_SetEnabled(True)
                    STS_STATUS.Text = "タイトル、ルートフォルダ、キーワード等を指定して「処理開始」をクリックして下さい。"
                    Exit Sub
                End If

                ' Late-bound Excel objects filled by FP_GetWorkbook and GP_SetUpSheet; starting
                ' them as Nothing gives those calls a defined input.
                Dim objAppExcel As Object
                Dim objWorkbook As Object
                Dim objWorksheet As Object
                Dim objWorksheet2 As Object

                objAppExcel = Nothing
                objWorkbook = Nothing
                objWorksheet = Nothing
                objWorksheet2 = Nothing


                STS_STATUS.Text = "Excelを起動しています．．．．"
                Me.Refresh()
                ' Refresh plus DoEvents repaints the status text before the Excel start blocks the
                ' UI thread.
                System.Windows.Forms.Application.DoEvents()

                '   Excel起動  
                '   Object取得 　：　　Excel Book 

                'If -- ブック取得処理 -- 失敗
                If FP_GetWorkbook(Me, String.Empty, objAppExcel, objWorkbook, 0, False, Me.OPT_NEW_INSTANCE.Checked, True, True) = False Then
                    '   キャンセル
                    GP_SetEnabled(True)
                    STS_STATUS.Text = "タイトル、ルートフォルダ、キーワード等を指定して「処理開始」をクリックして下さい。"
                    Exit Sub
                End If

                ' Val reads the leading number of the version string, e.g. "11.0" gives 11.
                g_intExcelVersion = CInt(Val(objAppExcel.Version))

                '   Excelのシート収容限度行数（初期値）
                If g_intExcelVersion <= 11 Then
                    ' Versions 11 and earlier have a 65,536-row sheet limit; for later versions
                    ' g_intExcelRowCount keeps the value it already holds.
                    g_intExcelRowCount = 65536
                End If

                'シート展開処理

                STS_STATUS.Text = "シート展開用テーブルを作成しています．．．．"
                StatusStrip1.Refresh()
                System.Windows.Forms.Application.DoEvents()

                '   シート１ （明細）　作成

                Dim intRowsMax As Integer
                Dim intRows As Integer
                Dim intRows2 As Integer
                Dim intIndex As Integer
                Dim intColumns As Integer
                Dim aryCells(,) As Object
                Dim aryCells2(,) As Object

                ' Data starts on sheet row 2 and intRows is an upper index, so the cap is two less
                ' than the row count: with 65,536 rows, index 65,534 is row 65,536.
                intRowsMax = g_intExcelRowCount - 2
                intRows = g_tblSouceRowMax
                'シート収容行数を超えないよう制御
                If intRows > intRowsMax Then intRows = intRowsMax

                ' The array bounds are upper indexes, giving intRows + 1 rows and g_cnsFldCnt + 1
                ' columns.
                ReDim aryCells(intRows, g_cnsFldCnt)

                intIndex = 0
                Do While intIndex <= intRows

                    intColumns = 0
                    Do While intColumns <= g_cnsFldCnt
                        ' Each source row is an array of field values; its fields are copied into
                        ' one row of the two-dimensional array.
                        aryCells(intIndex, intColumns) = g_tblSouceRow(intIndex)(intColumns)
                        intColumns = intColumns + 1
                    Loop
                    intIndex = intIndex + 1
                Loop

                'シート収容行数を超えないよう制御
                intRows2 = g_tblSouceRow2Max
                ' The second table is capped separately with the same limit, so one sheet can be
                ' cut while the other is complete.
                If intRows2 > intRowsMax Then intRows2 = intRowsMax

                ' The second sheet uses g_cnsFldCnt2 + 1 columns per row.
                ReDim aryCells2(intRows2, g_cnsFldCnt2)

                intIndex = 0
                Do While intIndex <= intRows2

                    intColumns = 0
                    Do While intColumns <= g_cnsFldCnt2
                        aryCells2(intIndex, intColumns) = g_tblSouceRow2(intIndex)(intColumns)
                        intColumns = intColumns + 1

                    Loop
                    intIndex = intIndex + 1

                Loop

                STS_STATUS.Text = "Excelシートに展開しています．．．．"
                StatusStrip1.Refresh()
                System.Windows.Forms.Application.DoEvents()

                'エラーレスキュー  
                GP_ExcelStopScreenUpdate(objAppExcel)

                ' GP_SetUpSheet returns the two worksheets through its ByRef arguments; the Range
                ' writes below use them.
                GP_SetUpSheet(objAppExcel, objWorkbook, objWorksheet, objWorksheet2)

                Dim intLastRow As Integer

                'Disp Lists
                intLastRow = intRows + 2

                With objWorksheet

                    ' Assigning the whole array to Range.Value writes every cell in one COM call
                    ' instead of one call per cell; rows 2 to intRows + 2 in columns 1 to 5 are
                    ' filled.
                    .Range(.Cells(2, 1), .Cells(intLastRow, 5)).Value = aryCells

                    ' Page-setup errors are ignored so that a failure there does not stop the run
                    ' after the data is already written.
                    Try

                        With .PageSetup
                            ' In Excel header codes, &"font" selects the font and &9 or &6 sets
                            ' the point size for the text that follows.
                            .LeftHeader = "&""ＭＳ Ｐゴシック""&9 " & g_strSystemTitle

                            .RightHeader = "&""ＭＳ ゴシック""&9 " & Now.ToString
                            .LeftFooter = "&""ＭＳ ゴシック""&6 キーワード：" & g_strDispKeyword
                        End With
                    Catch ex As Exception
                    End Try

                End With

                ' Same row arithmetic for the second sheet, whose range is three columns wide.
                intLastRow = intRows2 + 2

                With objWorksheet2

                    .Range(.Cells(2, 1), .Cells(intLastRow, 3)).Value = aryCells2

                    Try

                        With .PageSetup
                            .LeftHeader = "&""ＭＳ Ｐゴシック""&9 " & g_strSystemTitle

                            .RightHeader = "&""ＭＳ ゴシック""&9 " & Now.ToString
                            .LeftFooter = "&""ＭＳ ゴシック""&6 キーワード：" & g_strDispKeyword
                        End With
                    Catch ex As Exception
                    End Try

                End With

                STS_STATUS.Text = "処理終了．．．．"
                StatusStrip1.Refresh()
                System.Windows.Forms.Application.DoEvents()

                'エラーレスキューを戻す ※正常・強制終了共実施  
                GP_SuspendExcelProc(objAppExcel, objWorkbook, True, True)

                'システムテーブル作成 
                'ソート
                '   添字指定  
                '   該当データ検索  
                Dim i As Integer
                Dim j As Integer
                Dim intWT() As Integer

                ' Finds the saved entry whose title matches this run; when none matches, i ends at
                ' g_tblSystemMAX + 1.
                i = 0
                Do While i <= g_tblSystemMAX
                    'If -- 該当データ-- 有
                    If g_tblSystem(i).SYS_NAME = g_strSystemTitle Then

                        Exit Do
                    End If
                    i = i + 1
                Loop
                'If -- 該当データ-- 無
                If i > g_tblSystemMAX Then
                    ' A new title is appended at index i, one past the old last entry.
                    g_tblSystemMAX = i
                    ReDim Preserve g_tblSystem(g_tblSystemMAX)
                End If

                '   データ設定   
                With g_tblSystem(i)
                    ' NO 0 sorts this entry ahead of the others, which are numbered from 1, making
                    ' it the most recently used title.
                    .NO = 0
                    .SYS_NAME = g_strSystemTitle
                    .ROOTPATH = g_strRootPathName

                    '除外フォルダは無の時は配列に要素を１個加える
                    If g_tblOmitFolder Is Nothing = False Then
                        ' OMITPATH gets its own array sized to g_tblOmitFolder and filled element
                        ' by element, so later edits to g_tblOmitFolder do not reach the saved
                        ' entry.
                        ReDim .OMITPATH(g_tblOmitFolder.GetUpperBound(0))
                        j = 0
                        Do While j <= g_tblOmitFolder.GetUpperBound(0)
                            .OMITPATH(j) = g_tblOmitFolder(j)
                            j = j + 1
                        Loop
                    Else
                        ' Without excluded folders a single empty string is stored, so OMITPATH
                        ' always holds at least one element.
                        ReDim .OMITPATH(0)
                        .OMITPATH(0) = String.Empty
                    End If
                End With

                'ソートの基準となる配列のNo.をセット  
                ReDim intWT(g_tblSystemMAX)

                i = 0
                Do While i <= g_tblSystemMAX
                    ' The NO values serve as sort keys; Array.Sort(keys, items) reorders
                    ' g_tblSystem in the same way as the keys. E.g. A=1, B=2, C=0 (this run) sorts
                    ' to C, A, B.
                    intWT(i) = g_tblSystem(i).NO
                    i = i + 1
                Loop


                'システムテーブル作成（ソート）
                Array.Sort(intWT, g_tblSystem)

                'NOに連番を振る   
                i = 0
                ' Renumbering from 1 restores NO values 1 to n, so on the next run only the new
                ' title has NO 0 and sorts first.
                Do While i <= g_tblSystemMAX
                    g_tblSystem(i).NO = i + 1
                    i = i + 1
                Loop

                'システムタイトルコンボボックス連設   
                With CBO_SYSTEM_TITLE
                    With .Items
                        If .Count <> 0 Then
                            .Clear()
                        End If
                        i = 0
                        Do While i <= g_tblSystemMAX
                            .Add(g_tblSystem(i).SYS_NAME)
                            i = i + 1
                        Loop
                    End With

                    'Index 指定
                    .SelectedIndex = 0
                End With


                GP_SetEnabled(True)

                ' The option buttons are returned to OPT_VB and OPT_OR after every completed run.
                OPT_VB.Checked = True
                OPT_OR.Checked = True


                STS_STATUS.Text = "タイトル、ルートフォルダ、キーワード等を指定して「処理開始」をクリックして下さい。"

                ' g_swUpdate marks g_tblSystem as changed; the warning that follows appears when
                ' the cap cut rows, and reports the full count g_tblSouceRowMax + 1 although only
                ' intRowsMax + 1 rows were written.
                g_swUpdate = True

                '   行数オーバーの時      
                'If -- ソーステーブル件数がシート収書行数をオーバー
                If intRowsMax < g_tblSouceRowMax Then

                    'ソーステーブル総件数
                    MessageBox2.DialogShow(Me,
                        "実際の件数は、" & (g_tblSouceRowMax + 1).ToString & "件です。" & ControlChars.CrLf &
                                         "※Excelの収容限度を超えました。",
                                          "VB.NETキーワード使用一覧作成",
                                         MessageBoxButtons.OK, MessageBoxIcon.Asterisk,
                                         MessageBoxDefaultButton.Button1)

                End If
            End If
        End If

    End Sub

End Class
