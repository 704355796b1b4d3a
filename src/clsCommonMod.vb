''' <summary>
''' Encrypts or decrypts a file from a source path to a target path through the shared Crypto
''' members. Each method sets the algorithm, key and hex encoding, calls the matching Crypto file
''' method, calls Crypto.Clear, and returns that method's Boolean result.
''' </summary>
Public Class clsCommonMod
    Public Shared Function DecryptFile(ByVal SourceFilePath As String, ByVal TargetFilePath As String) As Boolean
        Crypto.EncryptionAlgorithm = Crypto.Algorithm.Rijndael
        Crypto.Key = "YOUR_ENCRYPTION_KEY"
        Crypto.Encoding = Crypto.EncodingType.HEX
        Dim b As Boolean
        b = Crypto.DecryptFile(SourceFilePath, TargetFilePath)
        Crypto.Clear()
        Return b
    End Function

    Public Shared Function EncryptFile(ByVal SourceFilePath As String, ByVal TargetFilePath As String) As Boolean
        Crypto.EncryptionAlgorithm = Crypto.Algorithm.Rijndael
        Crypto.Key = "YOUR_ENCRYPTION_KEY"
        Crypto.Encoding = Crypto.EncodingType.HEX
        Dim b As Boolean
        b = Crypto.EncryptFile(SourceFilePath, TargetFilePath)
        Crypto.Clear()
        Return b
    End Function
End Class
