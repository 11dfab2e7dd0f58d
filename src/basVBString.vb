''' <summary>
''' Emulates VB-style byte-based string slicing by encoding text as Shift_JIS, where ASCII takes one
''' byte and most full-width characters take two. The slicing functions each re-encode the whole
''' input, choose a byte window and decode it back to a string. The byte-length function reports the
''' encoded size, and the length function counts text elements rather than bytes. The functions
''' share no state and can be called in any order.
''' </summary>
Module basVBString

    '------------------------------------------------------------------------------
    '機能概要
    '   文字列の先頭から<所定Byte数>文字を取り出します。
    '
    '引数
    '   stTarget:   文字列
    '   iByteSize:  取得したいByteサイズ
    '
    '戻り値      :   取得した文字列
    '
    '------------------------------------------------------------------------------
    Public Function GARROLIO_LeftB(ByVal stTarget As String, _
                               ByVal iByteSize As Integer) As String

        Dim abTarget() As Byte
        Dim lENC As System.Text.Encoding = _
            System.Text.Encoding.GetEncoding("Shift_JIS")
        abTarget = lENC.GetBytes(stTarget)

        ' The window starts at byte offset 0 and spans iByteSize bytes, and a count above the
        ' encoded length makes GetString throw ArgumentOutOfRangeException. For "aあ" (3 bytes),
        ' iByteSize 3 returns the whole string.
        Return lENC.GetString(abTarget, 0, iByteSize)

    End Function

    '------------------------------------------------------------------------------
    '機能概要
    '   指定された文字列が何バイトかを返します。
    '
    '引数
    '   stTarget    :文字列
    '
    '戻り値      :文字列のByte数
    '
    '------------------------------------------------------------------------------
    Public Function GARROLIO_LenB(ByVal stTarget As String) As Integer

        Dim abTarget() As Byte
        Dim lENC As System.Text.Encoding = _
            System.Text.Encoding.GetEncoding("Shift_JIS")
        abTarget = lENC.GetBytes(stTarget)

        ' For "aあ" this returns 3, while GARROLIO_Length returns 2 for the same string.
        Return abTarget.Length

    End Function
    '------------------------------------------------------------------------------
    '機能概要
    '   指定された文字列の文字数を返します。
    '
    '引数
    '   stTarget    :文字列
    '
    '戻り値      :文字列の文字数
    '
    '------------------------------------------------------------------------------
    Public Function GARROLIO_Length(ByVal stTarget As String) As Integer

        Dim lINFO As New System.Globalization.StringInfo(stTarget)

        ' A surrogate pair or a letter with combining marks counts as one element here, so the
        ' result can be smaller than String.Length.
        Return lINFO.LengthInTextElements

    End Function
    '------------------------------------------------------------------------------
    '機能概要
    '   文字列の指定した位置から<所定Byte数>文字を取り出します。
    '
    '引数
    '   stTarget:   文字列
    '   iStart:     開始位置
    '   iByteSize:  取得したいByteサイズ
    '
    '戻り値      :   取得した文字列
    '
    '------------------------------------------------------------------------------
    Public Function GARROLIO_MidB(ByVal stTarget As String, _
                              ByVal iStart As Integer, _
                              ByVal iByteSize As Integer) As String

        Dim abTarget() As Byte
        Dim lENC As System.Text.Encoding = _
            System.Text.Encoding.GetEncoding("Shift_JIS")
        abTarget = lENC.GetBytes(stTarget)

        ' iStart is 1-based, hence the -1. For "aあb", iStart 2 and iByteSize 2 read bytes 1 to 2
        ' and return "あ".
        Return lENC.GetString(abTarget, iStart - 1, iByteSize)

    End Function

    '------------------------------------------------------------------------------
    '機能概要
    '   文字列の末尾から<所定Byte数>文字を取り出します。
    '
    '引数
    '   stTarget:   文字列
    '   iByteSize:  取得したいByteサイズ
    '
    '戻り値      :   取得した文字列
    '
    '------------------------------------------------------------------------------
    Public Function GARROLIO_RightB(ByVal stTarget As String, _
                                ByVal iByteSize As Integer) As String

        Dim abTarget() As Byte
        Dim lENC As System.Text.Encoding = _
            System.Text.Encoding.GetEncoding("Shift_JIS")
        abTarget = lENC.GetBytes(stTarget)

        ' The window starts iByteSize bytes before the end, so for "aあb" (4 bytes) iByteSize 1
        ' starts at index 3 and returns "b". An iByteSize above the byte length gives a negative
        ' index and throws.
        Return lENC.GetString(abTarget, abTarget.Length - iByteSize, _
                              iByteSize)

    End Function
End Module
