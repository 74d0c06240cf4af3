' Helper functions for hashing file contents and for packing a dotted file version into a single
' integer.
Imports System.IO
Imports System.Text
Imports System.Security.Cryptography
Module Module1

    ''' <summary>
    ''' Reads the whole file into memory, hashes it with MD5 and returns 32 lowercase hex
    ''' characters, two per byte.
    ''' </summary>
    Public Function GetMD5(ByVal File As String) As String
        Dim fs As New System.IO.FileStream(File, System.IO.FileMode.Open, System.IO.FileAccess.Read)
        Dim bs(fs.Length - 1) As Byte
        fs.Read(bs, 0, bs.Length)
        'ファイルを閉じる
        fs.Close()
        'バイト配列を指定してMD5計算
        Dim md5 As New System.Security.Cryptography.MD5CryptoServiceProvider()
        Dim hash As Byte() = md5.ComputeHash(bs)
        'ハッシュ値を文字列に変換する
        Dim result As New System.Text.StringBuilder()
        Dim b As Byte
        For Each b In hash
            result.Append(b.ToString("x2"))
        Next
        Return result.ToString()
    End Function

    ''' <summary>
    ''' Reads the file's version resource and packs it with ChangeVer2Int.
    ''' </summary>
    Public Function GetVersion(FileName As String) As Integer
        Dim fv As FileVersionInfo = FileVersionInfo.GetVersionInfo(FileName)
        Return ChangeVer2Int(fv.FileVersion)
    End Function

    Public Function ChangeVer2Int(ByVal strVersion As String) As Integer

        Dim keta0 As String
        Dim multiVersion() As String = strVersion.Split(".")
        Dim i As Integer
        keta0 = multiVersion(0)
        For i = 1 To multiVersion.Length - 1
            keta0 += Format(CInt(multiVersion(i)), "00")
        Next

        Return CInt(keta0)

    End Function

End Module
