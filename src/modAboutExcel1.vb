''' <summary>
''' Excel（遅延バインディング）の操作
''' </summary>
Module modAboutExcel1

    '-------------------------------------------------
    '処理状態
    '-------------------------------------------------
    Public g_swExcelDuringProc As Boolean = False                   'Excel作業中フラグ
    Public g_swPrintCancel As Boolean = False                       '処理中断要求
    Public g_strFatalErrMSG As String = String.Empty                '致命的エラーのメッセージ

    '-------------------------------------------------
    'Excel定数
    '-------------------------------------------------
    Public Const xlCenter As Short = -4108
    Public Const xlTop As Short = -4160
    Public Const xlLeft As Short = -4131
    Public Const xlRight As Short = -4152
    Public Const xlContinuous As Short = 1
    Public Const xlThin As Short = 2
    Public Const xlAutomatic As Short = -4105
    Public Const xlSolid As Short = 1
    Public Const xlExpression As Short = 2

    '**********************************************************************************
    '機能      :Excelを起動（又は取得）し、ワークブックを取得する
    '引数      :ByVal objOwner As Form               メッセージのオーナー
    '          :ByVal strFileName As String          開くブック（空白は新規ブック）
    '          :ByRef objAppExcel As Object          Excelオブジェクト
    '          :ByRef objWorkbook As Object          ワークブック
    '          :ByVal intUpdateLinks As Integer      ブックを開く時のリンク更新
    '          :ByVal blnReadOnly As Boolean         ブックを読み取り専用で開く
    '          :ByVal blnNewInstance As Boolean      True - 新規インスタンス、False - 起動中のExcel
    '          :ByVal blnShowMessage As Boolean      失敗時にメッセージを表示する
    '          :ByVal blnEndProcOnError As Boolean   失敗時に作業中フラグを戻す
    '戻り値    :True - 取得できた、False - 取得できなかった
    '**********************************************************************************
    Public Function FP_GetWorkbook(ByVal objOwner As Form, ByVal strFileName As String,
                                   ByRef objAppExcel As Object, ByRef objWorkbook As Object,
                                   ByVal intUpdateLinks As Integer, ByVal blnReadOnly As Boolean,
                                   ByVal blnNewInstance As Boolean, ByVal blnShowMessage As Boolean,
                                   ByVal blnEndProcOnError As Boolean) As Boolean
        FP_GetWorkbook = False
        Try
            If blnNewInstance Then
                objAppExcel = CreateObject("Excel.Application")
            Else
                Try
                    objAppExcel = GetObject(, "Excel.Application")
                Catch ex As Exception
                    ' 起動中のExcelが無い時は新規に起動する
                    objAppExcel = CreateObject("Excel.Application")
                End Try
            End If

            If strFileName.Length = 0 Then
                objWorkbook = objAppExcel.Workbooks.Add()
            Else
                objWorkbook = objAppExcel.Workbooks.Open(strFileName, intUpdateLinks, blnReadOnly)
            End If
            FP_GetWorkbook = True

        Catch ex As Exception
            If blnShowMessage Then
                MessageBox2.DialogShow(objOwner, "Excelを起動できませんでした。" & vbCrLf & ex.Message,
                                       "VB.NETキーワード使用一覧作成",
                                       MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If
            If blnEndProcOnError Then
                g_swExcelDuringProc = False
            End If
        End Try
    End Function

    '**********************************************************************************
    '機能      :シート展開中は画面更新を止める
    '引数      :ByVal objAppExcel As Object          Excelオブジェクト
    '戻り値    :なし
    '**********************************************************************************
    Public Sub GP_ExcelStopScreenUpdate(ByVal objAppExcel As Object)
        objAppExcel.ScreenUpdating = False
    End Sub

    '**********************************************************************************
    '機能      :画面更新を戻し、Excelを表示してユーザーに渡す
    '引数      :ByRef objAppExcel As Object          Excelオブジェクト（解放する）
    '          :ByRef objWorkbook As Object          ワークブック（解放する）
    '          :ByVal blnVisible As Boolean          Excelを表示する
    '          :ByVal blnEndProc As Boolean          作業中フラグを戻す（処理終了）
    '戻り値    :なし
    '**********************************************************************************
    Public Sub GP_SuspendExcelProc(ByRef objAppExcel As Object, ByRef objWorkbook As Object,
                                   ByVal blnVisible As Boolean, ByVal blnEndProc As Boolean)
        Try
            objAppExcel.ScreenUpdating = True
            If blnVisible Then
                objAppExcel.Visible = True
            End If
        Catch ex As Exception
        End Try
        objWorkbook = Nothing
        objAppExcel = Nothing
        If blnEndProc Then
            g_swExcelDuringProc = False
        End If
    End Sub

End Module
