' Draws a group box frame by hand: a solid border in a settable color, with the caption drawn over
' a filled strip at the top left. OnPaint measures the caption and places the border's top edge at
' half the caption height. When the text is empty, AdjustHeight takes the place of the caption
' height and AddWidth alone sets the width of the strip. The properties only store values and do
' not request a repaint, so a change shows at the next paint.
Option Explicit On

''' <summary>
''' GroupBoxのDock属性がずれているため、本クラスで実施
''' </summary>
Public Class ColoredGroupBox1
  Inherits GroupBox

  ''' <summary>
  ''' Starts as DarkGray from the constructor; used only for the border line.
  ''' </summary>
  Private g_objBorderColor As Color
  ''' <summary>
  ''' Extra pixels added to the caption strip's width, which also sets how much of the border line
  ''' under the caption is erased.
  ''' </summary>
  Private g_intAddWidth As Integer = 0
  Private g_intAdjustHeight As Integer = 10

  ''' <summary>
  ''' コンストラクタ
  ''' </summary>
  Public Sub New()

    'デフォルトのボーダー色をダークグレーする
    g_objBorderColor = Color.DarkGray

  End Sub

  ''' <summary>
  ''' フレーム部の描画
  ''' </summary>
  ''' <param name="e">描画に必要なイベント</param>
  ''' <remarks></remarks>
  Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)

    'テキストの大きさを決める
    Dim sizeText As Size = TextRenderer.MeasureText(Me.Text, Me.Font)

    '空文字の場合は文字分を含めて計算
    Dim intTextHeight As Integer
    Dim intTextWidth As Integer
    ' Length is converted to Boolean, so any nonzero length counts as having text; with the
    ' default AdjustHeight of 10, empty text puts the border top at 5.
    If Me.Text.Length Then
      intTextHeight = sizeText.Height
      intTextWidth = sizeText.Width
    Else
      intTextHeight = g_intAdjustHeight
      intTextWidth = 0
    End If

    'ボーダーの描く位置を計算する
    Dim intBorderTop As Integer = CInt(intTextHeight / 2)
    ' Example: caption height 15 and control height 100 give a top of CInt(7.5)=8 and a height of
    ' CInt(92.5)=92 (banker's rounding), so the border ends at 100; Math.Max keeps a tiny control
    ' from getting a negative height.
    Dim intBorderHeight As Integer = CInt(Math.Max(0, Me.Height - intTextHeight / 2))

    'テキストのパネルクライアントの高さから狭い場合
    If intTextHeight > Me.Height - 1 Then
      ' This runs after the border values are computed, so only the caption strip's height is
      ' clamped; the border still uses the full measured height.
      sizeText.Height = Me.Height - 1
    End If

    'ボーダーが描かれる座標を作成する
    Dim rectBorder As New Rectangle(0, intBorderTop, Me.Width, intBorderHeight)

    'テキストが描かれるスペースを確保する座標を作成する
    Dim rectText As New Rectangle(6, 0, intTextWidth + g_intAddWidth, sizeText.Height)

    'ボーダーを描く
    ControlPaint.DrawBorder(e.Graphics, rectBorder, g_objBorderColor, ButtonBorderStyle.Solid)

    'テキストの背景を塗りつぶす
    Using objBackBrush As New SolidBrush(Me.BackColor)
      ' Painting the strip in BackColor erases the border line under the caption, starting 6
      ' pixels from the left edge.
      e.Graphics.FillRectangle(objBackBrush, rectText)
    End Using

    'テキストを描く
    Using objTextBrush As New SolidBrush(Me.ForeColor)
      e.Graphics.DrawString(Me.Text, Me.Font, objTextBrush, rectText)
    End Using

  End Sub

  ''' <summary>
  ''' プロパティ「BorderColor」
  ''' </summary>
  ''' <value>新しいボーダー色</value>
  ''' <returns>ボーダー色</returns>
  ''' <remarks></remarks>
  Public Property BorderColor() As Color
    Get
      Return g_objBorderColor
    End Get
    Set(ByVal value As Color)
      g_objBorderColor = value
    End Set
  End Property

  ''' <summary>
  ''' プロパティ「AddWidth」
  ''' </summary>
  ''' <value>テキスト枠追加幅数</value>
  ''' <returns>テキスト枠追加幅数</returns>
  ''' <remarks></remarks>
  Public Property AddWidth() As Integer
    Get
      Return g_intAddWidth
    End Get
    Set(ByVal value As Integer)
      g_intAddWidth = value
    End Set
  End Property

  ''' <summary>
  ''' プロパティ「AdjustHeight」
  ''' </summary>
  ''' <value>ずれを修正する高さ調整値</value>
  ''' <returns>ずれを修正する高さ調整値</returns>
  ''' <remarks></remarks>
  Public Property AdjustHeight() As Integer
    Get
      Return g_intAdjustHeight
    End Get
    Set(ByVal value As Integer)
      g_intAdjustHeight = value
    End Set
  End Property

End Class
