' Stand-in for the EncryptDecryptLibrary, an outside library that can't be had here. It encrypts
' for real with the framework's System.Security.Cryptography: text in, base64 text out, the
' random IV stored ahead of the cipher text.
Imports System.Security.Cryptography
Imports System.Text

Namespace EncryptDecryptLibrary
    Public Class clsEncryptDecrypt
        Public Enum AlgorithmType
            AESAlgorithm
            AES256
            Tripple_DES
        End Enum

        Private ReadOnly mAlgorithm As AlgorithmType

        Public Sub New(ByVal algorithm As AlgorithmType)
            mAlgorithm = algorithm
        End Sub

        ' AESAlgorithm and AES256 are both AES with a 256-bit key drawn from the key text;
        ' Tripple_DES takes the first 24 bytes of the same hash.
        Private Function CreateAlgorithm(ByVal key As String) As SymmetricAlgorithm
            Dim hash As Byte() = SHA256.Create().ComputeHash(Encoding.UTF8.GetBytes(key))
            Dim algorithm As SymmetricAlgorithm
            If mAlgorithm = AlgorithmType.Tripple_DES Then
                algorithm = TripleDES.Create()
                ReDim Preserve hash(23)
            Else
                algorithm = Aes.Create()
            End If
            algorithm.Key = hash
            Return algorithm
        End Function

        Public Function Encrypt(ByVal text As String, ByVal key As String) As String
            Using algorithm As SymmetricAlgorithm = CreateAlgorithm(key)
                algorithm.GenerateIV()
                Dim plain As Byte() = Encoding.UTF8.GetBytes(text)
                Dim cipher As Byte() = algorithm.CreateEncryptor().TransformFinalBlock(plain, 0, plain.Length)
                Dim result(algorithm.IV.Length + cipher.Length - 1) As Byte
                algorithm.IV.CopyTo(result, 0)
                cipher.CopyTo(result, algorithm.IV.Length)
                Return Convert.ToBase64String(result)
            End Using
        End Function

        Public Function Decrypt(ByVal text As String, ByVal key As String) As String
            Using algorithm As SymmetricAlgorithm = CreateAlgorithm(key)
                Dim data As Byte() = Convert.FromBase64String(text)
                Dim ivLength As Integer = algorithm.BlockSize \ 8
                Dim iv(ivLength - 1) As Byte
                Array.Copy(data, iv, ivLength)
                algorithm.IV = iv
                Dim plain As Byte() = algorithm.CreateDecryptor().TransformFinalBlock(data, ivLength, data.Length - ivLength)
                Return Encoding.UTF8.GetString(plain)
            End Using
        End Function
    End Class
End Namespace
