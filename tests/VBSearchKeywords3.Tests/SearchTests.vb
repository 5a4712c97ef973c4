Imports VBSearchKeywords3

''' <summary>処理開始 over folder trees made here, read back from the Excel stand-in's sheets.</summary>
Public Class SearchTests

    ''' <summary>
    ''' HitSheet and CountSheet are the sheet title lines that SearchResult.Run looks for in the
    ''' console output. Each later line goes, split on tabs, into the most recent sheet named, so
    ''' row 0 of each sheet is its header and Rows skips it.
    ''' </summary>
    Private Const HitSheet As String = "特定キーワード使用一覧"
    Private Const CountSheet As String = "モジュール別状況"

    ''' <summary>Sets title, root and keywords as a person would.</summary>
    Private Shared Sub FillIn(ByVal objForm As frmVBSearchKeywords3, ByVal strRoot As String, ParamArray keywords As String())
        ' Every search here runs under this one title. NoHitSaysSoAndLeavesTheWindowAsBefore
        ' relies on it being a title that is not in the saved list.
        objForm.CBO_SYSTEM_TITLE.Text = "テスト"
        objForm.CCN_TXT_PATHNAME.PathName = strRoot
        ' TypeKeywords clears the grid before typing, so calling Search again on the same form
        ' replaces the keywords rather than adding to them, which
        ' OptionsChangeWhichStatementsMatch depends on.
        TypeKeywords(objForm, keywords)
    End Sub

    ''' <summary>Fills in the window and runs the search; Yes to the confirmation.</summary>
    Private Shared Function Search(ByVal objForm As frmVBSearchKeywords3, ByVal strRoot As String, ParamArray keywords As String()) As SearchResult
        FillIn(objForm, strRoot, keywords)
        ' The single Yes answers only the confirmation dialog; tests that expect a second dialog
        ' (no hit, cancel) call SearchResult.Run themselves with a second answer.
        Return SearchResult.Run(objForm, DialogResult.Yes)
    End Function

    <Fact>
    Public Sub VbModeListsHitsWithLineAndProcedureAndCountsEveryFile()
        Dim strRoot As String = NewFolder()
        Dim strApp As String = Path.Combine(strRoot, "App")
        WriteSource(Path.Combine(strApp, "Module1.vb"),
                    "Module Module1",
                    "    Private Sub Main()",
                    "        Dim strName As String = _",
                    "            ""abc""",
                    "        ' Dim in a comment",
                    "    End Sub",
                    "    Public Function Calc(ByVal x As Integer) As Integer",
                    "        Dim y = x",
                    "        Return y",
                    "    End Function",
                    "End Module")
        ' Empty.vb has no hit but must still get a count row, with 0.
        WriteSource(Path.Combine(strApp, "Empty.vb"), "Module Empty", "End Module")
        For Each strSkipped As String In {"Form1.Designer.vb", "AssemblyInfo.vb", "bin/A.vb", "obj/A.vb", "My Project/A.vb", "x86/A.vb", "x64/A.vb", "Resources/A.vb", "Old/A.vb"}
            WriteSource(Path.Combine(strApp, strSkipped), "Dim skipped")
        Next
        SetSavedSystems()
        RunOnUi(Sub()
                    Dim objForm As frmVBSearchKeywords3 = OpenForm()
                    DropOn(objForm.CCN_DGV_PATHNAME, Path.Combine(strApp, "Old"))
                    Dim objResult As SearchResult = Search(objForm, strRoot, "Dim")
                    Assert.Equal({"フォルダ名", "ファイル名", "行", "プロシージャ名", "内容"}, objResult.Sheets(HitSheet)(0))
                    Assert.Equal({{"App", "Module1.vb", "3", "Main", "Dim strName As String = ""abc"" "},
                                  {"App", "Module1.vb", "8", "Calc", "Dim y = x "}}.Cast(Of String)().ToArray(),
                                 objResult.Rows(HitSheet).SelectMany(Function(r) r).ToArray())
                    ' Rows are sorted before comparing, so the order of the folder walk is not
                    ' part of the check; Module1.vb counts its 2 hits.
                    Assert.Equal({"App" & vbTab & "Empty.vb" & vbTab & "0", "App" & vbTab & "Module1.vb" & vbTab & "2"},
                                 objResult.Rows(CountSheet).Select(Function(r) String.Join(vbTab, r)).OrderBy(Function(r) r).ToArray())
                    ' The window is ready again for the next search.
                    Assert.True(objForm.Panel1.Enabled)
                    Assert.True(objForm.OPT_VB.Checked)
                End Sub)
    End Sub

    <Fact>
    Public Sub SolutionModeSearchesSolutionProjectAndDesignerFiles()
        Dim strRoot As String = NewFolder()
        ' The solution file points at App\App.vbproj, from which the search reaches the project
        ' and its files.
        WriteSource(Path.Combine(strRoot, "App.sln"), "Project(""{F184B08F}"") = ""App"", ""App\App.vbproj""")
        WriteSource(Path.Combine(strRoot, "App", "App.vbproj"), "<Compile Include=""Form1.vb"" />")
        WriteSource(Path.Combine(strRoot, "App", "Form1.Designer.vb"), "Partial Class Form1", "    Friend WithEvents Form1Button As Button", "End Class")
        WriteSource(Path.Combine(strRoot, "App", "Form1.vb"), "Public Class Form1", "End Class")
        SetSavedSystems()
        RunOnUi(Sub()
                    Dim objForm As frmVBSearchKeywords3 = OpenForm()
                    objForm.OPT_SIN.Checked = True
                    ' OR of two keywords. App.sln contains "App.vbproj", and App.vbproj contains
                    ' "Form1". Form1.Designer.vb has two lines with "Form1" (the class line and
                    ' Form1Button), hence its two rows. Form1.vb also contains "Form1" but appears
                    ' in neither sheet, so this mode does not count it.
                    Dim objResult As SearchResult = Search(objForm, strRoot, "Form1", "App.vbproj")
                    Assert.Equal({"App.sln", "App.vbproj", "Form1.Designer.vb", "Form1.Designer.vb"},
                                 objResult.Rows(HitSheet).Select(Function(r) r(1)).OrderBy(Function(n) n).ToArray())
                    Assert.Equal({"App.sln", "App.vbproj", "Form1.Designer.vb"}, objResult.Rows(CountSheet).Select(Function(r) r(1)).OrderBy(Function(n) n).ToArray())
                End Sub)
    End Sub

    <Fact>
    Public Sub OptionsChangeWhichStatementsMatch()
        Dim strRoot As String = NewFolder()
        WriteSource(Path.Combine(strRoot, "Opt.vb"),
                    "Public Class C",
                    "    Private Sub Run()",
                    "        ' Dim note",
                    "        Dim a = ""ABC""",
                    "        Dim b = ""abc""",
                    "        Call Foo(a, b)",
                    "    End Sub",
                    "End Class")
        SetSavedSystems()
        RunOnUi(Sub()
                    Dim objForm As frmVBSearchKeywords3 = OpenForm()
                    ' Column 4 is the statement text; Trim drops the trailing space that each
                    ' printed statement carries.
                    Dim getTexts As Func(Of SearchResult, String()) = Function(r) r.Rows(HitSheet).Select(Function(row) row(4).Trim()).ToArray()
                    ' Comment lines count when they are not ignored; the apostrophe is doubled for the cell.
                    objForm.CHK_OMIT_COMMENTS.Checked = False
                    ' With comments counted, the comment line is listed too, its apostrophe
                    ' doubled to "''".
                    Assert.Equal({"'' Dim note", "Dim a = ""ABC""", "Dim b = ""abc"""}, getTexts(Search(objForm, strRoot, "Dim")))
                    objForm.CHK_OMIT_COMMENTS.Checked = True
                    ' Case.
                    Assert.Equal({"Dim a = ""ABC""", "Dim b = ""abc"""}, getTexts(Search(objForm, strRoot, "abc")))
                    objForm.CHK_CASE.Checked = True
                    Assert.Equal({"Dim b = ""abc"""}, getTexts(Search(objForm, strRoot, "abc")))
                    ' Regular expression, with and without case.
                    objForm.CHK_REGEX.Checked = True
                    ' The anchored "^Dim" still hits an indented line, so the leading spaces are
                    ' not in the text the pattern is tried on; with case on, [A-Z]+ rules out
                    ' "abc".
                    Assert.Equal({"Dim a = ""ABC"""}, getTexts(Search(objForm, strRoot, "^Dim a = ""[A-Z]+""")))
                    objForm.CHK_CASE.Checked = False
                    ' With case off, [A-Z]+ also matches "abc", so both lines hit.
                    Assert.Equal({"Dim a = ""ABC""", "Dim b = ""abc"""}, getTexts(Search(objForm, strRoot, """[A-Z]+""")))
                    ' The lower-case "foo" finds "Foo(" only because case is ignored.
                    Assert.Equal({"Call Foo(a, b)"}, getTexts(Search(objForm, strRoot, "\bfoo\(")))
                    objForm.CHK_REGEX.Checked = False
                    ' AND against OR.
                    Assert.Equal({"Dim a = ""ABC""", "Call Foo(a, b)"}, getTexts(Search(objForm, strRoot, "a =", "Foo")))
                    objForm.OPT_AND.Checked = True
                    ' AND: only a statement holding both keywords is listed.
                    Assert.Equal({"Call Foo(a, b)"}, getTexts(Search(objForm, strRoot, "Call", "Foo")))
                    ' Preceding and following lines.
                    objForm.CHK_PREV_NEXT.Checked = True
                    ' The cell holds the previous, hit and next statements, each with its trailing
                    ' space, joined by a literal backslash-n rather than a line break.
                    Assert.Equal({"Dim b = ""abc"" \nCall Foo(a, b) \nEnd Sub"}, getTexts(Search(objForm, strRoot, "Foo")))
                End Sub)
    End Sub

    <Fact>
    Public Sub NoHitSaysSoAndLeavesTheWindowAsBefore()
        Dim strRoot As String = NewFolder()
        WriteSource(Path.Combine(strRoot, "Module1.vb"), "Module Module1", "End Module")
        SetSavedSystems()
        RunOnUi(Sub()
                    Dim objForm As frmVBSearchKeywords3 = OpenForm()
                    FillIn(objForm, strRoot, "NotThere")
                    ' Yes answers the confirmation and OK closes the no-hit message, so
                    ' Messages(0) is the confirmation and Messages(1) the no-hit text.
                    Dim objResult As SearchResult = SearchResult.Run(objForm, DialogResult.Yes, DialogResult.OK)
                    Assert.Equal("対象となるキーワードは１件もありません。", objResult.Messages(1))
                    ' Nothing was printed, so not even a header row exists.
                    Assert.Empty(objResult.Sheets)
                    Assert.True(objForm.Panel1.Enabled)
                    Assert.True(objForm.ControlBox)
                    ' The title typed by FillIn is not added to the list when nothing was found.
                    Assert.Empty(objForm.CBO_SYSTEM_TITLE.Items)
                    ' Esc closes the window again, as before the run.
                    Application.RaiseIdle(EventArgs.Empty)
                    PressKey(objForm, Keys.Escape)
                    Pump()
                    Assert.False(objForm.Visible)
                End Sub)
    End Sub

    <Fact>
    Public Sub EscDuringARunAsksAndYesStopsTheWalk()
        Dim strRoot As String = NewFolder()
        ' 150 folders make the walk last long enough for the timer to press Esc while it runs.
        For intCnt As Integer = 1 To 150
            WriteSource(Path.Combine(strRoot, "F" & intCnt.ToString("000"), "M.vb"), "Module M", "    Dim x As Integer", "End Module")
        Next
        SetSavedSystems()
        RunOnUi(Sub()
                    Dim objForm As frmVBSearchKeywords3 = OpenForm()
                    Dim blnPressed As Boolean = False
                    ' A Windows Forms timer ticks on this UI thread, so it fires while the run
                    ' pumps messages and its dialogs are open.
                    Dim objKeyTimer As New Timer With {.Interval = 10}
                    AddHandler objKeyTimer.Tick, Sub()
                                                     ' g_swExcelDuringProc is taken as the sign that a
                                                     ' run is under way; blnPressed limits the test to a
                                                     ' single Esc.
                                                     If modAboutExcel1.g_swExcelDuringProc AndAlso Not blnPressed Then
                                                         blnPressed = True
                                                         PressKey(objForm, Keys.Escape)
                                                     End If
                                                 End Sub
                    objKeyTimer.Start()
                    FillIn(objForm, strRoot, "Dim")
                    ' The first Yes answers the start confirmation and the second answers the
                    ' cancel question.
                    Dim objResult As SearchResult = SearchResult.Run(objForm, DialogResult.Yes, DialogResult.Yes)
                    objKeyTimer.Stop()
                    Assert.True(blnPressed)
                    Assert.Contains("現在の処理をキャンセルしますか？", objResult.Messages(1))
                    ' Rows would throw if the count sheet had not been printed, so a stopped run
                    ' still prints it, with fewer rows than the 150 folders.
                    Assert.InRange(objResult.Rows(CountSheet).Count, 0, 149)
                End Sub)
    End Sub

    <Fact>
    Public Sub SourcesInShiftJisUtf8AndUtf16AreAllRead()
        Dim strRoot As String = NewFolder()
        Dim tblLines() As String = {"Module M", "    Dim strMsg As String = ""処理中""", "End Module"}
        ' Code page 932 is Shift_JIS, written without a byte order mark. UTF8Encoding(False)
        ' writes none either, while Encoding.Unicode (UTF-16 little-endian) writes one, so
        ' detection cannot rest on a mark alone.
        For Each objEncoding As System.Text.Encoding In {System.Text.Encoding.GetEncoding(932), New System.Text.UTF8Encoding(False), System.Text.Encoding.Unicode}
            File.WriteAllText(Path.Combine(strRoot, objEncoding.WebName & ".vb"), String.Join(vbCrLf, tblLines), objEncoding)
        Next
        SetSavedSystems()
        RunOnUi(Sub()
                    Dim objForm As frmVBSearchKeywords3 = OpenForm()
                    Dim objResult As SearchResult = Search(objForm, strRoot, "処理中")
                    Assert.Equal({"shift_jis.vb", "utf-16.vb", "utf-8.vb"}, objResult.Rows(HitSheet).Select(Function(r) r(1)).OrderBy(Function(n) n).ToArray())
                End Sub)
    End Sub

End Class
