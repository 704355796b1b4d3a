' Encrypts and decrypts files and strings using the shared Key and EncryptionAlgorithm, which
' Transform reads on every call, so both must be set first. Each public method turns its input
' into bytes and passes them through Transform. Encrypting then writes the result as hex text, and
' decrypting writes it as raw bytes. Rijndael is used unless DES is chosen, because Rijndael is
' the enum's default value. EncryptFile, DecryptFile and EncryptString catch every exception and
' return False, so a missing file, bad hex or unset Key shows up only as False.
Imports System.IO
Imports System.Security.Cryptography
''' <summary>
''' The settings files' encryption. The algorithm's key and IV are derived from the Key string
''' (SHA-256 and MD5 of its UTF-8 bytes), so the same key and text always give the same
''' ciphertext; it is written as hex text.
''' </summary>
Public NotInheritable Class Crypto

    Public Enum Algorithm
        Rijndael
        DES
    End Enum

    Public Enum EncodingType
        HEX
    End Enum

    Public Shared Property EncryptionAlgorithm As Algorithm
    Public Shared Property Key As String
    Public Shared Property Encoding As EncodingType
    ''' <summary>Hex text of the last EncryptString.</summary>
    Public Shared Property Content As String

    Public Shared Function EncryptFile(ByVal SourceFilePath As String, ByVal TargetFilePath As String) As Boolean
        Try
            File.WriteAllText(TargetFilePath, ToHex(Transform(File.ReadAllBytes(SourceFilePath), True)))
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Shared Function DecryptFile(ByVal SourceFilePath As String, ByVal TargetFilePath As String) As Boolean
        Try
            File.WriteAllBytes(TargetFilePath, Transform(FromHex(File.ReadAllText(SourceFilePath)), False))
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Content is assigned only after the transform succeeds, so a failure leaves the previous
    ''' value in place.
    ''' </summary>
    Public Shared Function EncryptString(ByVal Text As String) As Boolean
        Try
            Content = ToHex(Transform(System.Text.Encoding.UTF8.GetBytes(Text), True))
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' With Key set to Nothing, UTF8.GetBytes throws in Transform, so every call returns False
    ''' until a Key is set again.
    ''' </summary>
    Public Shared Sub Clear()
        Key = Nothing
        Content = Nothing
    End Sub

    Private Shared Function Transform(ByVal data() As Byte, ByVal encrypt As Boolean) As Byte()
        Dim keyBytes() As Byte = System.Text.Encoding.UTF8.GetBytes(Key)
        Dim hash() As Byte, iv() As Byte
        Using sha As SHA256 = SHA256.Create(), md5Hash As MD5 = MD5.Create()
            hash = sha.ComputeHash(keyBytes)
            iv = md5Hash.ComputeHash(keyBytes)
        End Using
        Using alg As SymmetricAlgorithm = If(EncryptionAlgorithm = Algorithm.DES, CType(New DESCryptoServiceProvider, SymmetricAlgorithm), New RijndaelManaged)
            ' Rijndael's default 256-bit key takes all 32 SHA-256 bytes and its 128-bit block
            ' takes all 16 MD5 bytes; DES's 64-bit key and block take the first 8 bytes of each.
            alg.Key = hash.Take(alg.KeySize \ 8).ToArray
            alg.IV = iv.Take(alg.BlockSize \ 8).ToArray
            Using t As ICryptoTransform = If(encrypt, alg.CreateEncryptor, alg.CreateDecryptor)
                ' The whole array is handled in one call; decrypting input that is not valid
                ' ciphertext for this key can throw here, and the callers turn that into False.
                Return t.TransformFinalBlock(data, 0, data.Length)
            End Using
        End Using
    End Function

    Private Shared Function ToHex(ByVal data() As Byte) As String
        ' Bytes 10 and 255 give "0A-FF", and dropping the dashes gives "0AFF": two uppercase
        ' digits per byte.
        Return BitConverter.ToString(data).Replace("-", "")
    End Function

    Private Shared Function FromHex(ByVal text As String) As Byte()
        text = text.Trim
        ' An odd trailing character is dropped, and a pair that is not hex makes Convert.ToByte
        ' throw.
        Dim data(text.Length \ 2 - 1) As Byte
        For i As Integer = 0 To data.Length - 1
            data(i) = Convert.ToByte(text.Substring(i * 2, 2), 16)
        Next
        Return data
    End Function
End Class
