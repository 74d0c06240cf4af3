Imports System.IO
Imports System.Text
''' <summary>
''' Guesses the text encoding of a byte buffer or a file, aimed at Japanese text. FileEncoding reads
''' the whole file into memory and hands the bytes to GetCode. GetCode runs its passes in a fixed
''' order. First, a control-byte scan detects UTF-16. Next comes a search for JIS escape sequences.
''' Last, it counts the bytes that fit Shift_JIS, EUC-JP and UTF-8 patterns and picks the strict
''' largest count. Nothing is returned whenever no choice is reached.
''' </summary>
Module Module_CharCode


    ''' <summary>
    ''' チャーコードを返します
    ''' </summary>
    ''' <param name="byts">テキストデータ</param>
    ''' <returns>エンコード</returns>
    ''' <remarks>日本語以外の場合は知らない</remarks>
    Public Function GetCode(ByVal byts As Byte()) As System.Text.Encoding
        Dim bt1 As Byte '１バイト目
        Dim bt2 As Byte '２バイト目
        Dim sjisCount As Integer '日本語の判定用
        Dim eucCount As Integer '日本語の判定用
        Dim utf8Count As Integer 'UTF-8の判定用
        Dim bLen As Integer
        Dim bCnt As Integer 'ループカウンタ
        Dim chCode As Encoding
        ' byts must not be Nothing, because Length would throw. An empty array skips every loop,
        ' so all counts stay zero and the result is Nothing.
        bLen = byts.Length
        bCnt = 0
        'Unicodeについて、2バイト文字が無い場合、デコードされない。
        '（バイナリデータ自体は間違いなく標準になっている）
        sjisCount = 0
        eucCount = 0
        utf8Count = 0


        'Unicodeの場合(ここでは、2バイト文字の無いデータについて)
        Dim cntUni As Integer = 0
        Dim cntUni2 As Integer = 0
        ' Counts bytes 0–6, 0x7F and 0xFF. cntUni2 counts a zero byte that follows a byte of 0x7F
        ' or less and is not the last byte, as in UTF-16 little-endian ASCII.
        For bCnt = 0 To bLen - 1
            If byts(bCnt) <= 6 _
                    OrElse byts(bCnt) = &H7FS _
                    OrElse byts(bCnt) = &HFFS Then
                cntUni += 1
                If bLen - 1 > bCnt AndAlso byts(bCnt) = 0 AndAlso bCnt > 0 AndAlso byts(bCnt - 1) <= &H7FS Then
                    cntUni2 += 1
                End If
            End If
        Next
        ' Any such byte ends detection here. For example, 41 00 42 00 has a qualifying zero at
        ' index 1, so it returns Encoding.Unicode. By contrast, 41 00 alone has its zero as the
        ' last byte, so it returns Nothing.
        If cntUni > 0 Then
            If cntUni2 > 0 Then
                Return Encoding.Unicode
            Else
                Return Nothing
            End If
        End If


        'JISの場合
        For bCnt = 0 To bLen - 2
            ' ESC (0x1B) followed by known designation bytes returns code page 50220 (ISO-2022-JP)
            ' at the first hit. ESC survives the first scan because 0x1B is above 6.
            bt1 = byts(bCnt)
            bt2 = byts(bCnt + 1)
            If bt1 = &H1BS Then
                If bt2 >= &H80S Then
                    ' An ESC followed by a byte of 0x80 or more returns ASCII immediately.
                    Return Encoding.ASCII
                ElseIf bLen - 2 > bCnt AndAlso bt2 = &H24S AndAlso byts(bCnt + 2) = &H40S Then
                    '漢字コード系（ＪＩＳ X 0208-1978）
                    Return Encoding.GetEncoding(50220)
                ElseIf bLen - 2 > bCnt AndAlso bt2 = &H24S AndAlso byts(bCnt + 2) = &H42S Then
                    '漢字コード系（ＪＩＳ X 0208-1983）
                    Return Encoding.GetEncoding(50220)
                ElseIf bLen - 5 > bCnt AndAlso bt2 = &H26S AndAlso byts(bCnt + 2) = &H40S _
                            AndAlso byts(bCnt + 3) = &H1BS AndAlso byts(bCnt + 4) = &H24S AndAlso byts(bCnt + 5) = &H42S Then
                    '複合漢字コード系（ＪＩＳ X 0208-1990、ＪＩＳ X 0212-1990）
                    Return Encoding.GetEncoding(50220)
                ElseIf bLen - 3 > bCnt AndAlso bt2 = &H24S AndAlso byts(bCnt + 2) = &H28S AndAlso byts(bCnt + 3) = &H44S Then
                    '補助漢字コード系（ＪＩＳ X 0212-1990）
                    Return Encoding.GetEncoding(50220)
                ElseIf bLen - 2 > bCnt AndAlso bt2 = &H28S Then
                    ' From the "ESC (" family, only B and J match in this branch. "ESC ( I" is
                    ' tested separately below, outside the ElseIf chain.
                    If byts(bCnt + 2) = &H42S OrElse byts(bCnt + 2) = &H4AS Then
                        'ＪＩＳ Ｘ 0201系 1973年（ＪＩＳ ローマ字、ＪＩＳ X 0201-1976)
                        Return Encoding.GetEncoding(50220)
                    End If
                End If
                If bLen - 2 > bCnt AndAlso bt2 = &H28S AndAlso byts(bCnt + 2) = &H49S Then
                    'JISカタカナ
                    Return Encoding.GetEncoding(50220)
                End If
            End If
        Next

        'ShiftJISの場合
        For bCnt = 0 To bLen - 2
            bt1 = byts(bCnt)
            bt2 = byts(bCnt + 1)
            ' A lead byte of 0x81–0x9F or 0xE0–0xFC with a trail byte of 0x40–0x7E or 0x80–0xFC
            ' adds 2. Bumping bCnt, plus the step from Next, skips the trail byte.
            If (bt1 >= &H81S AndAlso bt1 <= &H9FS) OrElse (bt1 >= &HE0S AndAlso bt1 <= &HFCS) Then
                If (bt2 >= &H40S AndAlso bt2 <= &H7ES) OrElse (bt2 >= &H80S AndAlso bt2 <= &HFCS) Then
                    '２バイトコードだった・・・３バイトまんがな
                    sjisCount += 2
                    bCnt += 1
                End If
            End If
        Next

        'EUCの場合
        For bCnt = 0 To bLen - 2
            bt1 = byts(bCnt)
            bt2 = byts(bCnt + 1)
            ' Pairs in 0xA1–0xFE, or 0x8E followed by 0xA1–0xDF, add 2. A byte of 0x8F followed by
            ' two bytes in 0xA1–0xFE adds 3.
            If (bt1 >= &HA1S AndAlso bt1 <= &HFES AndAlso bt2 >= &HA1S AndAlso bt2 <= &HFES) OrElse (bt1 = &H8ES AndAlso bt2 >= &HA1S AndAlso bt2 <= &HDFS) Then
                '２バイトコードだった・・・１バイトもあるし？
                eucCount += 2
                bCnt += 1
            ElseIf bLen - 2 > bCnt AndAlso (bt1 = &H8FS AndAlso bt2 >= &HA1S AndAlso bt2 <= &HFES AndAlso byts(bCnt + 2) >= &HA1S AndAlso byts(bCnt + 2) <= &HFES) Then
                '３バイトもあったー
                eucCount += 3
                bCnt += 2
            End If
        Next

        'UTF-8の場合
        For bCnt = 0 To bLen - 2
            bt1 = byts(bCnt)
            bt2 = byts(bCnt + 1)
            ' Two-byte leads (0xC0–0xDF) and three-byte leads (0xE0–0xEF) need continuation bytes
            ' of 0x80–0xBF. Four-byte sequences are not counted. For example, E3 81 82 scores 3
            ' here, but only 2 in the Shift_JIS pass and 0 in the EUC pass, so UTF-8 wins.
            If (bt1 >= &HC0S AndAlso bt1 <= &HDFS AndAlso bt2 >= &H80S AndAlso bt2 <= &HBFS) Then
                '２バイトコードだった・・・３バイトもあるし？
                utf8Count += 2
                bCnt += 1
            ElseIf (bLen - 2 > bCnt AndAlso bt1 >= &HE0S AndAlso bt1 <= &HEFS AndAlso bt2 >= &H80S AndAlso bt2 <= &HBFS AndAlso _
                 byts(bCnt + 2) >= &H80S AndAlso byts(bCnt + 2) <= &HBFS) Then
                '３バイトもあったー
                utf8Count += 3
                bCnt += 2
            End If
        Next

        'ヒューリスティック
        If eucCount > sjisCount AndAlso eucCount > utf8Count Then
            ' The winner must strictly beat both other counts. 51932 is EUC-JP and 932 is
            ' Shift_JIS.
            Return Encoding.GetEncoding(51932)
        ElseIf sjisCount > eucCount AndAlso sjisCount > utf8Count Then
            Return Encoding.GetEncoding(932)
        ElseIf utf8Count > eucCount AndAlso utf8Count > sjisCount Then
            Return Encoding.UTF8
        End If
        ' Ties fall through to Nothing. This includes pure ASCII, where all counts are 0, and a
        ' case like Shift_JIS 4, UTF-8 4.
        Return Nothing
    End Function

    ''' <summary>
    ''' ファイルのエンコードを返します
    ''' </summary>
    ''' <param name="FileName">ファイル名</param>
    ''' <returns>エンコード</returns>
    ''' <remarks>日本語以外の場合はいっさい知らない</remarks>
    Public Function FileEncoding(ByVal FileName As String) As System.Text.Encoding
        Dim Byts() As Byte
        Dim FS As FileStream

        If File.Exists(FileName) Then
            'バイト配列を新しいファイルに格納
            FS = New FileStream(FileName, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            ' CInt limits the file to Integer range. A zero-length file gives ReDim Byts(-1), an
            ' empty array, so GetCode returns Nothing.
            ReDim Byts(CInt(FS.Length - 1))
            FS.Read(Byts, 0, Byts.Length)
            FS.Close()

            FileEncoding = GetCode(Byts)
        Else
            ' A missing file also yields Nothing, the same result as an undecided encoding.
            Return Nothing
        End If
    End Function

End Module
