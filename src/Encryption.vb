Namespace Encryption

    'Cifrado simetrico de datos (claves guardadas y similares)
    Public Class Symmetric

        ''' <summary>
        ''' The member name is passed as a string to SymmetricAlgorithm.Create, so each member must
        ''' match a name Create recognizes.
        ''' </summary>
        Public Enum Provider
            Rijndael
        End Enum

        ''' <summary>
        ''' Encrypt and Decrypt both use this instance; the IV is fixed once here, while the key is
        ''' supplied on each call.
        ''' </summary>
        Private ReadOnly m_algoritmo As System.Security.Cryptography.SymmetricAlgorithm

        ''' <summary>
        ''' When useDefaultInitializationVector is False, the IV is the one the algorithm generated,
        ''' so only this same instance can decrypt what it encrypted.
        ''' </summary>
        Public Sub New(ByVal inProvider As Provider, ByVal useDefaultInitializationVector As Boolean)
            m_algoritmo = System.Security.Cryptography.SymmetricAlgorithm.Create(inProvider.ToString)
            If useDefaultInitializationVector Then
                'vector fijo: lo cifrado en una ejecucion se descifra en otra
                m_algoritmo.IV = New Byte(m_algoritmo.BlockSize \ 8 - 1) {}
            End If
        End Sub

        Public Function Encrypt(ByVal inData As Data, ByVal inKey As Data) As Data
            ' Encrypt and Decrypt must receive the same key bytes; FitKey lets a key of any length
            ' be used.
            Return Transform(m_algoritmo.CreateEncryptor(FitKey(inKey), m_algoritmo.IV), inData)
        End Function

        Public Function Decrypt(ByVal inData As Data, ByVal inKey As Data) As Data
            Return Transform(m_algoritmo.CreateDecryptor(FitKey(inKey), m_algoritmo.IV), inData)
        End Function

        'La clave se rellena con ceros o se corta al tamaño valido mas cercano del algoritmo
        Private Function FitKey(ByVal inKey As Data) As Byte()
            Dim bytKey() As Byte = inKey.Bytes
            ' Only the first legal size range is used; for Rijndael it is 128 to 256 bits in steps
            ' of 64. An 80-bit key stops at 128 bits, and a 320-bit key climbs 128→192→256, then
            ' stops at the maximum.
            Dim size As System.Security.Cryptography.KeySizes = m_algoritmo.LegalKeySizes(0)
            Dim largo As Integer = size.MinSize
            While largo < bytKey.Length * 8 AndAlso largo < size.MaxSize
                largo += size.SkipSize
            End While
            ' ReDim Preserve pads with zero bytes or drops trailing bytes, so a 10-byte key
            ' becomes 16 bytes and a 40-byte key becomes 32.
            ReDim Preserve bytKey(largo \ 8 - 1)
            Return bytKey
        End Function

        Private Shared Function Transform(ByVal transformador As System.Security.Cryptography.ICryptoTransform, ByVal inData As Data) As Data
            ' Using disposes the transform after this one call, and each Encrypt or Decrypt
            ' creates a fresh one.
            Using transformador
                ' The whole buffer goes through in one call, which adds padding when encrypting
                ' and removes it when decrypting; a wrong key or damaged input throws here.
                Return New Data With {.Bytes = transformador.TransformFinalBlock(inData.Bytes, 0, inData.Bytes.Length)}
            End Using
        End Function

    End Class

    Public Class Data

        ''' <summary>
        ''' Starts as an empty array, so Base64 and ToString work on a Data built with the empty
        ''' constructor.
        ''' </summary>
        Friend Property Bytes As Byte() = New Byte() {}

        Public Sub New()
        End Sub

        Public Sub New(ByVal texto As String)
            Bytes = System.Text.Encoding.UTF8.GetBytes(texto)
        End Sub

        Public Property Base64 As String
            Get
                Return System.Convert.ToBase64String(Bytes)
            End Get
            Set(ByVal value As String)
                ' Text that is not valid base64 throws a FormatException here.
                Bytes = System.Convert.FromBase64String(value)
            End Set
        End Property

        Public Function ToBase64() As String
            Return Base64
        End Function

        Public Overrides Function ToString() As String
            Return System.Text.Encoding.UTF8.GetString(Bytes)
        End Function

    End Class

End Namespace
