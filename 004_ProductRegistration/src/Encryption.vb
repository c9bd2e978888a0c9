Imports System.Security.Cryptography
Imports System.Text

Namespace Global.Encription_Module

    ''' <summary>
    ''' Symmetric encryption of text, used by clReg.encriptThis and clReg.decriptThis
    ''' </summary>
    Public Class Encryption

        ''' <summary>
        ''' Bytes to encrypt or decrypt, made from text or from a byte array
        ''' </summary>
        Public Class Data
            Private bData() As Byte

            Public Sub New(ByVal text As String)
                bData = Encoding.UTF8.GetBytes(text)
            End Sub
            Public Sub New(ByVal bytes() As Byte)
                bData = bytes
            End Sub
            Public ReadOnly Property Bytes() As Byte()
                Get
                    Return bData
                End Get
            End Property
            Public Function ToBase64() As String
                Return Convert.ToBase64String(bData)
            End Function
            Public Overrides Function ToString() As String
                Return Encoding.UTF8.GetString(bData)
            End Function
        End Class

        ''' <summary>
        ''' Encrypts and decrypts Data with a key made from a password
        ''' </summary>
        Public Class Symmetric
            Public Enum Provider
                RinjndaelManaged
            End Enum

            ' The fixed vector makes the same text and password always give the same cipher text
            Private Shared ReadOnly bDefaultIV() As Byte = Encoding.ASCII.GetBytes("Rijndael-Default")
            Private oAlgorithm As SymmetricAlgorithm

            Public Sub New(ByVal cryptoProvider As Provider, ByVal useDefaultInitializationVector As Boolean)
                oAlgorithm = New RijndaelManaged
                If useDefaultInitializationVector Then
                    oAlgorithm.IV = bDefaultIV
                End If
            End Sub

            Public Function Encrypt(ByVal plainData As Data, ByVal password As Data) As Data
                Return Transform(oAlgorithm.CreateEncryptor(KeyFrom(password), oAlgorithm.IV), plainData)
            End Function

            ' A wrong password fails the padding check and throws
            Public Function Decrypt(ByVal encryptedData As Data, ByVal password As Data) As Data
                Return Transform(oAlgorithm.CreateDecryptor(KeyFrom(password), oAlgorithm.IV), encryptedData)
            End Function

            Private Shared Function KeyFrom(ByVal password As Data) As Byte()
                Using oHash As New SHA256Managed
                    Return oHash.ComputeHash(password.Bytes)
                End Using
            End Function

            Private Shared Function Transform(ByVal oTransform As ICryptoTransform, ByVal inData As Data) As Data
                Using oTransform
                    Return New Data(oTransform.TransformFinalBlock(inData.Bytes, 0, inData.Bytes.Length))
                End Using
            End Function
        End Class

    End Class

End Namespace
