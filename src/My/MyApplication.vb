' Handles two application-level events for a form registered through TargetForm. When another
' instance is launched, it restores that form if minimized. On an unhandled exception, it logs the
' exception, shows a dialog with the message, stack trace and source details, and then ends the
' process. The form is held as Object, so all member access on it is late-bound.
Namespace My

  Partial Friend Class MyApplication

    ''' <summary>
    ''' Late-bound reference set through TargetForm; if it is never set, the next-instance handler's
    ''' access fails and is swallowed by its empty Catch.
    ''' </summary>
    Private g_objTargetForm As Object

    Private Sub MyApplication_StartupNextInstance(ByVal sender As Object,
                                                  ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance
      Try
        ' TopMost is raised while restoring and cleared after DoEvents has processed pending
        ' messages, bringing the window to the front without leaving it always on top.
        If g_objTargetForm.WindowState = FormWindowState.Minimized Then
          With g_objTargetForm
            .TopMost = True
            .WindowState = FormWindowState.Normal
            My.Application.DoEvents()
            .TopMost = False
          End With
        End If
      Catch ex As Exception
      End Try
    End Sub

    Private Sub MyApplication_UnhandledException(ByVal sender As Object,
                                                 ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
      ' The Finally with End terminates the process whether logging and the dialog succeed or
      ' throw.
      Try
        My.Application.Log.WriteException(e.Exception, TraceEventType.Error, "Application Shut Down At " & Now.ToString())

        Dim strMsg As String
        Dim strErr As String
        strMsg = e.Exception.Message & vbCrLf
        strMsg &= "------------------------------------------------------" & vbCrLf
        strMsg &= e.Exception.StackTrace & vbCrLf
        strMsg &= "------------------------------------------------------" & vbCrLf
        strMsg &= "Source=" & e.Exception.Source & vbCrLf
        strMsg &= "MethodName=" & e.Exception.TargetSite.Name & vbCrLf
        strMsg &= "ClassName=" & e.Exception.TargetSite.DeclaringType.FullName
        strErr = "捕捉外のシステムエラー(例外)が発生しました。" & vbCrLf & vbCrLf & strMsg & vbCrLf & vbCrLf & "※発生原因が不明な場合はシステム管理者に連絡して下さい。"

        ' The registered form is passed as the dialog's owner.
        VBSearchKeywords3.modPathFileControl.MessageBox2.DialogShow(g_objTargetForm, strErr, "VB.NETキーワード使用一覧作成", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1)
      Finally
        End
      End Try
    End Sub

    ''' <summary>
    ''' Write-only, so it must be set before either handler runs for them to reach a form.
    ''' </summary>
    Friend WriteOnly Property TargetForm As Object
      Set(ByVal value As Object)
        g_objTargetForm = value
      End Set
    End Property

  End Class
End Namespace
