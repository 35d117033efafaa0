' Symmetric encryption used by clsLicence to keep the licence it stores: clsEncrption
' encrypts and decrypts a Data with a key Data, using Rijndael (AES, 128-bit blocks) from
' System.Security.Cryptography. Data holds bytes, made from text and read as text or Base64.

Namespace CyviTia.Encryption

    Public Class clsEncrption

        Public Enum Provider
            Rijndael
        End Enum

        Private ReadOnly m_Provider As Provider
        Private ReadOnly m_blnUseDefaultInitializationVector As Boolean

        ''' <summary>
        ''' With useDefaultInitializationVector the initialization vector comes from the key, so the
        ''' same data and key always give the same result; otherwise a random one is made for each
        ''' encryption and kept in front of the encrypted bytes.
        ''' </summary>
        Public Sub New(ByVal provider As Provider, ByVal useDefaultInitializationVector As Boolean)
            m_Provider = provider
            m_blnUseDefaultInitializationVector = useDefaultInitializationVector
        End Sub

        Public Function Encrypt(ByVal data As Data, ByVal key As Data) As Data
            Using algorithm As System.Security.Cryptography.SymmetricAlgorithm = NewAlgorithm(key)
                Dim ivLength As Integer = If(m_blnUseDefaultInitializationVector, 0, algorithm.IV.Length)
                Using encryptor As System.Security.Cryptography.ICryptoTransform = algorithm.CreateEncryptor()
                    Dim encrypted As Byte() = encryptor.TransformFinalBlock(data.Bytes, 0, data.Bytes.Length)
                    Dim result(ivLength + encrypted.Length - 1) As Byte
                    Array.Copy(algorithm.IV, result, ivLength)
                    Array.Copy(encrypted, 0, result, ivLength, encrypted.Length)
                    Return New Data(result)
                End Using
            End Using
        End Function

        Public Function Decrypt(ByVal encryptedData As Data, ByVal key As Data) As Data
            Using algorithm As System.Security.Cryptography.SymmetricAlgorithm = NewAlgorithm(key)
                Dim ivLength As Integer = 0
                If Not m_blnUseDefaultInitializationVector Then
                    ivLength = algorithm.IV.Length
                    Dim iv(ivLength - 1) As Byte
                    Array.Copy(encryptedData.Bytes, iv, ivLength)
                    algorithm.IV = iv
                End If
                Using decryptor As System.Security.Cryptography.ICryptoTransform = algorithm.CreateDecryptor()
                    Return New Data(decryptor.TransformFinalBlock(encryptedData.Bytes, ivLength, encryptedData.Bytes.Length - ivLength))
                End Using
            End Using
        End Function

        ''' <summary>
        ''' The key's bytes hashed with SHA-256 give the 256-bit key; with the default
        ''' initialization vector, their MD5 hash gives the 128-bit vector.
        ''' </summary>
        Private Function NewAlgorithm(ByVal key As Data) As System.Security.Cryptography.SymmetricAlgorithm
            Dim algorithm As System.Security.Cryptography.SymmetricAlgorithm
            Select Case m_Provider
                Case Provider.Rijndael
                    algorithm = New System.Security.Cryptography.RijndaelManaged()
                Case Else
                    Throw New ArgumentException("Unknown provider: " & m_Provider.ToString)
            End Select
            algorithm.BlockSize = 128
            algorithm.Mode = System.Security.Cryptography.CipherMode.CBC
            algorithm.Padding = System.Security.Cryptography.PaddingMode.PKCS7
            Using sha As System.Security.Cryptography.SHA256 = System.Security.Cryptography.SHA256.Create()
                algorithm.Key = sha.ComputeHash(key.Bytes)
            End Using
            If m_blnUseDefaultInitializationVector Then
                Using md5 As System.Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create()
                    algorithm.IV = md5.ComputeHash(key.Bytes)
                End Using
            Else
                algorithm.GenerateIV()
            End If
            Return algorithm
        End Function

    End Class

    ''' <summary>Bytes to encrypt, decrypt or use as a key; text is UTF-8.</summary>
    Public Class Data

        Private m_Bytes As Byte() = New Byte() {}

        Public Sub New()
        End Sub

        Public Sub New(ByVal text As String)
            m_Bytes = System.Text.Encoding.UTF8.GetBytes(text)
        End Sub

        Public Sub New(ByVal bytes As Byte())
            m_Bytes = bytes
        End Sub

        Public ReadOnly Property Bytes() As Byte()
            Get
                Return m_Bytes
            End Get
        End Property

        Public Property Base64() As String
            Get
                Return Convert.ToBase64String(m_Bytes)
            End Get
            Set(ByVal value As String)
                m_Bytes = Convert.FromBase64String(value)
            End Set
        End Property

        Public Function ToBase64() As String
            Return Base64
        End Function

        ''' <summary>The bytes read as UTF-8 text.</summary>
        Public Overrides Function ToString() As String
            Return System.Text.Encoding.UTF8.GetString(m_Bytes)
        End Function

    End Class

End Namespace
