Imports System.IO

''' <summary>
''' フォルダパス１件を持つテキストボックス（DGV_PATHNAME の単一パス版）。
''' g_strPathName が保持しているパスで、設定するとテキストボックスに表示される。
''' </summary>
Public Class TXT_PATHNAME
    Inherits TextBox

    ' 変数・定数
    Private g_strTitle As String = "フォルダ名"             'メッセージに表示する前置詞
    ''' <summary>
    ''' Becomes the folder dialog's Description each time ShowFolderBrowserDialog opens it;
    ''' DescriptionText replaces it.
    ''' </summary>
    Private g_strDescriptionText As String = "フォルダを指定して下さい。"  'フォルダの説明文字列
    ''' <summary>
    ''' Stays empty until WindowName sets it or until the first drop, when the top-level form's Text
    ''' is copied in and kept, so later changes to that Text are not picked up.
    ''' </summary>
    Private g_strWindowName As String = ""                  'フォームのテキスト(タイトル)
    ''' <summary>
    ''' The PathName setter writes this field and also puts it into Text; ErrMSG and the dialog's
    ''' starting folder read it.
    ''' </summary>
    Private g_strPathName As String = ""                    '［フォルダパス］

    '//////////////////////////////////////////////////////////////////////////////////////////////////
    ' フォルダ参照ダイアログボックスを表示
    '//////////////////////////////////////////////////////////////////////////////////////////////////
    Public Sub ShowFolderBrowserDialog()
        Using objFolderBrowser As New FolderBrowserDialog
            With objFolderBrowser
                .Description = g_strDescriptionText
                ' With the new-folder button hidden, only a folder that already exists can be
                ' chosen.
                .ShowNewFolderButton = False
                ' 現在のパスから開始する
                If Directory.Exists(g_strPathName) Then .SelectedPath = g_strPathName
                ' The top-level form owns the dialog, so the control must already sit on a form
                ' when this runs.
                Dim dlgResult As DialogResult = .ShowDialog(Me.TopLevelControl)
                ' Repaints the area the dialog covered and lets pending messages run before the
                ' result is stored.
                Me.TopLevelControl.Refresh()
                Application.DoEvents()
                ' Cancel or close leaves PathName as it was.
                If dlgResult = DialogResult.OK Then
                    'パスが選択された場合
                    PathName = .SelectedPath
                End If
            End With
        End Using
    End Sub

    '//////////////////////////////////////////////////////////////////////////////////////////////////
    ' 表示文字数に収まるよう省略したパス名を返す
    '//////////////////////////////////////////////////////////////////////////////////////////////////
    Public Function GetDispPathName(ByVal strPathName As String, ByVal intLength As Integer) As String
        ' Works only on the arguments given and does not read or change this control's PathName.
        Return FP_GetDispPathName(strPathName, intLength)
    End Function

    '\\\\\\\\\\\\\\ FOLDERPATHコントロールを直接操作する処理 \\\\\\\\\\\\\\\\\\\\\\\\\\\
    Private Sub TXT_PATHNAME_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick

        ' Double-clicking the box opens the same dialog as a browse button does.
        ShowFolderBrowserDialog()

    End Sub

    '\\\\\\\\\\\\\\ フォルダドロップの時 \\\\\\\\\\\\\\\\\\\\\\\\\\\
    Private Sub TXT_PATHNAME_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop

        ' Data in any other format is ignored and Effect is left unchanged.
        If (e.Data.GetDataPresent(DataFormats.FileDrop)) Then
            Dim files() As String
            files = CType(e.Data.GetData(DataFormats.FileDrop), String())

            If g_strWindowName.Length = 0 Then g_strWindowName = Me.TopLevelControl.Text
            Try
                ' AppActivate throws when no window title matches; that is ignored so the drop
                ' still goes ahead.
                AppActivate(g_strWindowName)
            Catch ex As Exception
            End Try

            ' 先頭のフォルダを登録する（ファイルは無視）
            If Directory.Exists(files(0)) Then
                ' Only the first dropped item is checked. If it is a file, nothing is stored, even
                ' when a later item is a folder.
                PathName = files(0)
            End If

            ' Copy is reported even when the first item was a file and nothing was stored.
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Private Sub TXT_PATHNAME_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter

        ' Any file drop is allowed to enter; whether it is a folder is checked only on drop.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Public WriteOnly Property Title() As String
        Set(ByVal strTitle As String)
            ' The title is used only in the ErrMSG messages.
            g_strTitle = strTitle
        End Set
    End Property

    Public WriteOnly Property DescriptionText() As String
        Set(ByVal strDescriptionText As String)
            g_strDescriptionText = strDescriptionText
        End Set
    End Property

    Public WriteOnly Property WindowName() As String
        Set(ByVal strWindowName As String)
            g_strWindowName = strWindowName
        End Set
    End Property

    Public Property PathName() As String
        Get
            Return g_strPathName
        End Get
        Set(ByVal strPathName As String)
            ' Joining with String.Empty turns Nothing into "", so the Length checks in ErrMSG
            ' never see Nothing.
            g_strPathName = String.Empty & strPathName
            Me.Text = g_strPathName
        End Set
    End Property

    ''' <summary>
    ''' Empty when PathName is an existing folder.
    ''' </summary>
    Public ReadOnly Property ErrMSG() As String
        Get
            ' Empty is tested first, so an empty path gives "not specified" rather than "not
            ' found".
            If g_strPathName.Length = 0 Then
                Return "「" & g_strTitle & "」が指定されていません。"
            ElseIf Not Directory.Exists(g_strPathName) Then
                ' The message names the title, then shows the missing path on a second line.
                Return "「" & g_strTitle & "」が見つかりません。" & vbNewLine & g_strPathName
            End If
            Return String.Empty
        End Get
    End Property

End Class
