' Builds the Excel output for the keyword search form. Two alternative routines add conditional
' formatting: a thin top border where column 1 (and column 2 when modules are separated) changes
' from the row above, and green text for column-E cells starting with an apostrophe. Two routines
' set the print layout of the listing sheet and the management sheet. Both formatting routines
' first delete every existing condition, so either one can be run again. Small helpers copy the
' omitted-folder list into its grid control, make a path end in one separator, and lock or unlock
' the form.
Partial Public Class frmVBSearchKeywords3
    Inherits System.Windows.Forms.Form

    Private Sub GP_SetFormatConditions_Below11(objSH1 As Object)
        With objSH1
            ' Deleting every condition first is what makes the fixed indexes 1, 2 and 3 used below
            ' point at the rules added here.
            .Cells.FormatConditions.Delete()
            'セルの書式設定：複数列VBのコードが同じである場合、罫線で両者を区別する
            With .Columns("$A:$D")
                If CHK_SEPARATE_MODULE.Checked = True Then
                    ' The R1C1 formula draws a top border where column 1 (or column 1 or 2 when
                    ' modules are separated) differs from the row above, marking each new group.
                    .FormatConditions.Add([Type]:=xlExpression, Formula1:="=OR(RC1<>R[-1]C1,RC2<>R[-1]C2)")
                Else
                    .FormatConditions.Add([Type]:=xlExpression, Formula1:="=RC1<>R[-1]C1")
                End If
                ' Index 1 is the condition just added to A:D, because the sheet was cleared above.
                With .FormatConditions(1).Borders(xlTop)
                    .LineStyle = xlContinuous
                    .Weight = xlThin
                    .ColorIndex = xlAutomatic
                End With
            End With
            With .Columns("$E")
                If CHK_SEPARATE_MODULE.Checked = True Then
                    ' Column E gets three separate rules: group start that is also a comment line
                    ' (border and green), group start alone (border), and comment line alone
                    ' (green). Each mix has its own rule rather than relying on two rules
                    ' stacking.
                    .FormatConditions.Add([Type]:=xlExpression, Formula1:="=AND(OR(RC1<>R[-1]C1,RC2<>R[-1]C2),LEFT(RC,1)=""'"")")
                Else
                    .FormatConditions.Add([Type]:=xlExpression, Formula1:="=AND(RC1<>R[-1]C1,LEFT(RC,1)=""'"")")
                End If
                With .FormatConditions(1)
                    .Font.ColorIndex = 10   '濃い緑
                    With .Borders(xlTop)
                        .LineStyle = xlContinuous
                        .Weight = xlThin
                        .ColorIndex = xlAutomatic
                    End With
                End With
                If CHK_SEPARATE_MODULE.Checked = True Then
                    .FormatConditions.Add([Type]:=xlExpression, Formula1:="=OR(RC1<>R[-1]C1,RC2<>R[-1]C2)") '#ここは、Cel.FormatConditions(1)だと上書きされて消えてしまう（それで初期化必要）
                Else
                    .FormatConditions.Add([Type]:=xlExpression, Formula1:="=RC1<>R[-1]C1")
                End If
                With .FormatConditions(2).Borders(xlTop)
                    .LineStyle = xlContinuous
                    .Weight = xlThin
                    .ColorIndex = xlAutomatic
                End With
                ' This catches a comment line that is not a group start, for example a row whose
                ' column E starts with ' and whose column 1 equals the row above, so it only turns
                ' green.
                .FormatConditions.Add([Type]:=xlExpression, Formula1:="=LEFT(RC,1)=""'""")
                .FormatConditions(3).Font.ColorIndex = 10   '濃い緑
            End With
        End With

    End Sub
    Private Sub GP_SetFormatConditions_Over11(objSH1 As Object)
        With objSH1
            .Cells.FormatConditions.Delete()
            'セルの書式設定：複数列VBのコードが同じである場合、罫線で両者を区別する
            With .Columns("$A:$E")
                If CHK_SEPARATE_MODULE.Checked = True Then
                    ' ROW()>2 stops row 2 from getting a border just because it differs from the
                    ' header in row 1.
                    .FormatConditions.Add([Type]:=xlExpression, Formula1:="=AND(ROW()>2,OR(RC1<>R[-1]C1,RC2<>R[-1]C2))")
                Else
                    .FormatConditions.Add([Type]:=xlExpression, Formula1:="=AND(ROW()>2,RC1<>R[-1]C1)")
                End If
                ' Count addresses the rule just added without assuming it is the first one in the
                ' range.
                With .FormatConditions(.FormatConditions.Count)
                    With .Borders(xlTop)
                        .LineStyle = xlContinuous
                        .TintAndShade = 0
                        .Weight = xlThin
                    End With
                    ' StopIfTrue False lets this border rule and the column-E font rule both apply
                    ' to the same cell.
                    .StopIfTrue = False
                End With
            End With
            With .Columns("$E")
                ' Starting at row 2 leaves the header row uncoloured.
                .FormatConditions.Add([Type]:=xlExpression, Formula1:="=AND(ROW()>=2,LEFT(RC,1)=""'"")")
                With .FormatConditions(.FormatConditions.Count)
                    With .Font
                        .Color = -16738048  '濃い緑
                        .TintAndShade = 0
                    End With
                    .StopIfTrue = False
                End With
            End With
        End With

    End Sub

    Private Sub GP_SetPageSetup_Sheet1(objExcel As Object, _
                                       objSH1 As Object)
        With objSH1
            ' Any exception raised during page setup is discarded, so settings applied before the
            ' failure stay in place and nothing reaches the caller.
            Try
                With .PageSetup
                    ' Header row 1 is repeated on each printed page, and the print area covers the
                    ' five listing columns A to E.
                    .PrintTitleRows = "$1:$1"
                    .PrintTitleColumns = ""
                    .PrintArea = "$A:$E"
                    .CenterHeader = "&""ＭＳ Ｐゴシック""&B&11 VB.NETキーワード使用一覧"
                    ' &P and &N are the page number and page count, giving for example "- 3 / 12
                    ' -".
                    .CenterFooter = "&""ＭＳ ゴシック""&9 - &P / &N -"
                    .RightFooter = ""
                    .LeftMargin = objExcel.InchesToPoints(0.2)
                    .RightMargin = objExcel.InchesToPoints(0.2)
                    .TopMargin = objExcel.InchesToPoints(0.68)
                    .BottomMargin = objExcel.InchesToPoints(0.35)
                    .HeaderMargin = objExcel.InchesToPoints(0.48)
                    .FooterMargin = objExcel.InchesToPoints(0.22)
                    .PrintHeadings = False
                    .PrintGridlines = True
                    .CenterHorizontally = True
                    .CenterVertically = False
                    .Orientation = 2S   '横
                    .Draft = False
                    .PaperSize = 9S     'A4
                    .FirstPageNumber = xlAutomatic
                    ' With word wrap the sheet prints at 100%. Otherwise Zoom must be False for
                    ' FitToPagesWide to take effect: all columns fit one page width, and
                    ' FitToPagesTall False leaves the number of pages down unlimited.
                    If g_blnCellWordWrap = True Then
                        .Zoom = 100
                    Else
                        .Zoom = False
                        .FitToPagesWide = 1
                        .FitToPagesTall = False
                    End If

                End With
            Catch ex As Exception

            End Try
        End With
    End Sub
    Private Sub GP_SetPageSetup_Sheet2(objExcel As Object, _
                                       objSH2 As Object)
        With objSH2
            Try
                With .PageSetup
                    .PrintTitleRows = "$1:$1"
                    .PrintTitleColumns = ""
                    ' Same layout as the listing sheet, but portrait and limited to the three
                    ' management columns A to C.
                    .PrintArea = "$A:$C"
                    .CenterHeader = "&""ＭＳ Ｐゴシック,太字""&11 VB.NETキーワード使用一覧(管理シート)"
                    .CenterFooter = "&9- &P / &N -"
                    .RightFooter = ""
                    .LeftMargin = objExcel.InchesToPoints(0.196850393700787)
                    .RightMargin = objExcel.InchesToPoints(0.196850393700787)
                    .TopMargin = objExcel.InchesToPoints(0.669291338582677)
                    .BottomMargin = objExcel.InchesToPoints(0.35)
                    .HeaderMargin = objExcel.InchesToPoints(0.46)
                    .FooterMargin = objExcel.InchesToPoints(0.24)
                    .PrintHeadings = False
                    .PrintGridlines = True
                    .CenterHorizontally = True
                    .CenterVertically = False
                    .Orientation = 1S   '縦
                    .Draft = False
                    .PaperSize = 9S     'A4
                    .FirstPageNumber = xlAutomatic
                    If g_blnCellWordWrap = True Then
                        .Zoom = 100
                    Else
                        .Zoom = False
                        .FitToPagesWide = 1
                        .FitToPagesTall = False
                    End If

                End With
            Catch ex As Exception

            End Try
        End With
    End Sub
    Private Sub GP_Disp_DGV_OmitFolder()
        ' The grid gets a cloned array, so it does not share one array object with the global
        ' list; replacing an element on one side leaves the other unchanged.
        CCN_DGV_PATHNAME.PathName = CType(g_tblOmitFolder.Clone, String())
    End Sub

    ''' <summary>
    ''' The result ends in g_cnsYen exactly once. A path without it gains one, and a path already
    ''' ending in it is returned as is. A Nothing path throws on EndsWith.
    ''' </summary>
    Private Function FP_GET_PathWithYenSign(strPathName As String) As String
        If strPathName.EndsWith(g_cnsYen) = False Then
            strPathName = strPathName & g_cnsYen
        End If
        FP_GET_PathWithYenSign = strPathName

    End Function
    Private Sub GP_SetEnabled(blnEnabled As Boolean)
        Panel1.Enabled = blnEnabled
        MNU_CLEAR_KEYWORD.Enabled = blnEnabled
        MNU_CLEAR_OMITPATH.Enabled = blnEnabled
        MNU_DELETE_TITLE.Enabled = blnEnabled
        MNU_GUIDE.Enabled = blnEnabled
        ' Hiding the control box removes the close button, so the form cannot be closed while it
        ' is locked.
        Me.ControlBox = blnEnabled   'Xボタンを有効・無効にする
        ' The keyword grid text turns dark grey while locked and back to black when unlocked.
        If blnEnabled Then
            DGV_KEYWORDS.DefaultCellStyle.ForeColor = Color.Black
        Else
            DGV_KEYWORDS.DefaultCellStyle.ForeColor = Color.DarkGray
        End If
    End Sub
    ''' <summary>
    ''' Holds one system entry: a number, a name, a root path and the folders to skip beneath it.
    ''' </summary>
    Private Structure g_typSystem
        Public NO As Integer
        Public SYS_NAME As String   'システム名称
        Public ROOTPATH As String   'ルートパス名
        Public OMITPATH() As String 'フォルダー名（除外）（「\保存」のように「\」を使って下請まで指定可）

    End Structure


End Class
