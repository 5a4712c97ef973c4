Imports System.IO
Imports System.Text

''' <summary>
''' パス名・ファイルの操作と共通メッセージボックス
''' </summary>
Module modPathFileControl

    '-------------------------------------------------
    '共通メッセージボックス
    '-------------------------------------------------
    Public ReadOnly MessageBox2 As New clsMessageBox2R()

    '**********************************************************************************
    '機能      :パス名の最後の部分（フォルダ名・ファイル名）を取り出す
    '引数      :ByVal strPathName As String      パス名
    '戻り値    :最後の部分
    '**********************************************************************************
    Public Function FP_GetFileName(ByVal strPathName As String) As String
        ' TrimEnd strips trailing separators first, so "C:\work\src\" gives "src" rather than the
        ' empty string that Path.GetFileName returns for a path ending in a separator.
        FP_GetFileName = Path.GetFileName(strPathName.TrimEnd(Path.DirectorySeparatorChar))
    End Function

    '**********************************************************************************
    '機能      :パス名を表示バイト数（全角２・半角１）に収める
    '引数      :ByVal strPathName As String      パス名
    '          :ByVal intBytes As Integer        表示バイト数（0以下は省略しない）
    '戻り値    :収まる時はそのまま、収まらない時は先頭と末尾の間を「...」で省略したパス名
    '**********************************************************************************
    Public Function FP_GetDispPathName(ByVal strPathName As String, ByVal intBytes As Integer) As String
        ' Code page 932 is Shift_JIS, whose byte count serves as display width: one byte for a
        ' half-width character and two for a full-width one.
        Dim w_objSJIS As Encoding = Encoding.GetEncoding(932)
        If intBytes <= 0 OrElse w_objSJIS.GetByteCount(strPathName) <= intBytes Then
            Return strPathName
        End If
        ' 先頭はルート直下の区切りまで（例: C:\ や /home/）
        Dim w_intPos As Integer = strPathName.IndexOf(Path.DirectorySeparatorChar, 1)
        ' With IndexOf at -1, this is Substring(0, 0) plus "...", and the next test replaces it
        ' with the bare ellipsis.
        Dim w_strHead As String = strPathName.Substring(0, w_intPos + 1) & "..."
        ' A head that alone fills the width would leave no room for any tail, so then only the
        ' ellipsis is kept.
        If w_intPos < 0 OrElse w_objSJIS.GetByteCount(w_strHead) >= intBytes Then
            w_strHead = "..."
        End If
        ' 末尾は収まるだけ残す
        Dim w_intLen As Integer = 0
        ' Grows the tail one character at a time while head plus the next longer tail still fits.
        ' For example, at width 12 with head "C:\..." (6 bytes) and a path ending "\file.txt",
        ' "le.txt" fits but "ile.txt" makes 13, so the result is "C:\...le.txt".
        While w_intLen < strPathName.Length AndAlso
              w_objSJIS.GetByteCount(w_strHead & strPathName.Substring(strPathName.Length - w_intLen - 1)) <= intBytes
            w_intLen = w_intLen + 1
        End While
        Return w_strHead & strPathName.Substring(strPathName.Length - w_intLen)
    End Function

    '**********************************************************************************
    '機能      :グリッドの列幅に表示できるバイト数（半角文字数）を求める
    '引数      :ByVal objDGV As DataGridView     対象グリッド（列０）
    '戻り値    :表示可能な半角文字数
    '**********************************************************************************
    Public Function FP_GetLengthShowableDGV(ByVal objDGV As DataGridView) As Integer
        ' InheritedStyle gives the font the first column's cells actually render with after grid
        ' and column styles apply; other columns are not considered.
        Dim w_objFont As Font = objDGV.Columns(0).InheritedStyle.Font
        ' Averages over ten zeros, as FP_GetLengthShowable does, to get one half-width character
        ' width.
        Dim w_sngCharWidth As Single = TextRenderer.MeasureText(New String("0"c, 10), w_objFont, Size.Empty, TextFormatFlags.NoPadding).Width / 10.0F
        ' セルの左右の余白分を除く
        FP_GetLengthShowableDGV = CInt(Math.Floor((objDGV.Columns(0).Width - 6) / w_sngCharWidth))
    End Function

    '**********************************************************************************
    '機能      :ソースファイルの文字コードを判定する
    '引数      :ByVal bytData() As Byte          ファイルの内容
    '戻り値    :BOM があればその文字コード、UTF-8 として正しければ UTF-8、それ以外は Shift_JIS
    '**********************************************************************************
    Public Function FP_GetCode(ByVal bytData() As Byte) As Encoding
        ' The BOMs are checked first, byte for byte: EF BB BF for UTF-8, FF FE for little-endian
        ' UTF-16 and FE FF for big-endian UTF-16.
        If bytData.Length >= 3 AndAlso bytData(0) = &HEF AndAlso bytData(1) = &HBB AndAlso bytData(2) = &HBF Then
            Return Encoding.UTF8
        ElseIf bytData.Length >= 2 AndAlso bytData(0) = &HFF AndAlso bytData(1) = &HFE Then
            Return Encoding.Unicode
        ElseIf bytData.Length >= 2 AndAlso bytData(0) = &HFE AndAlso bytData(1) = &HFF Then
            Return Encoding.BigEndianUnicode
        End If
        ' Without a BOM, data that decodes as strict UTF-8 is taken as UTF-8, and plain ASCII
        ' passes that test too.
        Try
            ' 不正なバイト列で例外を出す UTF-8 で読めるか試す
            Call New UTF8Encoding(False, True).GetCharCount(bytData)
            Return Encoding.UTF8
        Catch ex As DecoderFallbackException
            ' Any byte sequence that is invalid as UTF-8 selects Shift_JIS.
            Return Encoding.GetEncoding(932)
        End Try
    End Function

End Module
