''' <summary>
''' フォームのDPI対応
''' </summary>
Module modFormDpiMgr1

    '**********************************************************************************
    '機能      :画面のDPIに合わせてフォームの大きさを調整する（96DPIはデザイン時のまま）
    '引数      :ByVal objForm As Form            対象フォーム
    '戻り値    :なし
    '**********************************************************************************
    Public Sub GP_AdjustFormSizeByDpi(ByVal objForm As Form)
        ' Each factor is the screen's DPI over the 96 DPI the form was designed at; for example,
        ' 144 DPI gives 1.5 and 120 DPI gives 1.25.
        Dim w_sngScaleX As Single
        Dim w_sngScaleY As Single
        Using w_objGraphics As Graphics = objForm.CreateGraphics()
            w_sngScaleX = w_objGraphics.DpiX / 96.0F
            w_sngScaleY = w_objGraphics.DpiY / 96.0F
        End Using
        ' フォントはポイント指定のためDPIに従う。コントロールの位置と大きさを合わせる
        If w_sngScaleX <> 1.0F OrElse w_sngScaleY <> 1.0F Then
            ' Form.Scale multiplies the positions and sizes of the form and its child controls by
            ' these factors, so a 96 DPI screen is left untouched.
            objForm.Scale(New SizeF(w_sngScaleX, w_sngScaleY))
        End If
    End Sub

End Module
