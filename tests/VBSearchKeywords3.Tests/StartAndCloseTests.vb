Imports System.Drawing
Imports VBSearchKeywords3

''' <summary>Start, close, second start and the error dialog at an unhandled error.</summary>
Public Class StartAndCloseTests

    <Fact>
    Public Sub StartListsSavedSystemsWithTheFirstSelected()
        Dim strRoot1 As String = NewFolder(), strRoot2 As String = NewFolder()
        Dim strOmit As String = Path.Combine(strRoot1, "old")
        Directory.CreateDirectory(strOmit)
        ' Each saved row is title TAB root TAB excluded folders. The second row has no excluded
        ' folder.
        SetSavedSystems("販売管理" & vbTab & strRoot1 & vbTab & strOmit, "会計" & vbTab & strRoot2)
        RunOnUi(Sub()
                    Dim objForm As frmVBSearchKeywords3 = OpenForm()
                    Assert.Equal({"販売管理", "会計"}, objForm.CBO_SYSTEM_TITLE.Items.Cast(Of String)().ToArray())
                    ' Selecting the first title fills both the root folder and the excluded-folder
                    ' grid from its row.
                    Assert.Equal(0, objForm.CBO_SYSTEM_TITLE.SelectedIndex)
                    Assert.Equal(strRoot1, objForm.CCN_TXT_PATHNAME.PathName)
                    Assert.Equal({strOmit}, objForm.CCN_DGV_PATHNAME.PathName)
                    ' The status bar text ends with the assembly version in "(Ver…)".
                    Assert.EndsWith("(Ver" & Global.VBSearchKeywords3.My.Application.Info.Version.ToString() & ")", objForm.STS_STATUS.Text)
                    ' The menus for keywords and title deletion are hidden at start.
                    Assert.False(objForm.MNU_CLEAR_KEYWORD.Visible)
                    Assert.False(objForm.MNU_DELETE_TITLE.Visible)
                    Assert.True(objForm.MNU_CLEAR_OMITPATH.Visible)
                End Sub)
    End Sub

    <Fact>
    Public Sub StartMovesAWindowSavedOffEveryScreenBackOntoOne()
        SetSavedSystems()
        ' A location far outside every screen is saved before the form opens. The form's whole
        ' bounds must then fit in the primary screen's working area, and the bounds are printed if
        ' they do not.
        Global.VBSearchKeywords3.My.Settings.FormLocation = New Point(9000, -9000)
        RunOnUi(Sub()
                    Dim objForm As frmVBSearchKeywords3 = OpenForm()
                    Assert.True(Screen.PrimaryScreen.WorkingArea.Contains(objForm.Bounds), objForm.Bounds.ToString())
                End Sub)
    End Sub

    <Fact>
    Public Sub CloseAfterARunSavesPositionTitlesAndOptionsForTheNextStart()
        Dim strRoot As String = NewFolder()
        Dim strOmit As String = Path.Combine(strRoot, "old")
        WriteSource(Path.Combine(strRoot, "App", "Module1.vb"), "Public Module Module1", "    Dim g_intCount As Integer", "End Module")
        Directory.CreateDirectory(strOmit)
        ' The one saved title has an empty new folder as its root; the run below uses a different
        ' title.
        SetSavedSystems("会計" & vbTab & NewFolder())
        RunOnUi(Sub()
                    Dim objForm As frmVBSearchKeywords3 = OpenForm()
                    objForm.CBO_SYSTEM_TITLE.Text = "販売管理"
                    DropOn(objForm.CCN_TXT_PATHNAME, strRoot)
                    objForm.CCN_DGV_PATHNAME.PathName = {strOmit}
                    TypeKeywords(objForm, "g_intCount")
                    objForm.CHK_CASE.Checked = True
                    objForm.CHK_OMIT_COMMENTS.Checked = False
                    Dim objResult As SearchResult = SearchResult.Run(objForm, DialogResult.Yes)
                    ' The single hit is the g_intCount declaration; the search is case-sensitive
                    ' and comments are counted.
                    Assert.Single(objResult.Rows("特定キーワード使用一覧"))
                    ' The title just run comes first in the list, with its folders.
                    Assert.Equal({"販売管理", "会計"}, objForm.CBO_SYSTEM_TITLE.Items.Cast(Of String)().ToArray())
                    Assert.Equal(strRoot, objForm.CCN_TXT_PATHNAME.PathName)
                    ' The form is moved to a known point so that the saved location can be checked
                    ' after closing.
                    objForm.Location = New Point(120, 90)
                    ' Esc closes the window after a run.
                    Application.RaiseIdle(EventArgs.Empty)
                    PressKey(objForm, Keys.Escape)
                    Pump()
                    Assert.False(objForm.Visible)
                End Sub)
        ' Save and then Reload read the settings back from storage, which shows that the close
        ' wrote them, not only kept them in memory.
        With Global.VBSearchKeywords3.My.Settings
            .Save()
            .Reload()
            Assert.Equal(New Point(120, 90), .FormLocation)
            ' StartsWith is used because the second row's root is a random NewFolder path; rows
            ' are joined by CR LF in title TAB root TAB excluded order.
            Assert.StartsWith("販売管理" & vbTab & strRoot & vbTab & strOmit & vbCrLf & "会計" & vbTab, .SystemInfo)
            Assert.True(.UCase)
            Assert.False(.OmitComment)
        End With
        ' A fresh form reading the saved settings must restore the titles, excluded folders,
        ' options and location.
        RunOnUi(Sub()
                    Dim objForm As frmVBSearchKeywords3 = OpenForm()
                    Assert.Equal({"販売管理", "会計"}, objForm.CBO_SYSTEM_TITLE.Items.Cast(Of String)().ToArray())
                    Assert.Equal({strOmit}, objForm.CCN_DGV_PATHNAME.PathName)
                    Assert.True(objForm.CHK_CASE.Checked)
                    Assert.False(objForm.CHK_OMIT_COMMENTS.Checked)
                    Assert.Equal(New Point(120, 90), objForm.Location)
                End Sub)
    End Sub

    <Fact>
    Public Sub SecondStartRestoresTheMinimizedWindow()
        SetSavedSystems()
        RunOnUi(Sub()
                    Dim objForm As frmVBSearchKeywords3 = OpenForm()
                    objForm.WindowState = FormWindowState.Minimized
                    Pump()
                    Dim objApp As Object = Global.VBSearchKeywords3.My.Application
                    Dim objArgs As New ApplicationServices.StartupNextInstanceEventArgs(New ObjectModel.ReadOnlyCollection(Of String)(New String() {}), True)
                    ' OnStartupNextInstance is protected, so it is reached by reflection. The True
                    ' passed to the event arguments asks for the window to be brought to the
                    ' foreground, which must bring it back from Minimized.
                    objApp.GetType().GetMethod("OnStartupNextInstance", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(objApp, {objArgs})
                    Assert.Equal(FormWindowState.Normal, objForm.WindowState)
                End Sub)
    End Sub

    <Fact>
    Public Sub DialogShownWithAnIntervalClosesItselfWithTheDefaultAnswer()
        RunOnUi(Sub()
                    Dim objWatch As Stopwatch = Stopwatch.StartNew()
                    ' With no key pressed, the dialog closes after the 300 ms interval with the
                    ' default button; Button2 of YesNo is No.
                    Dim intResult As DialogResult = modPathFileControl.MessageBox2.DialogShowTm(Nothing, "自動で閉じます。", 300, "タイトル",
                                                                                                 MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button2)
                    Assert.Equal(DialogResult.No, intResult)
                    ' The lower bound of 290 ms allows for timer granularity, and 10 seconds only
                    ' guards against a hang.
                    Assert.InRange(objWatch.ElapsedMilliseconds, 290, 10000)
                End Sub)
    End Sub

    ''' <summary>Esc gives Cancel where there is one, else No or the single answer; Enter gives the default button.</summary>
    <Fact>
    Public Sub EscAndEnterInTheDialogAnswerAsMessageBoxDoes()
        RunOnUi(Sub()
                    Dim getAnswer As Func(Of MessageBoxButtons, MessageBoxDefaultButton, Keys, DialogResult) =
                        Function(intButtons, intDefault, intKey)
                            ' DialogShow blocks in a modal loop, so the key has to come from a
                            ' timer that ticks inside that loop. It polls until a dialog is
                            ' visible and stops before pressing, so each dialog gets only one key.
                            Dim objTimer As New Timer With {.Interval = 20}
                            AddHandler objTimer.Tick, Sub()
                                                          Dim objDialog As dlgMessageBox2R = Application.OpenForms.OfType(Of dlgMessageBox2R)().FirstOrDefault(Function(d) d.Visible)
                                                          If objDialog Is Nothing Then Return
                                                          objTimer.Stop()
                                                          PressKey(objDialog, intKey)
                                                      End Sub
                            objTimer.Start()
                            Return modPathFileControl.MessageBox2.DialogShow(Nothing, "質問", "タイトル", intButtons, MessageBoxIcon.Question, intDefault)
                        End Function
                    ' Esc gives Cancel with YesNoCancel, No with YesNo and OK with OK alone; Enter
                    ' gives the default button, here Button2, which is No.
                    Assert.Equal(DialogResult.Cancel, getAnswer(MessageBoxButtons.YesNoCancel, MessageBoxDefaultButton.Button1, Keys.Escape))
                    Assert.Equal(DialogResult.No, getAnswer(MessageBoxButtons.YesNo, MessageBoxDefaultButton.Button1, Keys.Escape))
                    Assert.Equal(DialogResult.OK, getAnswer(MessageBoxButtons.OK, MessageBoxDefaultButton.Button1, Keys.Escape))
                    Assert.Equal(DialogResult.No, getAnswer(MessageBoxButtons.YesNoCancel, MessageBoxDefaultButton.Button2, Keys.Enter))
                End Sub)
    End Sub

    ''' <summary>The program started as a person starts it, under this X display, with saved settings that break Form_Load.</summary>
    <Fact>
    Public Sub UnhandledErrorIsLoggedShownAndEndsTheProgram()
        Dim strHome As String = NewFolder()
        ' The program runs under mono as a separate process, so its unhandled-error path, its log
        ' and its exit can be observed from outside.
        Dim objStart As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "VBSearchKeywords3.exe") & """") With {.UseShellExecute = False}
        ' Both XDG folders point inside strHome, which is where the test then looks for
        ' user.config and the log file.
        objStart.EnvironmentVariables("XDG_DATA_HOME") = Path.Combine(strHome, "data")
        objStart.EnvironmentVariables("XDG_CONFIG_HOME") = Path.Combine(strHome, "config")
        ' The first start saves the settings file; a title row without its root folder then breaks the next start.
        Using objFirst As Process = Process.Start(objStart)
            Dim strConfig As String = WaitFor(Function() Directory.GetFiles(strHome, "user.config", SearchOption.AllDirectories).FirstOrDefault())
            Threading.Thread.Sleep(500)
            objFirst.Kill()
            objFirst.WaitForExit()
            ' SystemInfo is replaced by one row with no TAB, a title without its root folder.
            File.WriteAllText(strConfig, System.Text.RegularExpressions.Regex.Replace(File.ReadAllText(strConfig),
                              "(<setting name=""SystemInfo"" serializeAs=""String"">\s*<value>)[^<]*", "$1broken"))
        End Using
        Using objSecond As Process = Process.Start(objStart)
            ' The wait is for a log that holds the index error from that row; the shutdown line
            ' must be in the same log.
            Dim strLog As String = WaitFor(Function() Directory.GetFiles(strHome, "*.log", SearchOption.AllDirectories).FirstOrDefault(Function(f) File.ReadAllText(f).Contains("Index was outside")))
            Assert.Contains("Application Shut Down At", File.ReadAllText(strLog))
            ' The window is found by its exact name through xdotool; the process must still be
            ' running while the window is open.
            Dim strWindow As String = WaitFor(Function() XDo("search --name ""VB.NET"" getwindowname %@").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).FirstOrDefault(Function(n) n = "VB.NETキーワード使用一覧作成"))
            Assert.False(objSecond.HasExited)
            ' OK in the error dialog ends the program.
            For Each strId As String In XDo("search --name ""VB.NET""").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
                If XDo("getwindowname " & strId).Trim() = strWindow Then
                    ' getwindowgeometry --shell prints KEY=VALUE lines whose values are integers,
                    ' so each becomes a dictionary entry.
                    Dim tblGeometry As Dictionary(Of String, Integer) = XDo("getwindowgeometry --shell " & strId).Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).
                        ToDictionary(Function(l) l.Split("="c)(0), Function(l) CInt(l.Split("="c)(1)))
                    ' The click goes 45 px left of the right edge and 22 px above the bottom edge.
                    ' For X=100, WIDTH=400, Y=50, HEIGHT=200 that gives 455, 228, where the OK
                    ' button is expected.
                    XDo("mousemove " & (tblGeometry("X") + tblGeometry("WIDTH") - 45) & " " & (tblGeometry("Y") + tblGeometry("HEIGHT") - 22) & " click 1")
                End If
            Next
            ' Only the exit after OK ends the test successfully; a program still running after 15
            ' seconds fails it.
            Assert.True(objSecond.WaitForExit(15000))
        End Using
    End Sub

    Private Shared Function XDo(ByVal strArgs As String) As String
        ' Standard output is read to the end before WaitForExit, so a full pipe cannot stall
        ' xdotool.
        Using objXdo As Process = Process.Start(New ProcessStartInfo("xdotool", strArgs) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim strOut As String = objXdo.StandardOutput.ReadToEnd()
            objXdo.WaitForExit()
            Return strOut
        End Using
    End Function

    ''' <summary>
    ''' WaitFor polls every 200 ms for up to 30 seconds and treats Nothing as not ready yet, which
    ''' is what FirstOrDefault returns on strings when no match exists; on timeout it throws
    ''' TimeoutException.
    ''' </summary>
    Private Shared Function WaitFor(Of T)(ByVal getValue As Func(Of T)) As T
        Dim objWatch As Stopwatch = Stopwatch.StartNew()
        Do
            Dim objValue As T = getValue()
            If objValue IsNot Nothing Then Return objValue
            Threading.Thread.Sleep(200)
        Loop While objWatch.ElapsedMilliseconds < 30000
        Throw New TimeoutException()
    End Function

End Class
