Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Encrypts and decrypts whole files with the algorithm, key and text encoding set on its shared
''' settings (clsCommonMod sets them before each call and clears them after). The output file holds
''' the random IV followed by the cipher text, written as hex; the key string is hashed to the
''' algorithm's key size.
''' </summary>
Public Class Crypto

    Public Enum Algorithm
        Rijndael
    End Enum

    Public Enum EncodingType
        HEX
    End Enum

    Public Shared EncryptionAlgorithm As Algorithm = Algorithm.Rijndael
    Public Shared Key As String = ""
    Public Shared Encoding As EncodingType = EncodingType.HEX

    Private Shared Function CreateAlgorithm() As SymmetricAlgorithm
        Dim alg As SymmetricAlgorithm = New RijndaelManaged()
        Using sha As SHA256 = SHA256.Create()
            alg.Key = sha.ComputeHash(System.Text.Encoding.UTF8.GetBytes(Key))
        End Using
        Return alg
    End Function

    Public Shared Function EncryptFile(ByVal SourceFilePath As String, ByVal TargetFilePath As String) As Boolean
        Try
            Dim plain As Byte() = File.ReadAllBytes(SourceFilePath)
            Using alg As SymmetricAlgorithm = CreateAlgorithm()
                alg.GenerateIV()
                Dim cipher As Byte() = alg.CreateEncryptor().TransformFinalBlock(plain, 0, plain.Length)
                Dim sb As New StringBuilder((alg.IV.Length + cipher.Length) * 2)
                For Each b As Byte In alg.IV.Concat(cipher)
                    sb.Append(b.ToString("X2"))
                Next
                File.WriteAllText(TargetFilePath, sb.ToString())
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Shared Function DecryptFile(ByVal SourceFilePath As String, ByVal TargetFilePath As String) As Boolean
        Try
            Dim hex As String = File.ReadAllText(SourceFilePath).Trim()
            Dim data(hex.Length \ 2 - 1) As Byte
            For i As Integer = 0 To data.Length - 1
                data(i) = Convert.ToByte(hex.Substring(i * 2, 2), 16)
            Next
            Using alg As SymmetricAlgorithm = CreateAlgorithm()
                Dim ivLength As Integer = alg.BlockSize \ 8
                alg.IV = data.Take(ivLength).ToArray()
                File.WriteAllBytes(TargetFilePath, alg.CreateDecryptor().TransformFinalBlock(data, ivLength, data.Length - ivLength))
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Shared Sub Clear()
        EncryptionAlgorithm = Algorithm.Rijndael
        Key = ""
        Encoding = EncodingType.HEX
    End Sub

End Class
