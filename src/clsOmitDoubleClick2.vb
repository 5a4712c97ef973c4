' Tracks a form's state so that callers can ignore repeated clicks. CheckDoubleClick returns True,
' meaning skip, while an earlier click is still pending, before the form is marked shown, or while
' it is closing; otherwise it sets a flag that is cleared on the next Application.Idle. The
' constructor hooks the form's Load and FormClosed events, FormClosing if requested, and
' Application.Idle. Load resets the state and re-hooks Idle when FormClosed has removed it.
' Nothing in the class sets Shown to True, so the caller must set it, and until then every check
' returns True.
Option Explicit On

Friend Class clsOmitDoubleClick2

  Private g_objOwnerForm As Form = Nothing
  ''' <summary>
  ''' Records whether the static Idle handler is attached, so that it is added and removed only
  ''' once.
  ''' </summary>
  Private g_blnEnableAppIdle As Boolean = False
  Private g_blnShown As Boolean = False
  ''' <summary>
  ''' Set by the constructor and the property but never read inside this class.
  ''' </summary>
  Private g_blnFirstShown As Boolean = True
  ''' <summary>
  ''' Set by CheckDoubleClick and cleared by the next Idle or Load.
  ''' </summary>
  Private g_blnOmitDoubleClick As Boolean = False
  ''' <summary>
  ''' Set by FormClosing and cleared only by Load or by setting Shown to True, so it stays True even
  ''' if the close is cancelled.
  ''' </summary>
  Private g_blnClosing As Boolean = False

  ''' <summary>
  ''' コンストラクタ
  ''' </summary>
  ''' <param name="objOwner">対象フォーム</param>
  ''' <param name="blnUseClosing">フォームクロージングイベントを有効にする場合 True</param>
  ''' <param name="blnEnabledClass">True=クラスが使用可能な状態</param>
  ''' <remarks></remarks>
  Friend Sub New(ByRef objOwner As Form,
                 Optional blnUseClosing As Boolean = True,
                 Optional ByRef blnEnabledClass As Boolean = False)

    'フォームの参照を取得し、イベントの参照を追加する
    g_objOwnerForm = objOwner
    AddHandler g_objOwnerForm.Load, AddressOf Form_Load
    AddHandler g_objOwnerForm.FormClosed, AddressOf Form_FormClosed
    ' Without this handler, Closing changes only through its property, Load or Shown.
    If blnUseClosing Then
      AddHandler g_objOwnerForm.FormClosing, AddressOf Form_FormClosing
    End If

    'ApplicationのIdleイベントを追加する
    AddHandler System.Windows.Forms.Application.Idle, AddressOf Application_Idle
    ' Application.Idle is static, so this subscription keeps the object reachable until FormClosed
    ' removes it.
    g_blnEnableAppIdle = True

    g_blnFirstShown = True

    '有効にする
    blnEnabledClass = True

  End Sub

  ''' <summary>
  ''' Application_Idleイベント
  ''' </summary>
  ''' <param name="sender">イベントの発生元オブジェクト</param>
  ''' <param name="e">データ</param>
  ''' <remarks></remarks>
  Private Sub Application_Idle(ByVal sender As Object,
                               ByVal e As EventArgs)
    ' Idle fires only after queued messages are processed, so a second click already queued behind
    ' the first still finds the flag set and is skipped.
    If g_blnOmitDoubleClick Then
      g_blnOmitDoubleClick = False
    End If
  End Sub

  ''' <summary>
  ''' フォームクローズイベント
  ''' </summary>
  ''' <param name="sender">イベントの発生元オブジェクト</param>
  ''' <param name="e">データ</param>
  ''' <remarks></remarks>
  Private Sub Form_FormClosed(ByVal sender As Object,
                              ByVal e As FormClosedEventArgs)
    'アプリケーションのIdleイベントを削除する
    If g_blnEnableAppIdle Then
      ' Removing the handler stops Idle calls after the form closes; Load adds it back.
      RemoveHandler System.Windows.Forms.Application.Idle, AddressOf Application_Idle
      g_blnEnableAppIdle = False
    End If

  End Sub

  ''' <summary>
  ''' フォームクロージングイベント
  ''' </summary>
  ''' <param name="sender">イベントの発生元オブジェクト</param>
  ''' <param name="e">データ</param>
  ''' <remarks></remarks>
  Private Sub Form_FormClosing(ByVal sender As Object,
                               ByVal e As FormClosingEventArgs)
    g_blnClosing = True
  End Sub

  ''' <summary>
  ''' フォームロードイベント
  ''' </summary>
  ''' <param name="sender">イベントの発生元オブジェクト</param>
  ''' <param name="e">データ</param>
  ''' <remarks></remarks>
  Private Sub Form_Load(ByVal sender As Object,
                         ByVal e As EventArgs)

    If Not g_blnEnableAppIdle Then
      'アプリケーションのIdleイベントを追加する
      AddHandler System.Windows.Forms.Application.Idle, AddressOf Application_Idle
      g_blnEnableAppIdle = True
    End If

    ' A reloaded form starts as not shown and not closing, with no pending click.
    g_blnOmitDoubleClick = False
    g_blnShown = False
    g_blnClosing = False

  End Sub

  ''' <summary>
  ''' oblnOmitDoubleClickを確認し、フォームがダブルクリックされたかを確認する
  ''' (また、フォームがダブルクリックされたかを設定する)
  ''' </summary>
  ''' <param name="blnOmitSet">False=ダブルクリックを判断後に設定する
  ''' True=ダブルクリックを判断後に設定しない</param>
  ''' <returns>True=フォームが2度クリックされた</returns>
  ''' <remarks></remarks>
  Friend Function CheckDoubleClick(Optional blnOmitSet As Boolean = False) As Boolean

    Dim blnReturn As Boolean = False

    ' Example: after Shown is set to True, the first click returns False and sets the flag, a
    ' second click before idle returns True, and a click after idle returns False again.
    If g_blnOmitDoubleClick = True OrElse
       g_blnShown = False OrElse
       g_blnClosing Then

      blnReturn = True

    Else

      ' With blnOmitSet True, the call only tests the state and leaves the flag unset.
      If Not blnOmitSet Then
        g_blnOmitDoubleClick = True
      End If

    End If

    Return blnReturn

  End Function

  ''' <summary>
  ''' フォームが表示されているかを取得するプロパティ
  ''' </summary>
  ''' <returns>表示されていればTrue</returns>
  ''' <remarks></remarks>
  Friend Property Shown As Boolean
    Get
      Return g_blnShown
    End Get
    Set(ByVal value As Boolean)
      g_blnShown = value

      'フォームがクローズ中の場合クローズ後のため開いている
      If g_blnShown Then
        ' Only True clears Closing; setting False leaves it unchanged.
        g_blnClosing = False
      End If

    End Set

  End Property

  ''' <summary>
  ''' フォームが初回表示かを取得するプロパティ
  ''' </summary>
  ''' <returns>初回表示なら True</returns>
  ''' <remarks></remarks>
  Friend Property FirstShown() As Boolean
    Get
      Return g_blnFirstShown
    End Get
    Set(ByVal value As Boolean)
      g_blnFirstShown = value
    End Set

  End Property

  ''' <summary>
  ''' ダブルクリックを省略するか取得するプロパティ
  ''' </summary>
  ''' <returns>True=ダブルクリックを省略する</returns>
  ''' <remarks></remarks>
  Friend Property OmitDoubleClick() As Boolean
    Get
      Return g_blnOmitDoubleClick
    End Get
    Set(ByVal value As Boolean)
      ' Setting True by hand makes checks return True until the next Idle or Load.
      g_blnOmitDoubleClick = value
    End Set

  End Property

  ''' <summary>
  ''' フォームがクローズ中かを取得するプロパティ
  ''' </summary>
  ''' <returns>クローズ中の場合は True</returns>
  ''' <remarks></remarks>
  Friend Property Closing() As Boolean
    Get
      Return g_blnClosing
    End Get
    Set(value As Boolean)
      g_blnClosing = value
    End Set
  End Property

End Class
