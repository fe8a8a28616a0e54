Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Rijndael decryption of the check images that the WsCheques service hands out. The IV and the
''' key come as text, and their lengths set the block and key sizes: QuitCif passes 32 characters
''' (a 256-bit block) and 16 characters (a 128-bit key).
''' </summary>
Public Class AES

    ''' <summary>
    ''' On failure msg gets the reason and the exception goes on to the caller.
    ''' </summary>
    Public Function Decrypt(ByVal data() As Byte, ByVal iv As String, ByVal key As String, ByRef msg As String) As Byte()
        Try
            Using rijndael As New RijndaelManaged()
                rijndael.BlockSize = iv.Length * 8
                rijndael.KeySize = key.Length * 8
                rijndael.Mode = CipherMode.CBC
                rijndael.Padding = PaddingMode.PKCS7
                Using decryptor As ICryptoTransform = rijndael.CreateDecryptor(Encoding.ASCII.GetBytes(key), Encoding.ASCII.GetBytes(iv))
                    Return decryptor.TransformFinalBlock(data, 0, data.Length)
                End Using
            End Using
        Catch ex As Exception
            msg = ex.Message
            Throw
        End Try
    End Function

End Class
