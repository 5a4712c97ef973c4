''' <summary>
''' フォームの位置・大きさの調整
''' </summary>
Module modAdjustLocationSize

    '**********************************************************************************
    '機能      :保存されていた位置にフォームを表示する（画面外の時は画面内に移動）
    '引数      :ByVal objForm As Form            対象フォーム
    '          :ByVal objLocation As Point       保存されていた位置
    '          :ByVal blnSetSize As Boolean      True - 大きさも復元する
    '          :ByVal objSize As Size            復元する大きさ
    '戻り値    :なし
    '**********************************************************************************
    Public Sub GP_FormAdjustLocation1(ByVal objForm As Form, ByVal objLocation As Point,
                                      ByVal blnSetSize As Boolean, ByVal objSize As Size)
        If blnSetSize Then
            objForm.Size = objSize
        End If
        ' 位置に最も近い画面の作業領域内に収める
        Dim w_objArea As Rectangle = Screen.FromRectangle(New Rectangle(objLocation, objForm.Size)).WorkingArea
        Dim w_intX As Integer = Math.Max(w_objArea.Left, Math.Min(objLocation.X, w_objArea.Right - objForm.Width))
        Dim w_intY As Integer = Math.Max(w_objArea.Top, Math.Min(objLocation.Y, w_objArea.Bottom - objForm.Height))
        objForm.Location = New Point(w_intX, w_intY)
    End Sub

End Module
