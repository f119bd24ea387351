' Stand-in for the TMGDevelopment.Security CryptoText library (text encryption).
' Real encryption with .NET's TripleDES or Rijndael. The key is derived from the password
' argument (PBKDF2, random salt); output text is base64 of salt + IV + cipher bytes.
Imports System.Security.Cryptography
Imports System.Text

Namespace TMGDevelopment.Security.CryptoText

    Public Enum AlgorithmEnum
        TripleDES
        Rijndael
    End Enum

    Public Class Encoder
        Private Const SaltSize As Integer = 8

        Public Property Algorithm As AlgorithmEnum = AlgorithmEnum.TripleDES
        ''' <summary>True: the largest key size the algorithm allows (TripleDES 192, Rijndael 256 bits); False: 128 bits.</summary>
        Public Property HighEncryption As Boolean

        Private Function NewCipher(ByVal password As String, ByVal salt As Byte()) As SymmetricAlgorithm
            Dim alg As SymmetricAlgorithm
            If Algorithm = AlgorithmEnum.Rijndael Then alg = Rijndael.Create() Else alg = TripleDES.Create()
            If HighEncryption Then alg.KeySize = alg.LegalKeySizes(0).MaxSize Else alg.KeySize = 128
            Using kdf As New Rfc2898DeriveBytes(If(password, ""), salt, 1000)
                alg.Key = kdf.GetBytes(alg.KeySize \ 8)
            End Using
            Return alg
        End Function

        Public Function EncryptW(ByVal password As String, ByVal text As String) As String
            If String.IsNullOrEmpty(text) Then Return ""
            Dim salt(SaltSize - 1) As Byte
            Using rng As RandomNumberGenerator = RandomNumberGenerator.Create()
                rng.GetBytes(salt)
            End Using
            Using alg As SymmetricAlgorithm = NewCipher(password, salt)
                alg.GenerateIV()
                Dim plain As Byte() = Encoding.Unicode.GetBytes(text)
                Dim cipher As Byte()
                Using t As ICryptoTransform = alg.CreateEncryptor()
                    cipher = t.TransformFinalBlock(plain, 0, plain.Length)
                End Using
                Dim all(salt.Length + alg.IV.Length + cipher.Length - 1) As Byte
                salt.CopyTo(all, 0)
                alg.IV.CopyTo(all, salt.Length)
                cipher.CopyTo(all, salt.Length + alg.IV.Length)
                Return Convert.ToBase64String(all)
            End Using
        End Function

        ''' <summary>Reverses EncryptW with the same password, algorithm and HighEncryption. Throws CryptographicException/FormatException on text it did not make.</summary>
        Public Function DecryptW(ByVal password As String, ByVal text As String) As String
            If String.IsNullOrEmpty(text) Then Return ""
            Dim all As Byte() = Convert.FromBase64String(text)
            If all.Length <= SaltSize Then Throw New CryptographicException("Text is too short to be encrypted text.")
            Dim salt(SaltSize - 1) As Byte
            Array.Copy(all, salt, SaltSize)
            Using alg As SymmetricAlgorithm = NewCipher(password, salt)
                Dim iv(alg.BlockSize \ 8 - 1) As Byte
                If all.Length < SaltSize + iv.Length Then Throw New CryptographicException("Text is too short to be encrypted text.")
                Array.Copy(all, SaltSize, iv, 0, iv.Length)
                alg.IV = iv
                Using t As ICryptoTransform = alg.CreateDecryptor()
                    Dim start As Integer = SaltSize + iv.Length
                    Return Encoding.Unicode.GetString(t.TransformFinalBlock(all, start, all.Length - start))
                End Using
            End Using
        End Function
    End Class

End Namespace
