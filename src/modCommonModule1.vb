''' <summary>
''' フォーム共通の変数・処理
''' </summary>
Module modCommonModule1

    '-------------------------------------------------
    '共通OWNERオブジェクト (アクティブになったフォームが設定する)
    '-------------------------------------------------
    Public g_objOwnerForm As Form = Nothing

    '**********************************************************************************
    '機能      :メッセージ一覧にメッセージを１件追加する（１件１行）
    '引数      :ByRef strMessages As String      メッセージ一覧
    '          :ByVal strMessage As String       追加するメッセージ
    '戻り値    :なし
    '**********************************************************************************
    Public Sub GP_AppendMessage(ByRef strMessages As String, ByVal strMessage As String)
        If strMessages.Length <> 0 Then
            strMessages &= vbCrLf
        End If
        strMessages &= strMessage
    End Sub

    '**********************************************************************************
    '機能      :テキストボックスの幅に表示できる文字数（半角換算）を求める
    '引数      :ByVal objTextBox As TextBox      対象テキストボックス（フォントと幅）
    '戻り値    :表示可能な半角文字数
    '**********************************************************************************
    Public Function FP_GetLengthShowable(ByVal objTextBox As TextBox) As Integer
        ' 半角10文字の幅から１文字の幅を求める（全角は半角２文字分）
        Dim w_sngCharWidth As Single = TextRenderer.MeasureText(New String("0"c, 10), objTextBox.Font, Size.Empty, TextFormatFlags.NoPadding).Width / 10.0F
        FP_GetLengthShowable = CInt(Math.Floor(objTextBox.ClientSize.Width / w_sngCharWidth))
    End Function

    '**********************************************************************************
    '機能      :オーナーフォームがダイアログの親になれるか判定する
    '引数      :ByVal objOwner As Form           オーナーフォーム
    '戻り値    :True - 親にできる（存在し、破棄されず、表示中で最小化されていない）
    '**********************************************************************************
    Public Function FP_CanUseOwnerForm(ByVal objOwner As Form) As Boolean
        FP_CanUseOwnerForm = objOwner IsNot Nothing AndAlso Not objOwner.IsDisposed AndAlso
            objOwner.Visible AndAlso objOwner.WindowState <> FormWindowState.Minimized
    End Function

End Module
