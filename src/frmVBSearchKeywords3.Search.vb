' Validates the keyword-search settings on this form, walks a folder tree, scans each chosen
' Visual Basic file statement by statement for the keywords, and shapes a two-sheet Excel workbook
' for the results. FP_CheckForm must succeed first, because it fills the globals that the rest
' reads: options, root path, omitted folders, the keyword table and the number of keywords a
' statement needs. The two folder walkers recurse depth-first and hand each selected file to
' FP_VBFileProc. That method appends one detail row per matching statement to g_tblSouceRow and
' one summary row per file to g_tblSouceRow2. Progress, cancellation and errors pass through
' shared globals: g_strProgramId, g_strProcedure, g_swPrintCancel and g_strFatalErrMSG.
Imports System.Text.RegularExpressions

Partial Public Class frmVBSearchKeywords3
    Inherits System.Windows.Forms.Form


    ' ===============================================================================
    '   概要      　: フォーム用チェック処理
    '   説明      　: なし
    '   引数      　: なし
    '   戻り値    　: True  - 正常終了
    '           : False - 異常終了
    ' ===============================================================================
    Private Function FP_CheckForm() As Boolean
        FP_CheckForm = False

        ' Every problem found is appended to this one message instead of returning early, so the
        ' user sees all input errors in a single dialog.
        Dim strErrMSG As String = String.Empty
        g_strSystemTitle = String.Empty & CBO_SYSTEM_TITLE.Text.Trim
        If g_strSystemTitle.Length = 0 Then
            GP_AppendMessage(strErrMSG, "「システムタイトル」が入力されていません。")
        End If

        Dim strMSG As String = CCN_TXT_PATHNAME.ErrMSG
        If strMSG.Length <> 0 Then
            GP_AppendMessage(strErrMSG, strMSG)
        Else
            g_strRootPathName = CCN_TXT_PATHNAME.PathName
        End If
        g_blnOmitComment = CHK_OMIT_COMMENTS.Checked
        g_blnCase = CHK_CASE.Checked
        g_blnRegex = CHK_REGEX.Checked
        g_blnPrevNext = CHK_PREV_NEXT.Checked
        g_blnAndCase = OPT_AND.Checked
        g_blnCellWordWrap = CHK_WORDWRAP.Checked
        Dim intI, intIMAX As Integer
        ' Resets the keyword table to an empty array with MAX -1, so a run with no keywords leaves
        ' nothing from an earlier run.
        intIMAX = -1 : ReDim g_tblKeyword(intIMAX) : g_tblKeywordMAX = -1
        Dim tblCellValue(intIMAX), strCellValue As String
        With DGV_KEYWORDS
            For intI = 0 To .Rows.Count - 1
                ' Concatenating with String.Empty turns an empty cell, including the new-row
                ' placeholder, into "" so it is skipped below.
                strCellValue = String.Empty & .Rows(intI).Cells(0).Value
                If strCellValue.Length > 0 Then
                    intIMAX = intIMAX + 1
                    ReDim Preserve g_tblKeyword(intIMAX), tblCellValue(intIMAX)
                    tblCellValue(intIMAX) = strCellValue
                    ' In case-insensitive plain-text mode keywords are stored upper-cased, so the
                    ' search can compare them with the upper-cased line. A regular expression stays
                    ' as typed (IgnoreCase handles case). The original text stays in tblCellValue for display.
                    If Not g_blnCase AndAlso Not g_blnRegex Then
                        g_tblKeyword(intIMAX) = strCellValue.ToUpper
                    Else
                        g_tblKeyword(intIMAX) = strCellValue
                    End If
                End If
            Next intI
        End With
        If intIMAX < 0 Then
            GP_AppendMessage(strErrMSG, "「検索キーワード」が指定されていません。")
        Else
            g_tblKeywordMAX = intIMAX
            If g_blnAndCase Then
                ' AND mode needs every keyword to hit a statement, and OR mode needs one. With
                ' three keywords intIMAX is 2, so AND needs 3.
                g_tblKeywordNeed = intIMAX + 1
            Else
                g_tblKeywordNeed = 1
            End If
            g_strDispKeyword = tblCellValue(0)
            ' Pairwise duplicate check over the stored forms. In case-insensitive plain mode "Dim"
            ' and "DIM" are both stored as "DIM", so they count as duplicates. Only the first
            ' duplicate found is reported.
            intI = 1
            While intI <= g_tblKeywordMAX
                intIMAX = 0
                While intIMAX < intI
                    If g_tblKeyword(intIMAX) = g_tblKeyword(intI) Then Exit While
                    intIMAX = intIMAX + 1
                End While
                If intIMAX < intI Then
                    GP_AppendMessage(strErrMSG, "「検索キーワード」が重複しています。")
                    Exit While
                Else
                    ' Builds the " | "-joined display text from the original cell texts. A keyword
                    ' that would push the total past 128 characters is left out, but later shorter
                    ' keywords can still fit.
                    If (g_strDispKeyword & " | " & tblCellValue(intI)).Length <= 128 Then
                        g_strDispKeyword &= " | " & tblCellValue(intI)
                    End If
                End If
                intI = intI + 1
            End While
        End If

        ' Each omitted folder must begin with the root path. The prefix test is case-sensitive, so
        ' a path typed with different letter case is rejected.
        g_tblOmitFolder = CCN_DGV_PATHNAME.PathName
        If g_tblOmitFolder.Length <> 0 Then
            For intI = 0 To g_tblOmitFolder.GetUpperBound(0)
                If Not g_tblOmitFolder(intI).StartsWith(g_strRootPathName) Then
                    GP_AppendMessage(strErrMSG, "除外フォルダ「" & g_tblOmitFolder(intI) & "」がルートフォルダ配下ではありません。")
                End If
            Next
        End If

        ' The result is True only when no message was collected.
        If strErrMSG.Length <> 0 Then
            MessageBox2.DialogShow(Me, strErrMSG, "VB.NETキーワード使用一覧作成", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            FP_CheckForm = False
        Else
            FP_CheckForm = True
        End If
    End Function
    ' ===============================================================================
    '   概要      　: サブフォルダ処理
    '   説明      　: なし
    '   引数      　: strPathName - フォルダパス名
    '   戻り値    　: True  - 正常終了
    '           : False - 異常終了
    ' ===============================================================================
    Private Function FP_SubFolderProc_VB(ByVal strPathName As String) As Boolean
        ' Starts as False, so a cancel or an exception below makes the caller stop its own loop as
        ' well.
        FP_SubFolderProc_VB = False

        ' An omitted folder, or anything under it by prefix, returns True: the subtree is skipped
        ' without stopping the walk.
        For Each strFile1 As String In g_tblOmitFolder
            If strPathName.StartsWith(strFile1) Then
                FP_SubFolderProc_VB = True
                Exit Function
            End If
        Next

        Dim objDirInfo As New System.IO.DirectoryInfo(strPathName)
        Dim strFolderName As String = objDirInfo.Name

        STS_STATUS.Text = CCN_TXT_PATHNAME.GetDispPathName(strPathName, g_intStatusLength) & " 処理中．．．．"
        StatusStrip1.Refresh()

        ' DoEvents lets a pending click on the cancel button run and set g_swPrintCancel before
        ' the flag is checked.
        Windows.Forms.Application.DoEvents()
        If g_swPrintCancel Then     '' cancel was clicked
            If MessageBox2.DialogShow(Me, "「処理中断」がクリックされました。" & vbCrLf &
                                       "現在の処理をキャンセルしますか？" & vbCrLf & vbCrLf &
                                       "「いいえ」を選ぶと処理続行されます。", "VB.NETキーワード使用一覧作成",
                                       MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                ' Returning False here unwinds every level of the recursion, since each parent
                ' exits when a child returns False.
                Exit Function              '' yes, do cancel
            Else
                g_swPrintCancel = False    '' no, continue processing
                System.Windows.Forms.Application.DoEvents()
            End If
        End If

        ' strFn records the folder or file being handled, so the Catch message can name where the
        ' failure happened.
        Dim strFn As String = String.Empty
        Dim strFolder As String = String.Empty
        Try
            For Each strFolder In System.IO.Directory.GetDirectories(strPathName)
                strFn = strFolder
                ' InStrRev gives the 1-based position of the last g_cnsYen, and Substring takes a
                ' 0-based index, so this yields the text after it. For "C:\a\bin" the position is
                ' 5, and Substring(5) is "bin".
                Dim intPos As Integer = InStrRev(strFolder, g_cnsYen)
                Dim strNoPathFolder As String = strFolder.Substring(intPos)
                If strNoPathFolder = "bin" OrElse strNoPathFolder = "My Project" OrElse
                        strNoPathFolder = "obj" OrElse strNoPathFolder = "x86" OrElse
                        strNoPathFolder = "x64" OrElse strNoPathFolder = "Resources" Then
                    Continue For
                End If
                ' Subfolders are walked before this folder's own files. The names are compared
                ' exactly, so "BIN" is not skipped.
                If Not FP_SubFolderProc_VB(FP_GET_PathWithYenSign(strFolder)) Then
                    Exit Function
                End If
            Next

            '' --- process files
            g_strProgramId = strFolderName
            ' g_strProgramId is set only after the subfolder loop, because each child call
            ' overwrites it with its own folder name. Every row then carries the name of the
            ' file's own folder.
            For Each strFn In IO.Directory.GetFiles(strPathName, "*.vb", IO.SearchOption.TopDirectoryOnly)
                ' Designer and AssemblyInfo files are left out, with two letter cases accepted for
                ' the designer suffix. The SIN walk covers designer files instead.
                If strFn.EndsWith("Designer.vb") OrElse strFn.EndsWith("designer.vb") OrElse strFn.EndsWith("AssemblyInfo.vb") Then
                    Continue For
                End If
                If Not FP_VBFileProc(strFn) Then
                    Exit Function
                End If
            Next

            ' The result becomes True only after all subfolders and files finish; any exception,
            ' including one raised in FP_VBFileProc, leaves it False.
            FP_SubFolderProc_VB = True

        Catch ex As Exception
            '' Windows error exception has occured!
            g_strFatalErrMSG = ex.Message & vbCrLf & strFn
        End Try

    End Function

    ' ===============================================================================
    '   概要      　: サブフォルダ処理
    '   説明      　: なし
    '   引数      　: strPathName - フォルダパス名
    '   戻り値    　: True  - 正常終了
    '           : False - 異常終了
    ' ===============================================================================
    Private Function FP_SubFolderProc_SIN(ByVal strPathName As String) As Boolean
        ' Same walk, omission, cancel and error rules as FP_SubFolderProc_VB, but it picks
        ' solution, project and designer files instead of ordinary source files.
        FP_SubFolderProc_SIN = False

        For Each strFile1 As String In g_tblOmitFolder
            If strPathName.StartsWith(strFile1) Then
                FP_SubFolderProc_SIN = True
                Exit Function
            End If
        Next

        Dim objDirInfo As New System.IO.DirectoryInfo(strPathName)
        Dim strFolderName As String = objDirInfo.Name

        STS_STATUS.Text = CCN_TXT_PATHNAME.GetDispPathName(strPathName, g_intStatusLength) & " 処理中．．．．"
        StatusStrip1.Refresh()

        Windows.Forms.Application.DoEvents()
        If g_swPrintCancel Then     '' cancel was clicked
            If MessageBox2.DialogShow(Me, "「処理中断」がクリックされました。" & vbCrLf &
                                       "現在の処理をキャンセルしますか？" & vbCrLf & vbCrLf &
                                       "「いいえ」を選ぶと処理続行されます。", "VB.NETキーワード使用一覧作成",
                                       MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                Exit Function              '' yes, do cancel
            Else
                g_swPrintCancel = False    '' no, continue processing
                System.Windows.Forms.Application.DoEvents()
            End If
        End If

        Dim strFn As String = String.Empty
        Dim strFolder As String = String.Empty
        Try
            For Each strFolder In System.IO.Directory.GetDirectories(strPathName)
                strFn = strFolder
                Dim intPos As Integer = InStrRev(strFolder, g_cnsYen)
                Dim strNoPathFolder As String = strFolder.Substring(intPos)
                If strNoPathFolder = "bin" OrElse strNoPathFolder = "My Project" OrElse
                        strNoPathFolder = "obj" OrElse strNoPathFolder = "x86" OrElse
                        strNoPathFolder = "x64" OrElse strNoPathFolder = "Resources" Then
                    Continue For
                End If
                If Not FP_SubFolderProc_SIN(FP_GET_PathWithYenSign(strFolder)) Then
                    Exit Function
                End If
            Next

            '' --- process files
            g_strProgramId = strFolderName
            ' Files are passed in groups: .sln files first, then .vbproj, then *.Designer.vb. Rows
            ' from one folder therefore follow that order.
            For Each strFn In IO.Directory.GetFiles(strPathName, "*.sln", IO.SearchOption.TopDirectoryOnly)
                If Not FP_VBFileProc(strFn) Then
                    Exit Function
                End If
            Next
            For Each strFn In IO.Directory.GetFiles(strPathName, "*.vbproj", IO.SearchOption.TopDirectoryOnly)
                If Not FP_VBFileProc(strFn) Then
                    Exit Function
                End If
            Next
            For Each strFn In IO.Directory.GetFiles(strPathName, "*.Designer.vb", IO.SearchOption.TopDirectoryOnly)
                If Not FP_VBFileProc(strFn) Then
                    Exit Function
                End If
            Next

            FP_SubFolderProc_SIN = True

        Catch ex As Exception
            '' Windows error exception has occured!
            g_strFatalErrMSG = ex.Message & vbCrLf & strFn
        End Try

    End Function
    ' ===============================================================================
    '   概要      　: VB.NETファイル処理
    '   説明      　: なし
    '   引数      　: strFileName - ファイル名
    '   戻り値    　: True  - 正常終了
    '           : False - 異常終了
    ' ===============================================================================
    Private Function FP_VBFileProc(ByVal strFileName As String) As Boolean
        ' tblList is the reusable detail row (folder, file name, start line, procedure, text), and
        ' tblListSum is the per-file summary row.
        Dim tblList(g_cnsFldCnt), tblListSum(g_cnsFldCnt2) As Object
        Dim objFileInfo As New System.IO.FileInfo(strFileName)
        tblList(0) = g_strProgramId
        tblList(1) = objFileInfo.Name
        tblListSum(0) = g_strProgramId
        tblListSum(1) = objFileInfo.Name
        Dim objFs As New System.IO.FileStream(strFileName, IO.FileMode.Open, IO.FileAccess.Read)
        ' The whole file is read into memory. FP_GetCode chooses the text encoding from these
        ' bytes before decoding.
        Dim bytWk(objFs.Length - 1) As Byte
        objFs.Read(bytWk, 0, bytWk.Length)
        objFs.Close()

        ' Splitting on CR alone leaves the LF of a CRLF at the start of the next piece; the Trim
        ' on each line removes it.
        Dim tblCode() As String = FP_GetCode(bytWk).GetString(bytWk).Split(vbCr)

        Dim intI As Integer = 0
        Dim strOriginalCode, strUpperCode As String
        Dim intIX, intCRX, intStartLine, intJ As Integer
        Dim strPrevLine As String = String.Empty
        Dim strNextLine As String = String.Empty
        g_strProcedure = String.Empty

        Dim intMatch As Integer = 0 : intCRX = tblCode.GetUpperBound(0)
        Dim blnContinuing As Boolean = False
        Dim blnCommentOrBlank, blnOutput As Boolean
        Dim intSUM As Integer
        Dim intMatchPos As Integer
        Dim strStatement As String = String.Empty
        Dim strWork, strOutput As String
        While intI <= intCRX
            ' intIX is the 1-based line number shown to the user.
            intIX = intI + 1
            strOriginalCode = tblCode(intI).Trim
            strUpperCode = strOriginalCode.ToUpper
            ' A line counts as comment or blank if it is empty, starts with an apostrophe, or is
            ' REM alone or REM followed by a space, so "REMOVE" is not a comment.
            blnCommentOrBlank = strUpperCode.Length = 0 OrElse strUpperCode.StartsWith("'") OrElse
                strUpperCode = "REM" OrElse strUpperCode.StartsWith("REM ")
            ' A line ending in " _" continues the statement, and the two marker characters are
            ' removed before joining. Comment and blank lines never continue.
            Dim blnContinued As Boolean = (Not blnCommentOrBlank AndAlso strOriginalCode.EndsWith(" _"))
            If blnContinued Then
                strOriginalCode = strOriginalCode.Substring(0, strOriginalCode.Length - 2)
            End If

            If blnContinuing Then
                ' Joined without a space after "(" so a broken argument list reads as one call,
                ' for example "Foo(" plus "a, b)" gives "Foo(a, b)".
                If strStatement.EndsWith("(") Then
                    strStatement = strStatement & strOriginalCode
                Else
                    If strOriginalCode.Length > 0 Then
                        strStatement = strStatement & Space(1) & strOriginalCode
                    End If
                End If
            Else
                ' A new statement starts here, and its first physical line is the line number
                ' reported for the whole joined statement.
                intStartLine = intIX : strStatement = strOriginalCode
            End If

            blnContinuing = blnContinued
            ' Nothing is output until the last line of a continued statement, so each logical
            ' statement is tested once.
            blnOutput = Not blnContinued
            If blnCommentOrBlank AndAlso g_blnOmitComment Then
                blnOutput = False
            ElseIf strStatement.Length = 0 Then   '' if line is null, next line process
                blnOutput = False
            End If

            If blnOutput Then
                If g_blnPrevNext Then
                    strNextLine = String.Empty
                    intJ = intI + 1
                    ' The next line is the first later physical line that is neither blank nor a
                    ' comment. It is taken raw, not joined with its continuations.
                    While intJ <= intCRX
                        strOriginalCode = tblCode(intJ).Trim
                        strUpperCode = strOriginalCode.ToUpper
                        If Not (strUpperCode.Length = 0 OrElse strUpperCode.StartsWith("'") OrElse strUpperCode = "REM" OrElse strUpperCode.StartsWith("REM ")) Then
                            strNextLine = strOriginalCode.Trim
                            Exit While
                        End If
                        intJ = intJ + 1
                    End While
                End If

                ' The trailing space lets a word at the very end of the statement match the
                ' space-bounded patterns below. The space also stays in the stored row text.
                strStatement = strStatement & Space(1)
                strUpperCode = strStatement.ToUpper
                If Not blnCommentOrBlank Then
                    intMatchPos = -1
                    ' Select Case True takes the first branch that holds, so a statement with both
                    ' " SUB " and " FUNCTION " is treated as a Sub.
                    Select Case True
                        Case (strUpperCode.Contains(" SUB ") AndAlso (strUpperCode.StartsWith("FRIEND SUB ") OrElse Not (strUpperCode.Contains("END SUB") OrElse strUpperCode.Contains(" EXIT SUB"))))
                            ' InStr is 1-based. For "PRIVATE SUB FOO(X) " it returns 8, and 8+4=12
                            ' is the 0-based index just after "SUB ", where the name starts. The
                            ' +9 in the other branches fits their 10-character patterns in the
                            ' same way.
                            intMatchPos = InStr(strUpperCode, " SUB ", CompareMethod.Text) + 4
                        Case (strUpperCode.Contains(" FUNCTION ") AndAlso (strUpperCode.StartsWith("FRIEND FUNCTION ") OrElse Not (strUpperCode.Contains("END FUNCTION") OrElse strUpperCode.Contains(" EXIT FUNCTION"))))
                            intMatchPos = InStr(strUpperCode, " FUNCTION ", CompareMethod.Text) + 9
                        Case (strUpperCode.Contains(" PROPERTY ") AndAlso (strUpperCode.StartsWith("FRIEND PROPERTY ") OrElse Not (strUpperCode.Contains("END PROPERTY") OrElse strUpperCode.Contains(" EXIT PROPERTY"))))
                            intMatchPos = InStr(strUpperCode, " PROPERTY ", CompareMethod.Text) + 9
                    End Select
                    If intMatchPos > 0 Then
                        ' The name is taken from the original-case statement, up to the first "(".
                        ' Without a "(" the previous procedure name stays.
                        strWork = strStatement.Substring(intMatchPos)
                        intMatchPos = InStr(strWork, "(", CompareMethod.Binary)
                        If intMatchPos > 0 Then
                            g_strProcedure = strWork.Substring(0, intMatchPos - 1)
                        End If
                    Else
                        strWork = strUpperCode.Trim
                        ' Only a bare End statement clears the current procedure, so later lines
                        ' in the file are not credited to it.
                        If strWork = "END SUB" OrElse strWork = "END FUNCTION" OrElse strWork = "END PROPERTY" Then
                            g_strProcedure = String.Empty
                        End If
                    End If
                End If

                '' --- get sum of tblKeyword() match
                intSUM = 0 : intJ = 0
                ' Plain mode compares substrings. Case-insensitive mode pairs the upper-cased
                ' statement with upper-cased keywords; case-sensitive mode uses the statement as
                ' written.
                If Not g_blnRegex Then
                    If g_blnCase Then
                        strUpperCode = strStatement
                    End If
                    ' Each keyword adds at most 1, so intSUM counts distinct keywords found, not
                    ' how many times they occur.
                    While intJ <= g_tblKeywordMAX
                        If strUpperCode.Contains(g_tblKeyword(intJ)) Then
                            intSUM = intSUM + 1
                        End If
                        intJ = intJ + 1
                    End While
                Else
                    While intJ <= g_tblKeywordMAX
                        If Not g_blnCase Then
                            ' An invalid pattern makes Regex.IsMatch throw; the exception reaches
                            ' the Catch in the folder walker that called this method.
                            If Regex.IsMatch(strStatement, g_tblKeyword(intJ), System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                                intSUM = intSUM + 1
                            End If
                        Else
                            If Regex.IsMatch(strStatement, g_tblKeyword(intJ), System.Text.RegularExpressions.RegexOptions.None) Then
                                intSUM = intSUM + 1
                            End If
                        End If
                        intJ = intJ + 1
                    End While
                End If

                ' With two keywords in AND mode g_tblKeywordNeed is 2, so a statement containing
                ' only one of them is not listed.
                If intSUM >= g_tblKeywordNeed Then
                    intMatch = intMatch + 1
                    tblList(2) = intStartLine
                    tblList(3) = g_strProcedure
                    If g_blnPrevNext Then
                        ' With context on, the cell holds the previous output statement, this
                        ' statement and the next code line, separated by line feeds.
                        strWork = strPrevLine & vbLf & strStatement & vbLf & strNextLine
                    Else
                        strWork = strStatement
                    End If
                    If strWork.StartsWith("'") Then
                        ' A leading apostrophe is doubled, because Excel treats a single leading
                        ' apostrophe as a text marker and hides it.
                        strOutput = "'" & strWork
                    Else
                        strOutput = strWork
                    End If
                    ' A cut text keeps g_cnsCellMaxChars-4 characters plus "....", so it is
                    ' exactly g_cnsCellMaxChars long.
                    If strOutput.Length > g_cnsCellMaxChars Then
                        tblList(4) = strOutput.Substring(0, g_cnsCellMaxChars - 4) & "...."
                    Else
                        tblList(4) = strOutput
                    End If

                    g_tblSouceRowMax += 1 : ReDim Preserve g_tblSouceRow(g_tblSouceRowMax)
                    ' Clone stores a separate copy of the row, because tblList is reused and
                    ' overwritten for the next match.
                    g_tblSouceRow(g_tblSouceRowMax) = tblList.Clone
                End If

                If g_blnPrevNext Then
                    ' The previous line is the last statement that reached output, not the
                    ' previous physical line.
                    strPrevLine = strStatement
                End If
            End If

            intI = intI + 1
        End While

        tblListSum(2) = intMatch
        ' A summary row is added for every file, including ones with zero matches.
        g_tblSouceRow2Max += 1 : ReDim Preserve g_tblSouceRow2(g_tblSouceRow2Max)
        g_tblSouceRow2(g_tblSouceRow2Max) = tblListSum.Clone

        ' Returns True every time it finishes; failures reach the caller only as exceptions.
        Return True
    End Function

    ' ===============================================================================
    '   概要      　: シートの書き込み切り替え
    '   説明   ※1  　: なし
    '   引数      　: objExcel - Excelオブジェクト
    '           : objWBK   - WorkBook
    '           : objSH1   - WorkSheet１
    '           : objSH2   - WorkSheet２
    '   戻り値    　: なし
    ' ===============================================================================
    Private Sub GP_SetUpSheet(ByRef objExcel As Object, ByRef objWBK As Object,
                              ByRef objSH1 As Object, ByRef objSH2 As Object)
        ' Leaves the workbook with exactly two worksheets and gives them back to the caller
        ' through the ByRef parameters.
        Dim intSheets As Integer
        Dim intRefMode As Integer

        '' --- シート数の取得
        intSheets = objWBK.Worksheets.Count

        '' --- シートのＰＳで規員抜けのための処理
        objExcel.DisplayAlerts = False

        ' Deletes from the last sheet backwards while three or more remain, so sheet numbers still
        ' to be deleted do not shift. DisplayAlerts is off so Excel does not ask to confirm each
        ' deletion.
        While intSheets >= 3
            objWBK.Worksheets(intSheets).Delete()
            intSheets = intSheets - 1
        End While
        '' --- 全消しだとエラー
        If objWBK.Worksheets.Count = 1 Then
            ' A workbook with one sheet gets a second one added after it, so Worksheets(2) below
            ' exists.
            objWBK.Worksheets.Add(After:=objWBK.Worksheets(1))
        End If

        '' --- ＰＳの選択
        objSH1 = objWBK.Worksheets(1)
        objSH2 = objWBK.Worksheets(2)

        '' --- ＲＥＦＥＲＥＮＣＥＳＴＹＬＥの保存
        intRefMode = objExcel.ReferenceStyle
        ' The current ReferenceStyle is saved, switched to this fixed value while the two sheet
        ' routines run, and then put back.
        objExcel.ReferenceStyle = CShort(-4150)

        ' Sheet 1 is set up before sheet 2, and both run under the switched ReferenceStyle.
        Call GP_SetUpSheet_Sheet1(objExcel, objSH1)
        Call GP_SetUpSheet_Sheet2(objExcel, objSH2)

        '' --- ＲＥＦＥＲＥＮＣＥＳＴＹＬＥの切り戻し
        If objExcel.ReferenceStyle <> intRefMode Then
            objExcel.ReferenceStyle = intRefMode
        End If

        '' --- ＰＳの有効化
        objSH1.Activate()

        '' --- エラー処理の切り戻し
        objExcel.DisplayAlerts = True
    End Sub

End Class
