''' <summary>
''' clsMessageBox2R が表示するメッセージボックス。押されたボタンの結果は prpReturnValue に入る。
''' 閉じるボタンや Esc は MessageBox と同じく「キャンセル」、無い時は「いいえ」又は唯一のボタンの結果になる。
''' </summary>
Public Class dlgMessageBox2R

    ' 変数・定数
    Private g_intReturnValue As DialogResult = DialogResult.None    '押されたボタンの結果
    ''' <summary>
    ''' This is the result used when the timer closes the dialog.
    ''' </summary>
    Private g_intDefaultValue As DialogResult = DialogResult.None   '既定のボタンの結果
    ''' <summary>
    ''' SetMessageBox fills this and Shown focuses it, so SetMessageBox must run before the form is
    ''' shown.
    ''' </summary>
    Private g_objDefaultButton As Button = Nothing                  '既定のボタン
    ''' <summary>
    ''' Shown copies this into the timer, so prpInterval must be set before showing.
    ''' </summary>
    Private g_intInterval As Integer = 0                            '自動で閉じるまでのミリ秒 (0:閉じない)

    '******************************************************************
    '機能  : メッセージ・タイトル・アイコン・ボタンを設定する
    '返渡  : -
    '備考  : ボタンは MessageBoxButtons の組み合わせで並べる
    '******************************************************************
    Public Sub SetMessageBox(ByVal strMessage As String,
                             ByVal strTitle As String,
                             ByVal intButtons As MessageBoxButtons,
                             ByVal intIcon As MessageBoxIcon,
                             ByVal intDefault As MessageBoxDefaultButton)
        ' Holds one result per visible button, in left-to-right order; its length (1 to 3) decides
        ' how many of BTN_1 to BTN_3 appear.
        Dim tblResult() As DialogResult
        Select Case intButtons
            Case MessageBoxButtons.OKCancel
                tblResult = {DialogResult.OK, DialogResult.Cancel}
            Case MessageBoxButtons.AbortRetryIgnore
                tblResult = {DialogResult.Abort, DialogResult.Retry, DialogResult.Ignore}
            Case MessageBoxButtons.YesNoCancel
                tblResult = {DialogResult.Yes, DialogResult.No, DialogResult.Cancel}
            Case MessageBoxButtons.YesNo
                tblResult = {DialogResult.Yes, DialogResult.No}
            Case MessageBoxButtons.RetryCancel
                tblResult = {DialogResult.Retry, DialogResult.Cancel}
            Case Else
                ' OK, and any value not listed above, gives a single OK button.
                tblResult = {DialogResult.OK}
        End Select

        Me.Text = strTitle
        LBL_MESSAGE.Text = strMessage
        ' The label is sized to the wrapped text within its MaximumSize; the layout below uses its
        ' Right and Bottom.
        LBL_MESSAGE.Size = TextRenderer.MeasureText(strMessage, LBL_MESSAGE.Font, LBL_MESSAGE.MaximumSize, TextFormatFlags.WordBreak)

        'アイコン
        Select Case intIcon
            Case MessageBoxIcon.Hand
                PIC_ICON.Image = SystemIcons.Hand.ToBitmap()
            Case MessageBoxIcon.Question
                PIC_ICON.Image = SystemIcons.Question.ToBitmap()
            Case MessageBoxIcon.Exclamation
                PIC_ICON.Image = SystemIcons.Exclamation.ToBitmap()
            Case MessageBoxIcon.Asterisk
                PIC_ICON.Image = SystemIcons.Asterisk.ToBitmap()
            Case Else
                PIC_ICON.Visible = False
                ' With no icon the message moves into the icon's place, so the width computed from
                ' LBL_MESSAGE.Right shrinks.
                LBL_MESSAGE.Left = PIC_ICON.Left
        End Select

        'ボタン（右詰め）
        Dim tblButton() As Button = {BTN_1, BTN_2, BTN_3}
        ' The width is the larger of the message's right edge plus 20 and the button row; for
        ' example, three results with 75-wide buttons need 3 × 83 + 20 = 269.
        Dim intWidth As Integer = Math.Max(LBL_MESSAGE.Right + 20, tblResult.Length * (BTN_1.Width + 8) + 20)
        ' The hidden icon's Bottom still counts here.
        Dim intTop As Integer = Math.Max(LBL_MESSAGE.Bottom, PIC_ICON.Bottom) + 20
        Dim intCnt As Integer
        For intCnt = 0 To tblButton.GetUpperBound(0)
            With tblButton(intCnt)
                ' Buttons beyond the result count are hidden; for example, YesNo hides BTN_3.
                If intCnt > tblResult.GetUpperBound(0) Then
                    .Visible = False
                Else
                    .DialogResult = tblResult(intCnt)
                    .Text = FP_GetButtonText(tblResult(intCnt))
                    ' Buttons are right-aligned. With width 300 and two 75-wide buttons, BTN_1
                    ' goes to 300 − 2 × 83 − 12 = 122 and BTN_2 to 205, ending at 280.
                    .Location = New Point(intWidth - (tblResult.Length - intCnt) * (.Width + 8) - 12, intTop)
                End If
            End With
        Next
        Me.ClientSize = New Size(intWidth, intTop + BTN_1.Height + 12)

        '既定のボタン（無いボタンを指定された時は先頭）
        intCnt = CInt(intDefault) \ &H100
        ' MessageBoxDefaultButton values are 0, &H100 and &H200, so the division gives 0, 1 or 2;
        ' Button3 with OKCancel gives 2, which falls back to 0.
        If intCnt > tblResult.GetUpperBound(0) Then intCnt = 0
        g_objDefaultButton = tblButton(intCnt)
        g_intDefaultValue = tblResult(intCnt)
        ' AcceptButton makes Enter press the default button.
        Me.AcceptButton = g_objDefaultButton

        '閉じる・Esc の結果
        If Array.IndexOf(tblResult, DialogResult.Cancel) >= 0 Then
            ' Cancel is chosen over No, so YesNoCancel gives Cancel, YesNo gives No, and
            ' AbortRetryIgnore falls to its first result, Abort.
            g_intReturnValue = DialogResult.Cancel
        ElseIf Array.IndexOf(tblResult, DialogResult.No) >= 0 Then
            g_intReturnValue = DialogResult.No
        Else
            ' This value stays in prpReturnValue when the form is closed without a button click.
            g_intReturnValue = tblResult(0)
        End If
        ' Esc clicks the button whose result equals the close result, so BTN_Click records that
        ' same value.
        Me.CancelButton = tblButton(Array.IndexOf(tblResult, g_intReturnValue))
    End Sub

    '******************************************************************
    '機能  : ボタンに表示する文字列
    '返渡  : String   ボタンの文字列
    '******************************************************************
    Private Function FP_GetButtonText(ByVal intResult As DialogResult) As String
        Select Case intResult
            ' Cancel has no access key, while every other label except OK has one.
            Case DialogResult.Cancel : Return "キャンセル"
            Case DialogResult.Abort : Return "中止(&A)"
            Case DialogResult.Retry : Return "再試行(&R)"
            Case DialogResult.Ignore : Return "無視(&I)"
            Case DialogResult.Yes : Return "はい(&Y)"
            Case DialogResult.No : Return "いいえ(&N)"
            Case Else : Return "OK"
        End Select
    End Function

    Private Sub Dialog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        g_objDefaultButton.Focus()
        ' A zero or negative interval never starts the timer.
        If g_intInterval > 0 Then
            TMR_INTERVAL.Interval = g_intInterval
            TMR_INTERVAL.Start()
        End If
    End Sub

    Private Sub BTN_Click(sender As Object, e As EventArgs) Handles BTN_1.Click, BTN_2.Click, BTN_3.Click
        ' SetMessageBox gave each button its DialogResult, so the sender's value is the result of
        ' the button pressed.
        g_intReturnValue = CType(sender, Button).DialogResult
        Me.Close()
    End Sub

    Private Sub TMR_INTERVAL_Tick(sender As Object, e As EventArgs) Handles TMR_INTERVAL.Tick
        ' 指定時間が経過したら既定のボタンの結果で閉じる
        TMR_INTERVAL.Stop()
        ' A timed close gives the default button's result; for example, YesNo with Button2 as
        ' default returns No.
        g_intReturnValue = g_intDefaultValue
        Me.Close()
    End Sub

    ''' <summary>
    ''' The DialogResult of the button pressed.
    ''' </summary>
    Public ReadOnly Property prpReturnValue() As DialogResult
        Get
            Return g_intReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Milliseconds after which the dialog closes with the default button's result. 0 keeps it open.
    ''' </summary>
    Public WriteOnly Property prpInterval() As Integer
        Set(ByVal value As Integer)
            ' This value is read only in Shown, so changing it after the dialog appears has no
            ' effect.
            g_intInterval = value
        End Set
    End Property

End Class
