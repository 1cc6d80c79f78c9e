Imports nCryption

' Encrypts a text with each of nCryption's two string ciphers and decrypts it back.
' Usage: mono nCryptionExample.exe PASSWORD TEXT
Module Program
    Sub Main(args As String())
        Dim objCrypt As New Encryption
        Dim sAes As String = objCrypt.AES_Encrypt_String(args(1), args(0))
        Console.WriteLine("AES:        " & sAes)
        Console.WriteLine("back:       " & objCrypt.AES_Decrypt_String(sAes, args(0)))
        Dim sTripleDes As String = objCrypt.Encrypt(args(1), args(0))
        Console.WriteLine("Triple DES: " & sTripleDes)
        Console.WriteLine("back:       " & objCrypt.Decrypt(sTripleDes, args(0)))
    End Sub
End Module
