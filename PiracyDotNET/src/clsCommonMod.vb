''' <summary>
''' Encrypts or decrypts a whole file by first setting the Rijndael algorithm, a fixed key and hex
''' encoding on Crypto's settings, then making the call, then clearing those settings. Both methods
''' depend on this order, because the settings must be in place before the call. Clear runs after
''' the call returns.
''' </summary>
Public Class clsCommonMod

    Public Shared Function DecryptFile(ByVal SourceFilePath As String, ByVal TargetFilePath As String) As Boolean

        Crypto.EncryptionAlgorithm = Crypto.Algorithm.Rijndael
        Crypto.Key = "YOUR_ENCRYPTION_KEY"
        Crypto.Encoding = Crypto.EncodingType.HEX
        DecryptFile = Crypto.DecryptFile(SourceFilePath, TargetFilePath)
        Crypto.Clear()

    End Function

    Public Shared Function EncryptFile(ByVal SourceFilePath As String, ByVal TargetFilePath As String) As Boolean

        Crypto.EncryptionAlgorithm = Crypto.Algorithm.Rijndael
        Crypto.Key = "YOUR_ENCRYPTION_KEY"
        Crypto.Encoding = Crypto.EncodingType.HEX
        EncryptFile = Crypto.EncryptFile(SourceFilePath, TargetFilePath)
        Crypto.Clear()

    End Function

End Class
