Imports System.IO
Imports System.Security.Cryptography

''' <summary>
''' Encrypts and decrypts whole files with AES-256. The key and IV come only from the password, so
''' DecryptFile rebuilds the same ones that EncryptFile used.
''' </summary>
Public Class Class_Enc
    ''' <summary>
    ''' パスワードから共通鍵と初期化ベクトルを生成する
    ''' </summary>
    ''' <param name="password">元になるパスワード</param>
    ''' <param name="keySize">生成する共通鍵のビット数</param>
    ''' <param name="key">生成された共通鍵</param>
    ''' <param name="blockSize">生成する初期化ベクトルのビット数</param>
    ''' <param name="iv">生成された初期化ベクトル</param>
    Private Shared Sub GenerateKeyFromPassword(ByVal password As String,
                                 ByVal keySize As Integer, ByRef key As Byte(),
                                 ByVal blockSize As Integer, ByRef iv As Byte())
        'パスワードから共通鍵と初期化ベクトルを作る
        'saltを決める
        '（必ず8バイト以上でなければならない）
        Dim salt As Byte() = System.Text.Encoding.UTF8.GetBytes("saltは必ず8バイト以上")
        'Rfc2898DeriveBytesオブジェクトを作成する
        Dim df As New Rfc2898DeriveBytes(password, salt)
        ' PBKDF2 with a fixed salt and 1000 rounds, so the same password always gives the same
        ' bytes.
        df.IterationCount = 1000
        '共通鍵と初期化ベクトルを生成する
        key = df.GetBytes(CInt(keySize \ 8))
        iv = df.GetBytes(CInt(blockSize \ 8))
    End Sub


    ''' <summary>
    ''' ファイルを暗号化する
    ''' </summary>
    ''' <param name="sourceFile">暗号化されるファイル</param>
    ''' <param name="destFile">暗号化されたデータを出力するファイル</param>
    ''' <param name="password">パスワード</param>
    Public Shared Sub EncryptFile(ByVal sourceFile As String,
                                  ByVal destFile As String,
                                  ByVal password As String)
        Dim aes As New AesManaged()
        ' KeySize is set before it is passed on, so 32 key bytes are derived; BlockSize stays at
        ' AES's fixed 128 bits.
        aes.KeySize = 256

        'パスワードから共通鍵と初期化ベクトルを作る
        Dim key As Byte() = Nothing
        Dim iv As Byte() = Nothing
        GenerateKeyFromPassword(password, aes.KeySize, key, aes.BlockSize, iv)
        '共通鍵と初期化ベクトルを設定する
        aes.Key = key
        aes.IV = iv

        'ファイルを開く
        Dim inFs As New FileStream(destFile, FileMode.Create, FileAccess.Write)
        '暗号化オブジェクトを作成
        Dim encryptor As ICryptoTransform = aes.CreateEncryptor()
        'CryptoStreamオブジェクトを作成
        Dim outStream As New CryptoStream(inFs, encryptor, CryptoStreamMode.Write)

        ' The destination was already created or truncated above, so it exists even if opening the
        ' source fails.
        Dim readFs As FileStream = Nothing
        Try
        '読み込むファイルを開く
        readFs = New FileStream(sourceFile, FileMode.Open, FileAccess.Read)

        '読み込みながら書き込む
        Dim byteArray(1023) As Byte
        While True
            ' Copies in 1024-byte chunks; a Read that returns 0 marks the end of the source.
            Dim readSize As Integer = readFs.Read(byteArray, 0, byteArray.Length)
            If readSize = 0 Then
                Exit While
            End If
            outStream.Write(byteArray, 0, readSize)
        End While

        Finally
        '閉じる
        If readFs IsNot Nothing Then readFs.Close()
        Try
        ' Closing the CryptoStream writes the final padded block into inFs; without it the output
        ' would lack its last block. The inner Finally still disposes the encryptor and closes
        ' inFs if this throws.
        outStream.Close()
        Finally
        encryptor.Dispose()
        inFs.Close()
        End Try
        End Try
    End Sub

    ''' <summary>
    ''' ファイルを復号する
    ''' </summary>
    ''' <param name="sourceFile">復号するデータが格納されたファイル</param>
    ''' <param name="destFile">復号して保存する先のファイル</param>
    ''' <param name="password">パスワード</param>
    Public Shared Sub DecryptFile(ByVal sourceFile As String,
                                  ByVal destFile As String,
                                  ByVal password As String)
        Dim aes As New AesManaged()
        ' KeySize must match EncryptFile's so the same 32-byte key and 16-byte IV are derived.
        aes.KeySize = 256

        'パスワードから共通鍵と初期化ベクトルを作る
        Dim key As Byte() = Nothing
        Dim iv As Byte() = Nothing
        GenerateKeyFromPassword(password, aes.KeySize, key, aes.BlockSize, iv)
        '共通鍵と初期化ベクトルを設定する
        aes.Key = key
        aes.IV = iv

        '読み込むファイルを開く
        Dim inFs As New FileStream(sourceFile, FileMode.Open, FileAccess.Read)
        '復号オブジェクトを作成
        Dim decryptor As ICryptoTransform = aes.CreateDecryptor()
        'CryptoStreamオブジェクトを作成
        Dim inStream As New CryptoStream(inFs, decryptor, CryptoStreamMode.Read)

        ' The destination is only opened inside the Try, after the source and the decrypting
        ' stream exist.
        Dim outFs As FileStream = Nothing
        Try
        '書き込むファイルを開く
        outFs = New FileStream(destFile, FileMode.Create, FileAccess.Write)

        '読み込みながら書き込む
        Dim bs(1023) As Byte
        While True
            ' The CryptoStream decrypts as it reads and strips the padding at the end. A different
            ' password gives a different key, and the padding check on the last block usually
            ' fails then.
            Dim readSize As Integer = inStream.Read(bs, 0, bs.Length)
            If readSize = 0 Then
                Exit While
            End If
            outFs.Write(bs, 0, readSize)
        End While

        Finally
        '閉じる
        If outFs IsNot Nothing Then outFs.Close()
        Try
        ' The source is closed through the CryptoStream first, then the decryptor and the
        ' underlying stream in the inner Finally, so those two are released even if this Close
        ' throws.
        inStream.Close()
        Finally
        decryptor.Dispose()
        inFs.Close()
        End Try
        End Try
    End Sub
End Class
