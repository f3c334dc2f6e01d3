Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Cifra cada registro de DSD.reg y events.reg con AES. La clave es el SHA-256 de la frase, cada
''' texto lleva su propio IV delante y el resultado va en Base64 para ocupar una sola linea.
''' </summary>
Module Encriptador

    Public Function AES_Encrypt(ByVal input As String, ByVal pass As String) As String
        Using cifrador As Aes = Aes.Create()
            cifrador.Key = SHA256.Create().ComputeHash(Encoding.UTF8.GetBytes(pass))
            cifrador.GenerateIV()
            Dim datos As Byte() = Encoding.UTF8.GetBytes(input)
            Dim cifrado As Byte() = cifrador.CreateEncryptor().TransformFinalBlock(datos, 0, datos.Length)
            Dim salida(cifrador.IV.Length + cifrado.Length - 1) As Byte
            cifrador.IV.CopyTo(salida, 0)
            cifrado.CopyTo(salida, cifrador.IV.Length)
            Return Convert.ToBase64String(salida)
        End Using
    End Function

    ''' <summary>
    ''' Lanza una excepcion si la linea no es un texto cifrado con la misma frase.
    ''' </summary>
    Public Function AES_Decrypt(ByVal input As String, ByVal pass As String) As String
        Dim datos As Byte() = Convert.FromBase64String(input)
        Using cifrador As Aes = Aes.Create()
            cifrador.Key = SHA256.Create().ComputeHash(Encoding.UTF8.GetBytes(pass))
            cifrador.IV = datos.Take(16).ToArray()
            Return Encoding.UTF8.GetString(cifrador.CreateDecryptor().TransformFinalBlock(datos, 16, datos.Length - 16))
        End Using
    End Function

End Module
