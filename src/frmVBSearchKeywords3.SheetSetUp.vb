' Formats two Excel worksheets through late-bound Object references: a listing with one row per
' keyword hit (folder, file, line, procedure, content) and a per-file count sheet. Each routine
' activates its sheet, sets font and wrapping, sets width, number format and alignment for each
' column, and writes a styled header row with an AutoFilter. It then adds conditional formatting,
' selects A2, freezes panes, renames the sheet and calls its page-setup routine. The globals
' g_blnCellWordWrap, g_blnPrevNext and g_intExcelVersion decide the wrapping, vertical alignment,
' column widths and which conditional-format routine runs.
Partial Public Class frmVBSearchKeywords3
    Inherits System.Windows.Forms.Form

    'グローバル変数

    '引数

    '上記以外

    '**********************************************************************************
    '機能      :シートの操作（Sheet1)
    '引数      :ByVal objExcel As Object         Excelオブジェクト
    '          :ByVal objSH1 As Object           シートオブジェクト（Sheet1)
    '戻り値    :なし
    '機能説明  :
    '備考      :
    '**********************************************************************************
    Private Sub GP_SetUpSheet_Sheet1(ByVal objExcel As Object, ByVal objSH1 As Object)
        ' VV is the vertical alignment shared by every data column; it starts centered and becomes
        ' top-aligned whenever wrapping is turned on below.
        Dim VV As Short                 'セル内の文字表示位置（上下）
        Dim blnMultiLine As Boolean     'セル折り返し（複数行表示）指定用

        VV = xlCenter
        blnMultiLine = False

        ' Either flag turns on wrapping for this sheet, but the width branches test only
        ' g_blnCellWordWrap. For example, with g_blnCellWordWrap False and g_blnPrevNext True,
        ' cells wrap and align to the top while columns keep their wide widths (40, 25, 30, 96).
        If g_blnCellWordWrap = True Or g_blnPrevNext = True Then
            VV = xlTop
            blnMultiLine = True
        End If

        With objSH1
            ' Activation comes first because the later Select of A2 and the FreezePanes call on
            ' objExcel.ActiveWindow both act on the active sheet.
            .Activate()

            '行の折り返し指定
            .Cells.WrapText = blnMultiLine

            'フォント指定
            With .Cells.Font
                .Name = "ＭＳ ゴシック"   'フォント名
                .FontStyle = "標準"       'スタイル
                .Size = 9                 'ポイント
            End With


            ' With wrapping on, columns narrow (A 30 instead of 40, B 20 instead of 25, D 20
            ' instead of 30, E 67 instead of 96); column C stays at 6 in both cases.
            With .Columns("$A:$A") 'フォルダ名
                If g_blnCellWordWrap = True Then    '//2017.07.20
                    .ColumnWidth = 30                   'セルの幅指定
                Else
                    .ColumnWidth = 40                   'セルの幅指定
                End If
                ' The "@" text format keeps folder and file names exactly as written, so Excel
                ' does not reinterpret them as numbers or dates.
                .NumberFormatLocal = "@"            '表示形式
                .HorizontalAlignment = xlLeft       'セル内の文字表示位置（左右）
                .VerticalAlignment = VV             'セル内の文字表示位置（上下）
            End With

            With .Columns("$B:$B") 'ファイル名
                If g_blnCellWordWrap = True Then    '//2017.07.20
                    .ColumnWidth = 20                   'セルの幅指定
                Else
                    .ColumnWidth = 25                   'セルの幅指定
                End If
                .NumberFormatLocal = "@"            '表示形式
                .HorizontalAlignment = xlLeft       'セル内の文字表示位置（左右）
                .VerticalAlignment = VV             'セル内の文字表示位置（上下）
            End With

            With .Columns("$C:$C") '行
                .ColumnWidth = 6                    'セルの幅指定
                ' Line numbers get thousands separators, and negatives show in red with a minus
                ' sign; the format string is in local form because NumberFormatLocal is used.
                .NumberFormatLocal = "#,##0;[赤]-#,##0" '表示形式
                .HorizontalAlignment = xlRight      'セル内の文字表示位置（左右）
                .VerticalAlignment = VV             'セル内の文字表示位置（上下）
            End With

            With .Columns("$D") 'プロシージャ名
                If g_blnCellWordWrap = True Then    '//2017.07.20
                    .ColumnWidth = 20                   'セルの幅指定
                Else
                    .ColumnWidth = 30                   'セルの幅指定
                End If
                .NumberFormatLocal = "@"            '表示形式
                .HorizontalAlignment = xlLeft       'セル内の文字表示位置（左右）
                .VerticalAlignment = VV             'セル内の文字表示位置（上下）
            End With

            With .Columns("$E") '内容
                If g_blnCellWordWrap = True Then    '//2017.07.20
                    .ColumnWidth = 67                   'セルの幅指定
                Else
                    .ColumnWidth = 96                   'セルの幅指定
                End If
                ' The content column uses the locale's General format rather than text, unlike the
                ' other name columns.
                .NumberFormatLocal = "G/標準"           '表示形式
                .HorizontalAlignment = xlLeft       'セル内の文字表示位置（左右）
                .VerticalAlignment = VV             'セル内の文字表示位置（上下）
                If g_blnCellWordWrap = True Or g_blnPrevNext = True Then
                    .WrapText = True                    'セルの折り返し指定
                End If
            End With

            'タイトル
            .Range("$A$1").Value = "フォルダ名"
            .Range("$B$1").Value = "ファイル名"
            .Range("$C$1").Value = "行"
            .Range("$D$1").Value = "プロシージャ名"
            .Range("$E$1").Value = "内容"

            '行タイトル
            With .Range("$A$1:$E$1")
                ' Row 1 is reset to text format and centered on both axes, which overrides the
                ' column-level VV alignment for the header only.
                .NumberFormatLocal = "@"                'クリア
                .HorizontalAlignment = xlCenter         'セル内の文字表示位置（左右）
                .VerticalAlignment = xlCenter           'セル内の文字表示位置（上下）
                With .Font
                    .Name = "ＭＳ Ｐゴシック"             'フォント名
                    .FontStyle = "標準"                   'スタイル
                    .Size = 9                             'ポイント
                    .ColorIndex = 5                       '文字色
                End With
                ' Border index 9 is Excel's bottom edge, so the header row gets a thin line
                ' underneath it.
                With .Borders(9S)
                    .LineStyle = xlContinuous             '線種設定
                    .Weight = xlThin                      '太さ
                    .ColorIndex = xlAutomatic             'オートマチック
                End With
                ' Border index 11 is the inside-vertical border, and weight 1 is a hairline, so
                ' the header cells are divided by lighter lines than the bottom rule.
                With .Borders(11S)
                    .LineStyle = xlContinuous             '線種設定
                    .Weight = 1S                          '太さ
                    .ColorIndex = xlAutomatic
                End With
                With .Interior
                    .ColorIndex = 36                      'セル書式色
                    .Pattern = xlSolid
                    .PatternColorIndex = xlAutomatic
                End With
                ' AutoFilter is applied to the header range, which puts the filter dropdowns on
                ' row 1 for the data below it.
                .AutoFilter()    '新シートに、オートフィルタの設定
            End With

            ' Conditional formatting is added after the header row exists, and the routine is
            ' picked by version number: a value of 11 or lower goes to the Below11 routine, and 12
            ' or higher goes to Over11.
            If g_intExcelVersion <= 11 Then     '2016.10.31
                'Excel2003等の場合、発見数＝0のセルに条件書式を設定
                GP_SetFormatConditions_Below11(objSH1)
            Else
                GP_SetFormatConditions_Over11(objSH1)
            End If

            ' Rows are auto-fitted only when wrapping is on, and only after all column widths are
            ' final, because wrapped row heights depend on those widths.
            If blnMultiLine = True Then
                .Rows.AutoFit()
            End If

            ' Selecting A2 before freezing puts the split above row 2 and left of column A, so
            ' only the header row stays fixed while scrolling.
            .Range("A2").Select()

            ''オートフィルタのドロップダウンリストを表示したままタイトルを固定する。
            objExcel.ActiveWindow.FreezePanes = True

            ' The sheet is renamed only after formatting; Excel rejects a name that another sheet
            ' in the workbook already uses.
            .Name = "特定キーワード使用一覧"

            '//======== 2013.08.03 add start =========//
            '印刷する場合の設定用
            Call GP_SetPageSetup_Sheet1(objExcel, objSH1)

            '//======== 2013.08.03 end =========//

        End With

    End Sub

    '**********************************************************************************
    '機能      :シートの操作（Sheet2)
    '引数      :ByVal objExcel As Object         Excelオブジェクト
    '          :ByVal objSH2 As Object           シートオブジェクト（Sheet2)
    '戻り値    :なし
    '機能説明  :
    '備考      :
    '**********************************************************************************
    Private Sub GP_SetUpSheet_Sheet2(ByVal objExcel As Object, ByVal objSH2 As Object)
        Dim VV As Short     'セル内の文字表示位置（上下）
        Dim blnMultiLine As Boolean     'セル折り返し（複数行表示）指定用

        VV = xlCenter
        blnMultiLine = False

        ' Unlike Sheet1, this sheet wraps only on g_blnCellWordWrap, and its column widths (50,
        ' 30, 8) do not change with either flag.
        If g_blnCellWordWrap = True Then
            VV = xlTop
            blnMultiLine = True
        End If

        With objSH2
            .Activate()

            '列の折り返し指定
            .Cells.WrapText = blnMultiLine                   '折り返し指定

            'フォント指定
            With .Cells.Font
                .Name = "ＭＳ ゴシック"   'フォント名
                .FontStyle = "標準"       'スタイル
                .Size = 9                 'ポイント
            End With

            'ファイル名
            With .Columns("$A:$A")
                .ColumnWidth = 50                   'セルの幅指定
                .NumberFormatLocal = "@"            '表示形式
                .HorizontalAlignment = xlLeft       'セル内の文字表示位置（左右）
                .VerticalAlignment = VV             'セル内の文字表示位置（上下）
            End With

            'シート名
            With .Columns("$B:$B") 'シート名
                .ColumnWidth = 30                   'セルの幅指定
                .NumberFormatLocal = "@"            '表示形式
                .HorizontalAlignment = xlLeft       'セル内の文字表示位置（左右）
                .VerticalAlignment = VV             'セル内の文字表示位置（上下）
            End With

            '混在
            With .Columns("$C:$C")
                .ColumnWidth = 8                    'セルの幅指定
                ' The count column uses the same separator and red-negative format as the line
                ' column on Sheet1.
                .NumberFormatLocal = "#,##0;[赤]-#,##0" '表示形式
                .HorizontalAlignment = xlRight      'セル内の文字表示位置（左右）
                .VerticalAlignment = VV             'セル内の文字表示位置（上下）
            End With

            'タイトル
            .Range("$A$1").Value = "フォルダ名"
            .Range("$B$1").Value = "ファイル名"
            .Range("$C$1").Value = "発見数"

            '行タイトル
            With .Range("$A$1:$C$1")
                ' As on Sheet1, the header row gets text format and centering that override the
                ' column settings for row 1.
                .NumberFormatLocal = "@"                'クリア
                .HorizontalAlignment = xlCenter         'セル内の文字表示位置（左右）
                .VerticalAlignment = xlCenter           'セル内の文字表示位置（上下）
                With .Font
                    .Name = "ＭＳ Ｐゴシック"           'フォント名
                    .FontStyle = "標準"                 'スタイル
                    .Size = 9                           'ポイント
                    .ColorIndex = 5                     '文字色
                End With
                With .Borders(9S)
                    .LineStyle = xlContinuous           '線種設定
                    .Weight = xlThin                    '太さ
                    .ColorIndex = xlAutomatic           'オートマチック
                End With
                With .Borders(11S)
                    .LineStyle = xlContinuous           '線種設定
                    .Weight = 1S                        '太さ
                    .ColorIndex = xlAutomatic
                End With
                With .Interior
                    .ColorIndex = 36                    'セル書式色
                    .Pattern = xlSolid
                    .PatternColorIndex = xlAutomatic
                End With
                .AutoFilter() '新シートに、オートフィルタの設定
            End With

            'セル03、発見数一致条件が満天されたら、他の列を字体、・色など書式を変化
            With .Columns("$A:$C")
                ''セルクリア
                .FormatConditions.Delete()

                ''設定
                'A列の値が前の行と異なる場合
                .FormatConditions.Add( _
                                        Type:=xlExpression, _
                                        Formula1:="=RC1<>R[-1]C1")
                ' Deleting existing conditions first makes the newly added rule index 1. The rule,
                ' in R1C1 form, compares column A of each row with the row above and draws a thin
                ' top border across A:C when they differ. For example, if A2="x", A3="x" and
                ' A4="y", rows 2 and 4 get a border and row 3 does not, which visually groups
                ' consecutive rows.
                With .FormatConditions(1).Borders(xlTop)
                    .LineStyle = xlContinuous           '線種設定
                    .Weight = xlThin
                    .ColorIndex = xlAutomatic
                End With
            End With

            ' As on Sheet1, selecting A2 before FreezePanes freezes only the header row.
            .Range("A2").Select()

            ''オートフィルタのドロップダウンリストを表示したままタイトルを固定する。
            objExcel.ActiveWindow.FreezePanes = True
            ' Renaming here follows the same rule as Sheet1: the name must not already be used by
            ' another sheet in the workbook.
            .Name = "モジュール別状況"

            '//======== 2013.08.03 add start =========//
            '印刷する場合の設定用
            Call GP_SetPageSetup_Sheet2(objExcel, objSH2)

            '//======== 2013.08.03 end =========//

        End With

    End Sub

End Class
