Imports VBSearchKeywords3

''' <summary>Root folder, excluded folders and the saved titles that fill them.</summary>
Public Class FolderTests

    <Fact>
    Public Sub RootFolderIsSetByButtonDropAndDoubleClick()
        ' One separate folder for each way of setting the root, so each assertion can pass only if
        ' that step changed the value.
        Dim strA As String = NewFolder(), strB As String = NewFolder(), strC As String = NewFolder()
        ' Called with no entries, so no saved title fills the root or the excluded list before the
        ' steps below.
        SetSavedSystems()
        RunOnUi(Sub()
                    Dim objForm As frmVBSearchKeywords3 = OpenForm()
                    ' The folder dialog's answer is set up before the click that opens it, and the
                    ' same order is used before the double-click further down.
                    ChooseFolderWhenAsked(strA)
                    ClickOn(objForm.BTN_PATHNAME)
                    Assert.Equal(strA, objForm.CCN_TXT_PATHNAME.PathName)
                    DropOn(objForm.CCN_TXT_PATHNAME, strB)
                    Assert.Equal(strB, objForm.CCN_TXT_PATHNAME.PathName)
                    ' A drop must update the visible Text as well as PathName.
                    Assert.Equal(strB, objForm.CCN_TXT_PATHNAME.Text)
                    ChooseFolderWhenAsked(strC)
                    DoubleClickOn(objForm.CCN_TXT_PATHNAME)
                    Assert.Equal(strC, objForm.CCN_TXT_PATHNAME.PathName)
                End Sub)
    End Sub

    <Fact>
    Public Sub ExcludedFoldersAreAddedReplacedOrKeptAsAnswered()
        Dim strRoot As String = NewFolder()
        ' Five subfolders, f1 to f5, of one root; FullName gives the absolute paths the grid is
        ' compared against.
        Dim tblFolder() As String = Enumerable.Range(1, 5).Select(Function(i) Directory.CreateDirectory(Path.Combine(strRoot, "f" & i)).FullName).ToArray()
        SetSavedSystems()
        RunOnUi(Sub()
                    Dim objForm As frmVBSearchKeywords3 = OpenForm()
                    Dim objGrid As DGV_PATHNAME = objForm.CCN_DGV_PATHNAME
                    ' An empty list takes the folder without asking.
                    ChooseFolderWhenAsked(tblFolder(0))
                    ClickOn(objForm.BTN_PATHNAME2)
                    ' PathName is compared as an ordered sequence, here and below.
                    Assert.Equal({tblFolder(0)}, objGrid.PathName)
                    ' Several folders dropped at once, added after Yes.
                    Dim lstAsked As List(Of String) = AnswerDialogs(DialogResult.Yes)
                    ' The folders are dropped as f3 and then f2, yet the list is expected as f1,
                    ' f2, f3, so the grid keeps its paths sorted; one question covers the whole
                    ' drop.
                    DropOn(objGrid, tblFolder(2), tblFolder(1))
                    Assert.Equal(1, lstAsked.Count)
                    Assert.Equal({tblFolder(0), tblFolder(1), tblFolder(2)}, objGrid.PathName)
                    ' The cell value itself, not only PathName, must hold the full path of this
                    ' short folder.
                    Assert.Equal(tblFolder(2), objGrid.Rows(2).Cells(0).Value)
                    ' No replaces the list.
                    AnswerDialogs(DialogResult.No)
                    ChooseFolderWhenAsked(tblFolder(3))
                    ' Double-clicking the grid asks for a folder as the button does; with the
                    ' answer No, the three earlier entries give way to f4 alone.
                    DoubleClickOn(objGrid)
                    Assert.Equal({tblFolder(3)}, objGrid.PathName)
                    ' Cancel leaves it.
                    AnswerDialogs(DialogResult.Cancel)
                    DropOn(objGrid, tblFolder(4))
                    Assert.Equal({tblFolder(3)}, objGrid.PathName)
                    ' The row count confirms that the rejected f5 left no extra row behind.
                    Assert.Equal(1, objGrid.Rows.Count)
                End Sub)
    End Sub

    <Fact>
    Public Sub PickingAnotherSavedTitleFillsItsFolders()
        Dim strRoot1 As String = NewFolder(), strRoot2 As String = NewFolder()
        Dim strOmit1 As String = Directory.CreateDirectory(Path.Combine(strRoot1, "a")).FullName
        Dim strOmit2 As String = Directory.CreateDirectory(Path.Combine(strRoot2, "b")).FullName
        Dim strOmit3 As String = Directory.CreateDirectory(Path.Combine(strRoot2, "c")).FullName
        ' Each saved system is one tab-separated entry: the title, the root, then any excluded
        ' folders, so the second title carries two.
        SetSavedSystems("一" & vbTab & strRoot1 & vbTab & strOmit1, "二" & vbTab & strRoot2 & vbTab & strOmit2 & vbTab & strOmit3)
        RunOnUi(Sub()
                    Dim objForm As frmVBSearchKeywords3 = OpenForm()
                    ' Changing the selected index, not typing text, is what must refill both the
                    ' root and the excluded list.
                    objForm.CBO_SYSTEM_TITLE.SelectedIndex = 1
                    Pump()
                    Assert.Equal(strRoot2, objForm.CCN_TXT_PATHNAME.PathName)
                    Assert.Equal({strOmit2, strOmit3}, objForm.CCN_DGV_PATHNAME.PathName)
                    ' Switching back checks that the first title's single folder replaces the
                    ' second title's two rather than joining them.
                    objForm.CBO_SYSTEM_TITLE.SelectedIndex = 0
                    Pump()
                    Assert.Equal(strRoot1, objForm.CCN_TXT_PATHNAME.PathName)
                    Assert.Equal({strOmit1}, objForm.CCN_DGV_PATHNAME.PathName)
                End Sub)
    End Sub

    <Fact>
    Public Sub ClearExcludedMenuClearsOnlyAfterYes()
        Dim strRoot As String = NewFolder()
        Dim strOmit As String = Directory.CreateDirectory(Path.Combine(strRoot, "a")).FullName
        SetSavedSystems("一" & vbTab & strRoot & vbTab & strOmit)
        RunOnUi(Sub()
                    Dim objForm As frmVBSearchKeywords3 = OpenForm()
                    Dim lstAsked As List(Of String) = AnswerDialogs(DialogResult.No)
                    ' Single() also requires that exactly one dialog was shown before the No
                    ' answer kept the list.
                    ClickOn(objForm.MNU_CLEAR_OMITPATH)
                    Assert.Contains("「検索を除外するフォルダ」を消去します。", lstAsked.Single())
                    Assert.Equal({strOmit}, objForm.CCN_DGV_PATHNAME.PathName)
                    AnswerDialogs(DialogResult.Yes)
                    ClickOn(objForm.MNU_CLEAR_OMITPATH)
                    Assert.Empty(objForm.CCN_DGV_PATHNAME.PathName)
                    ' Both the paths and the rows are checked, so no stale row may remain after
                    ' Yes.
                    Assert.Equal(0, objForm.CCN_DGV_PATHNAME.Rows.Count)
                End Sub)
    End Sub

    ''' <summary>A long path is shortened with a visible elision to fit the grid, and the tooltip holds it whole.</summary>
    <Fact>
    Public Sub LongExcludedFolderIsShortenedToFitWithTheWholePathAsTooltip()
        Dim strRoot As String = NewFolder()
        ' Eight nested levels of the same full-width name make a path far wider than the grid
        ' column.
        Dim strLong As String = Directory.CreateDirectory(Path.Combine(strRoot, String.Join(Path.DirectorySeparatorChar, Enumerable.Repeat("長いフォルダ名のフォルダ", 8)))).FullName
        SetSavedSystems("一" & vbTab & strRoot & vbTab & strLong)
        RunOnUi(Sub()
                    Dim objForm As frmVBSearchKeywords3 = OpenForm()
                    Dim objCell As DataGridViewCell = objForm.CCN_DGV_PATHNAME.Rows(0).Cells(0)
                    Dim strShown As String = objCell.Value
                    ' The shown text has the form FP_GetDispPathName returns: a head or bare
                    ' ellipsis, then as much of the tail as fits, so the last folder name stays
                    ' whole at the end.
                    Assert.Contains("...", strShown)
                    Assert.EndsWith("長いフォルダ名のフォルダ", strShown)
                    Assert.True(strShown.Length < strLong.Length)
                    ' The tooltip keeps the full path, so nothing is lost by shortening the cell
                    ' text.
                    Assert.Equal(strLong, objCell.ToolTipText)
                    ' The text is measured with the cell's rendering font and must fit the whole
                    ' column width; strShown is the message shown on failure.
                    Assert.True(TextRenderer.MeasureText(strShown, objCell.InheritedStyle.Font).Width <= objForm.CCN_DGV_PATHNAME.Columns(0).Width, strShown)
                End Sub)
    End Sub

End Class
