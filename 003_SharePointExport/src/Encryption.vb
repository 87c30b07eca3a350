Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Encrypts the site URL and credentials kept in the sites file and in the activity. The key is
''' part of the code, so both the designer's user and the Workflow Server's account can decrypt a
''' site stored in the activity. The random IV is kept in front of the encrypted text.
''' </summary>
Public Class Encryption

    Private Shared ReadOnly Key() As Byte = Encoding.ASCII.GetBytes("Altador Toolkit SharePointExport")

    Public Shared Function EncryptData(ByVal text As String) As Byte()
        Using algorithm As Aes = Aes.Create()
            algorithm.Key = Key
            Dim data() As Byte = Encoding.UTF8.GetBytes(text)
            Dim encrypted() As Byte = algorithm.CreateEncryptor().TransformFinalBlock(data, 0, data.Length)
            Return algorithm.IV.Concat(encrypted).ToArray()
        End Using
    End Function

    ''' <summary>
    ''' Nothing, a value never set, gives String.Empty.
    ''' </summary>
    Public Shared Function DecryptData(ByVal data() As Byte) As String
        If data Is Nothing Then
            Return String.Empty
        End If
        Using algorithm As Aes = Aes.Create()
            algorithm.Key = Key
            algorithm.IV = data.Take(16).ToArray()
            Return Encoding.UTF8.GetString(algorithm.CreateDecryptor().TransformFinalBlock(data, 16, data.Length - 16))
        End Using
    End Function

End Class
