''' <summary>
''' Shows a modal message through the form dlgMessageBox2R and returns the button result read from
''' its prpReturnValue. The dialog is centered on an owner form when FP_CanUseOwnerForm accepts that
''' form, and on the screen otherwise. One DialogShow overload takes the owner on each call; the
''' other uses the owner stored by the constructor. DialogShowTm also passes a timer interval to the
''' dialog. If anything in the Try throws, the standard MessageBox.Show is called with the same
''' text, caption, buttons, icon and default button.
''' </summary>
Public Class clsMessageBox2R
    Private g_objOwnerForm As Form = Nothing

    Public Sub New()
        ' With this constructor no owner is stored, so the DialogShow overload without an owner
        ' parameter has none to pass.
        g_objOwnerForm = Nothing
    End Sub

    Public Sub New(ByRef objOwner As Form)
        g_objOwnerForm = objOwner
    End Sub

    '******************************************************************
    '機能  : DialogResult MessageBoxDialogの表示
    '返渡  : DialogResult   モーダルの結果
    '失敗  : -
    '備考  : -
    '******************************************************************
    Public Function DialogShow(ByRef objOwner As Form, _
                               ByVal strMessage As String, _
                               Optional ByVal strTitle As String = "", _
                               Optional ByVal intButtons As MessageBoxButtons = MessageBoxButtons.OK, _
                               Optional ByVal intIcon As MessageBoxIcon = MessageBoxIcon.None, _
                               Optional ByVal intDefault As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1) As DialogResult
        ' Each call creates and disposes its own dialog, so no state carries over between calls.
        Try
            Using objDialog As New dlgMessageBox2R
                With objDialog
                    .SetMessageBox(strMessage, strTitle, intButtons, intIcon, intDefault)

                    If FP_CanUseOwnerForm(objOwner) Then
                        .StartPosition = FormStartPosition.CenterParent
                        ' After a dialog shown with an owner closes, the owner is repainted and
                        ' pending messages are processed before the result is returned.
                        .ShowDialog(objOwner)
                        'オーナー(親)のコントロール状態を再表示にする (オーナーのコントロールの一時的使用不能状態に対する対策)
                        objOwner.Refresh()
                    Else
                        .StartPosition = FormStartPosition.CenterScreen
                        .ShowDialog()
                    End If
                    Application.DoEvents()
                    ' The result is read inside the Using block, before the dialog is disposed.
                    Return .prpReturnValue
                End With
            End Using
        Catch ex As Exception
            ' Reached for any exception in the Try block, including one raised after the custom
            ' dialog has closed.
            Return MessageBox.Show(strMessage, strTitle, intButtons, intIcon, intDefault)
        End Try
    End Function
    Public Function DialogShow(ByVal strMessage As String, _
                               Optional ByVal strTitle As String = "", _
                               Optional ByVal intButtons As MessageBoxButtons = MessageBoxButtons.OK, _
                               Optional ByVal intIcon As MessageBoxIcon = MessageBoxIcon.None, _
                               Optional ByVal intDefault As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1) As DialogResult
        Try
            Using objDialog As New dlgMessageBox2R
                With objDialog
                    .SetMessageBox(strMessage, strTitle, intButtons, intIcon, intDefault)

                    ' Uses the owner given to the constructor instead of a parameter.
                    If FP_CanUseOwnerForm(g_objOwnerForm) Then
                        .StartPosition = FormStartPosition.CenterParent
                        .ShowDialog(g_objOwnerForm)
                        'オーナー(親)のコントロール状態を再表示にする (オーナーのコントロールの一時的使用不能状態に対する対策)
                        g_objOwnerForm.Refresh()
                    Else
                        .StartPosition = FormStartPosition.CenterScreen
                        .ShowDialog()
                    End If
                    Application.DoEvents()
                    Return .prpReturnValue
                End With
            End Using
        Catch ex As Exception
            Return MessageBox.Show(strMessage, strTitle, intButtons, intIcon, intDefault)
        End Try
    End Function

    Public Function DialogShowTm(ByRef objOwner As Form, _
                                 ByVal strMessage As String, _
                                 ByVal intInterval As Integer, _
                                 ByVal strTitle As String, _
                                 ByVal intButtons As MessageBoxButtons, _
                                 ByVal intIcon As MessageBoxIcon, _
                                 Optional ByVal intDefault As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1) As DialogResult
        Try
            Using objDialog As New dlgMessageBox2R
                With objDialog
                    .SetMessageBox(strMessage, strTitle, intButtons, intIcon, intDefault)
                    ' prpInterval is set after SetMessageBox and before ShowDialog. Unlike
                    ' DialogShow, this method requires the title, buttons and icon.
                    .prpInterval = intInterval
                    If FP_CanUseOwnerForm(objOwner) Then
                        .StartPosition = FormStartPosition.CenterParent
                        .ShowDialog(objOwner)
                        'オーナー(親)のコントロール状態を再表示にする (オーナーのコントロールの一時的使用不能状態に対する対策)
                        objOwner.Refresh()
                    Else
                        .StartPosition = FormStartPosition.CenterScreen
                        .ShowDialog()
                    End If
                    Application.DoEvents()
                    Return .prpReturnValue
                End With
            End Using
        Catch ex As Exception
            Return MessageBox.Show(strMessage, strTitle, intButtons, intIcon, intDefault)
        End Try
    End Function

End Class
