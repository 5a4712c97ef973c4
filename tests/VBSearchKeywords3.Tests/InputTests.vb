Imports VBSearchKeywords3

''' <summary>Keywords, the check before a run, its confirmation and the guide menu.</summary>
Public Class InputTests

    <Fact>
    Public Sub PasteMenuPutsOneKeywordPerLine()
        SetSavedSystems()
        RunOnUi(Sub()
                    Dim objForm As frmVBSearchKeywords3 = OpenForm()
                    ' The clipboard holds an empty line in the middle and a trailing line break,
                    ' so splitting on line breaks gives four pieces.
                    Clipboard.SetText("Dim" & vbCrLf & vbCrLf & "Private Sub" & vbCrLf)
                    ClickOn(objForm.CMS_PASTE)
                    ' Leaving the grid ends any edit, as the click on 処理開始 does.
                    objForm.DGV_KEYWORDS.CurrentCell = Nothing
                    ' Only the two non-empty lines become keywords.
                    Assert.Equal({"Dim", "Private Sub"}, Keywords(objForm))
                End Sub)
    End Sub

    <Fact>
    Public Sub DropOfOneTextFileLoadsItsLinesAndOtherDropsAreIgnored()
        Dim strFolder As String = NewFolder()
        ' The upper-case .TXT extension must still be accepted, so the extension test ignores
        ' letter case.
        Dim strText As String = Path.Combine(strFolder, "keywords.TXT")
        File.WriteAllText(strText, "Dim" & vbCrLf & "Sub Main" & vbCrLf)
        Dim strOther As String = Path.Combine(strFolder, "keywords.csv")
        File.WriteAllText(strOther, "Other" & vbCrLf)
        SetSavedSystems()
        RunOnUi(Sub()
                    Dim objForm As frmVBSearchKeywords3 = OpenForm()
                    DropOn(objForm.DGV_KEYWORDS, strText)
                    Assert.Equal({"Dim", "Sub Main"}, Keywords(objForm))
                    ' A .csv file alone, and two files dropped together, must both be ignored,
                    ' leaving the keywords from the text file unchanged.
                    DropOn(objForm.DGV_KEYWORDS, strOther)
                    DropOn(objForm.DGV_KEYWORDS, strText, strOther)
                    Assert.Equal({"Dim", "Sub Main"}, Keywords(objForm))
                End Sub)
    End Sub

    <Fact>
    Public Sub CheckListsEveryProblemInOneDialogAndRunsNothing()
        Dim strRoot As String = NewFolder(), strOutside As String = NewFolder()
        SetSavedSystems()
        RunOnUi(Sub()
                    Dim objForm As frmVBSearchKeywords3 = OpenForm()
                    Dim strStatus As String = objForm.STS_STATUS.Text
                    ' No title, no root folder, no keyword.
                    Dim objResult As SearchResult = SearchResult.Run(objForm, DialogResult.OK)
                    Assert.Equal({"「システムタイトル」が入力されていません。", "「ルートフォルダ」が指定されていません。", "「検索キーワード」が指定されていません。"},
                                 objResult.Messages.Single().Split({vbCrLf}, StringSplitOptions.None))
                    ' A root that is gone, the same keyword twice (also in other letter case when case is ignored).
                    objForm.CBO_SYSTEM_TITLE.Text = "販売管理"
                    ' This is a path under the root that was never created.
                    objForm.CCN_TXT_PATHNAME.PathName = Path.Combine(strRoot, "gone")
                    TypeKeywords(objForm, "Dim", "DIM")
                    objResult = SearchResult.Run(objForm, DialogResult.OK)
                    ' The missing path follows its message as a line of its own.
                    Assert.Equal({"「ルートフォルダ」が見つかりません。", Path.Combine(strRoot, "gone"), "「検索キーワード」が重複しています。"},
                                 objResult.Messages.Single().Split({vbCrLf}, StringSplitOptions.None))
                    ' An excluded folder outside the root.
                    objForm.CCN_TXT_PATHNAME.PathName = strRoot
                    TypeKeywords(objForm, "Dim")
                    ' With the excluded list still empty, this drop adds the folder without a
                    ' question.
                    DropOn(objForm.CCN_DGV_PATHNAME, strOutside)
                    objResult = SearchResult.Run(objForm, DialogResult.OK)
                    Assert.Equal("除外フォルダ「" & strOutside & "」がルートフォルダ配下ではありません。", objResult.Messages.Single())
                    ' A failed check produces nothing: no sheet is written, the status text stays
                    ' the same and the title is not added to the saved list.
                    Assert.Empty(objResult.Sheets)
                    Assert.Equal(strStatus, objForm.STS_STATUS.Text)
                    Assert.Empty(objForm.CBO_SYSTEM_TITLE.Items)
                End Sub)
    End Sub

    <Fact>
    Public Sub NoToTheConfirmationLeavesEverythingAsItWas()
        Dim strRoot As String = NewFolder()
        ' A small source file under the root lets every check pass, so only the confirmation
        ' answer decides what happens.
        WriteSource(Path.Combine(strRoot, "Module1.vb"), "Module Module1", "    Dim x As Integer", "End Module")
        SetSavedSystems()
        RunOnUi(Sub()
                    Dim objForm As frmVBSearchKeywords3 = OpenForm()
                    Dim strStatus As String = objForm.STS_STATUS.Text
                    objForm.CBO_SYSTEM_TITLE.Text = "販売管理"
                    objForm.CCN_TXT_PATHNAME.PathName = strRoot
                    TypeKeywords(objForm, "Dim")
                    Dim objResult As SearchResult = SearchResult.Run(objForm, DialogResult.No)
                    ' Messages holds the confirmation alone, so no check message was shown before
                    ' it.
                    Assert.Equal({"指定の内容で処理を開始します。" & vbCrLf & "よろしいですね？" & vbCrLf & vbCrLf & "※処理中はExcelを操作しないで下さい。"}, objResult.Messages)
                    Assert.Empty(objResult.Sheets)
                    Assert.Empty(objForm.CBO_SYSTEM_TITLE.Items)
                    ' The input panel is still enabled after the No answer.
                    Assert.True(objForm.Panel1.Enabled)
                    Assert.Equal(strStatus, objForm.STS_STATUS.Text)
                End Sub)
    End Sub

    ''' <summary>The guide lies beside the program and the menu hands that file to the system to open.</summary>
    <Fact>
    Public Sub GuideMenuOpensTheGuideBesideTheProgram()
        ' The guide is looked up in the program's own folder, and its text must mention the menu
        ' that clears excluded folders.
        Dim strGuide As String = Path.Combine(Global.VBSearchKeywords3.My.Application.Info.DirectoryPath, "VB.NETキーワード使用一覧3.txt")
        Assert.Contains("除外フォルダ消去(D)", File.ReadAllText(strGuide))
        SetSavedSystems()
        RunOnUi(Sub()
                    Dim objForm As frmVBSearchKeywords3 = OpenForm()
                    ' Mono does not open documents here and answers "Access denied"; a missing guide would be "Cannot find the specified file".
                    Dim lstShown As List(Of String) = AnswerDialogs(DialogResult.OK)
                    ClickOn(objForm.MNU_GUIDE)
                    Pump()
                    ' Any shown message mentioning "find" fails the test, so the guide must exist;
                    ' other answers still pass.
                    Assert.DoesNotContain(lstShown, Function(m) m.Contains("find"))
                End Sub)
    End Sub

End Class
