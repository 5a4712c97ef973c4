Imports System.Reflection
Imports System.Threading
Imports VBSearchKeywords3

''' <summary>
''' Drives the real form as a user would: each test body runs on its own UI thread, message
''' dialogs are answered as they open, and drops and double-clicks go through the controls' own
''' event handlers.
''' </summary>
Friend Module UiHelper

    ''' <summary>Runs the body on a new STA thread, the way the program runs its form, and rethrows its failure.</summary>
    Friend Sub RunOnUi(ByVal body As Action)
        Dim objError As Exception = Nothing
        Dim objThread As New Thread(Sub()
                                        Try
                                            body()
                                        Catch ex As Exception
                                            objError = ex
                                        Finally
                                            For Each objForm As Form In Application.OpenForms.Cast(Of Form).ToList()
                                                objForm.Dispose()
                                            Next
                                        End Try
                                    End Sub)
        objThread.SetApartmentState(ApartmentState.STA)
        objThread.Start()
        objThread.Join()
        If objError IsNot Nothing Then Throw New Exception(objError.Message, objError)
    End Sub

    ''' <summary>Saved settings as a person left them: systems "title TAB root TAB excluded…" joined by CR LF.</summary>
    Friend Sub SetSavedSystems(ParamArray rows As String())
        With VBSearchKeywords3.My.MySettings.Default
            .SystemInfo = String.Join(vbCrLf, rows)
            .OmitComment = True
            .UCase = False
            .Regex = False
            .CellWordWrap = False
            .UpgradeRequired = False
        End With
    End Sub

    ''' <summary>Opens the main form and lets it load and show.</summary>
    Friend Function OpenForm() As frmVBSearchKeywords3
        Dim objForm As New frmVBSearchKeywords3
        objForm.Show()
        Pump()
        Return objForm
    End Function

    ''' <summary>Lets queued messages run, then the idle time that passes between two clicks of a person.</summary>
    Friend Sub Pump()
        For intCnt As Integer = 1 To 10
            Application.DoEvents()
            Thread.Sleep(5)
        Next
        Application.RaiseIdle(EventArgs.Empty)
    End Sub

    ''' <summary>Clicks a control after the idle time, as a person does.</summary>
    Friend Sub ClickOn(ByVal objItem As Object)
        Application.RaiseIdle(EventArgs.Empty)
        objItem.PerformClick()
        Pump()
    End Sub

    ''' <summary>Answers each message dialog that opens, in turn, with the next answer; the list gets the messages shown.</summary>
    Friend Function AnswerDialogs(ParamArray answers As DialogResult()) As List(Of String)
        Dim lstMessages As New List(Of String)
        Dim objTimer As New System.Windows.Forms.Timer With {.Interval = 20}
        AddHandler objTimer.Tick, Sub()
                                      Dim objDialog As dlgMessageBox2R = Application.OpenForms.OfType(Of dlgMessageBox2R).FirstOrDefault(Function(d) d.Visible)
                                      If objDialog Is Nothing OrElse lstMessages.Count >= answers.Length Then Return
                                      lstMessages.Add(objDialog.LBL_MESSAGE.Text)
                                      Dim objButton As Button = {objDialog.BTN_1, objDialog.BTN_2, objDialog.BTN_3}.First(Function(b) b.Visible AndAlso b.DialogResult = answers(lstMessages.Count - 1))
                                      objButton.PerformClick()
                                      If lstMessages.Count = answers.Length Then objTimer.Stop()
                                  End Sub
        objTimer.Start()
        Return lstMessages
    End Function

    ''' <summary>Picks a folder in the folder dialog when it opens and presses OK.</summary>
    Friend Sub ChooseFolderWhenAsked(ByVal strFolder As String)
        Dim objTimer As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler objTimer.Tick, Sub()
                                      Dim objDialogForm As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType().Name = "DialogForm" AndAlso f.Visible)
                                      If objDialogForm Is Nothing Then Return
                                      objTimer.Stop()
                                      Dim objDialog As Object = Field(objDialogForm, "owner")
                                      ' What a click on the folder in Mono's tree leaves in the dialog.
                                      GetType(FolderBrowserDialog).GetField("selectedPath", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(objDialog, strFolder)
                                      CType(Field(objDialog, "okButton"), Button).PerformClick()
                                  End Sub
        objTimer.Start()
    End Sub

    Private Function Field(ByVal objTarget As Object, ByVal strName As String) As Object
        Dim objType As Type = objTarget.GetType()
        While objType.GetField(strName, BindingFlags.Instance Or BindingFlags.NonPublic) Is Nothing
            objType = objType.BaseType
        End While
        Return objType.GetField(strName, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(objTarget)
    End Function

    ''' <summary>Drops files or folders from a file window onto a control.</summary>
    Friend Sub DropOn(ByVal objControl As Control, ParamArray paths As String())
        Dim objData As New DataObject(DataFormats.FileDrop, paths)
        Dim objArgs As New DragEventArgs(objData, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.None)
        Invoke(objControl, "OnDragEnter", objArgs)
        Invoke(objControl, "OnDragDrop", objArgs)
        Pump()
    End Sub

    Friend Sub DoubleClickOn(ByVal objControl As Control)
        Application.RaiseIdle(EventArgs.Empty)
        Invoke(objControl, "OnDoubleClick", EventArgs.Empty)
        Pump()
    End Sub

    ''' <summary>Sends a key to the form as the keyboard does (Esc presses the form's cancel button).</summary>
    Friend Sub PressKey(ByVal objForm As Form, ByVal intKey As Keys)
        Invoke(objForm, "ProcessDialogKey", intKey)
    End Sub

    Private Sub Invoke(ByVal objTarget As Object, ByVal strMethod As String, ByVal objArg As Object)
        Dim objMethod As MethodInfo = objTarget.GetType().GetMethods(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).
            First(Function(m) m.Name = strMethod AndAlso m.GetParameters().Length = 1)
        objMethod.Invoke(objTarget, {objArg})
    End Sub

    ''' <summary>Types keywords into the keyword grid, one a row.</summary>
    Friend Sub TypeKeywords(ByVal objForm As frmVBSearchKeywords3, ParamArray keywords As String())
        With objForm.DGV_KEYWORDS
            .Rows.Clear()
            For Each strKeyword As String In keywords
                .CurrentCell = .Rows(.NewRowIndex).Cells(0)
                .BeginEdit(True)
                .EditingControl.Text = strKeyword
                .NotifyCurrentCellDirty(True)
                .EndEdit()
            Next
            .CurrentCell = Nothing
        End With
    End Sub

    ''' <summary>The keywords that the grid holds, without its new row.</summary>
    Friend Function Keywords(ByVal objForm As frmVBSearchKeywords3) As String()
        Return objForm.DGV_KEYWORDS.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(0).Value)).ToArray()
    End Function

    ''' <summary>A new folder for one test.</summary>
    Friend Function NewFolder() As String
        Dim strPath As String = Path.Combine(Path.GetTempPath(), "vbsk3-" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Directory.CreateDirectory(strPath)
        Return strPath
    End Function

    ''' <summary>Writes a source file with Windows line ends, as Visual Studio saves it.</summary>
    Friend Sub WriteSource(ByVal strFile As String, ParamArray lines As String())
        Directory.CreateDirectory(Path.GetDirectoryName(strFile))
        File.WriteAllText(strFile, String.Join(vbCrLf, lines) & vbCrLf, New System.Text.UTF8Encoding(True))
    End Sub

End Module

''' <summary>What a search showed: the messages of its dialogs and the sheets that the Excel stand-in printed.</summary>
Friend Class SearchResult
    Friend Messages As List(Of String)
    Friend ReadOnly Sheets As New Dictionary(Of String, List(Of String()))

    ''' <summary>The data rows of a sheet, without its title row.</summary>
    Friend Function Rows(ByVal strSheet As String) As List(Of String())
        Return Sheets(strSheet).Skip(1).ToList()
    End Function

    ''' <summary>Clicks 処理開始, answers its dialogs in turn and reads what the Excel stand-in printed.</summary>
    Friend Shared Function Run(ByVal objForm As VBSearchKeywords3.frmVBSearchKeywords3, ParamArray answers As DialogResult()) As SearchResult
        Dim objResult As New SearchResult
        Dim objOut As New StringWriter
        Dim objOld As TextWriter = Console.Out
        Console.SetOut(objOut)
        Try
            objResult.Messages = AnswerDialogs(answers)
            ClickOn(objForm.BTN_OK)
        Finally
            Console.SetOut(objOld)
        End Try
        Dim lstSheet As List(Of String()) = Nothing
        For Each strLine As String In objOut.ToString().Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            If strLine = "特定キーワード使用一覧" OrElse strLine = "モジュール別状況" Then
                lstSheet = New List(Of String())
                objResult.Sheets(strLine) = lstSheet
            ElseIf lstSheet IsNot Nothing Then
                lstSheet.Add(strLine.Split(vbTab))
            End If
        Next
        Return objResult
    End Function
End Class
