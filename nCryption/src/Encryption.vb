Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Holds three separate cipher helpers that share one pair of events: CryptFile streams whole files
''' through AES, the AES_ string pair and the Encrypt/Decrypt pair turn strings into Base64 text and
''' back, and Wipe overwrites a file's contents. Only CryptFile and Wipe raise Progress and Err; the
''' string methods either return an empty string or throw.
''' </summary>
Public Class Encryption
    ''' <summary>
    ''' CryptFile uses this to choose an encryptor or a decryptor; both directions go through a
    ''' CryptoStream in write mode, so decryption also happens as data is written.
    ''' </summary>
    Public Enum CryptoAction
        'Define an enumeration for CryptoStream Mode
        ActionEncrypt = 1
        ActionDecrypt = 2
    End Enum

    ''' <summary>
    ''' Progress carries a whole-number percent, and Err carries a message that starts with "Error:
    ''' ".
    ''' </summary>
    Public Event Progress(iPercent As Integer)
    Public Event Err(sError As String)

    Private strFileToEncrypt As String
    Private strFileToDecrypt As String
    Private strOutputEncrypt As String
    Private strOutputDecrypt As String
    ''' <summary>
    ''' CryptFile keeps its streams in these fields so that its Catch can close whichever ones were
    ''' opened before the failure.
    ''' </summary>
    Private fsInput As System.IO.FileStream
    Private fsOutput As System.IO.FileStream
    ''' <summary>
    ''' Hashes the password with SHA-512 and keeps the first 32 of the 64 bytes as a 256-bit key.
    ''' Each character becomes one byte through Asc and CByte; GetUpperBound is one less than the
    ''' length, so bytDataToHash has exactly one slot per character.
    ''' </summary>
    Private Function CreateKey(ByVal strPassword As String) As Byte()
        'Purpose: Generate a byte array from a String derived from UserKey
        Dim chrData() As Char = strPassword.ToCharArray
        Dim intLength As Integer = chrData.GetUpperBound(0)
        Dim bytDataToHash(intLength) As Byte

        For i As Integer = 0 To chrData.GetUpperBound(0)
            bytDataToHash(i) = CByte(Asc(chrData(i)))
        Next

        Dim SHA512 As New SHA512Managed
        Dim bytResult As Byte() = SHA512.ComputeHash(bytDataToHash)
        Dim bytKey(31) As Byte

        For i As Integer = 0 To 31
            bytKey(i) = bytResult(i)
        Next

        Return bytKey 'Return the key bytearray of 256 bit
    End Function
    ''' <summary>
    ''' Hashes the password the same way as CreateKey but keeps bytes 32 to 47, so the key and IV
    ''' come from separate parts of one hash; for example bytResult(32) becomes bytIV(0). The same
    ''' password therefore always gives the same key and IV.
    ''' </summary>
    Private Function CreateIV(ByVal strPassword As String) As Byte()
        'Purpose: Generate a byte array from a String derived from UserKey
        Dim chrData() As Char = strPassword.ToCharArray
        Dim intLength As Integer = chrData.GetUpperBound(0)
        Dim bytDataToHash(intLength) As Byte

        For i As Integer = 0 To chrData.GetUpperBound(0)
            bytDataToHash(i) = CByte(Asc(chrData(i)))
        Next

        Dim SHA512 As New SHA512Managed
        Dim bytResult As Byte() = SHA512.ComputeHash(bytDataToHash)
        Dim bytIV(15) As Byte

        For i As Integer = 32 To 47
            bytIV(i - 32) = bytResult(i)
        Next

        Return bytIV 'Return the IV bytearray of 128 bit
    End Function
    ''' <summary>
    ''' Returns True on success; on any exception it closes the open file streams, raises Err and
    ''' returns False instead of throwing.
    ''' </summary>
    Public Function CryptFile(sInputFile As String, sOutputFile As String, sPassword As String, Direction As CryptoAction) As Boolean
        Try
            fsInput = New System.IO.FileStream(sInputFile, FileMode.Open, FileAccess.Read)
            fsOutput = New System.IO.FileStream(sOutputFile, FileMode.OpenOrCreate, FileAccess.Write)
            ' OpenOrCreate does not shorten an existing file, so without this step an older,
            ' longer file would keep its old tail after the new data.
            fsOutput.SetLength(0) 'make sure fsOutput is empty

            Dim bytBuffer() As Byte = New Byte(4096) {}
            Dim lngBytesProcessed As Long = 0
            Dim lngFileLength As Long = fsInput.Length
            Dim intBytesInCurrentBlock As Integer
            Dim csCryptoStream As CryptoStream
            ' RijndaelManaged defaults to a 128-bit block with CBC and PKCS7 padding, which
            ' matches the 16-byte IV; the 32-byte key selects AES-256.
            Dim cspRijndael As New RijndaelManaged
            Dim bytKey() As Byte = CreateKey(sPassword)
            Dim bytIV() As Byte = CreateIV(sPassword)

            ' Any other Direction value leaves csCryptoStream unset, so the first Write fails and
            ' the Catch reports it through Err.
            Select Case Direction
                Case CryptoAction.ActionEncrypt
                    csCryptoStream = New CryptoStream(fsOutput, cspRijndael.CreateEncryptor(bytKey, bytIV), CryptoStreamMode.Write)
                Case CryptoAction.ActionDecrypt
                    csCryptoStream = New CryptoStream(fsOutput, cspRijndael.CreateDecryptor(bytKey, bytIV), CryptoStreamMode.Write)
            End Select

            ' Reads up to 4096 bytes at a time and reports the share of input done; for a
            ' 10000-byte file, Progress gives 41, 82 and then 100. An empty file skips the loop
            ' and raises no Progress.
            While lngBytesProcessed < lngFileLength
                intBytesInCurrentBlock = fsInput.Read(bytBuffer, 0, 4096)
                csCryptoStream.Write(bytBuffer, 0, intBytesInCurrentBlock)
                lngBytesProcessed = lngBytesProcessed + intBytesInCurrentBlock
                RaiseEvent Progress(CInt(lngBytesProcessed / lngFileLength * 100))
            End While

            ' Closing the CryptoStream writes the final padded block to fsOutput, so it must come
            ' before fsOutput.Close. Encrypted output grows to the next multiple of 16 bytes, and
            ' an input that is already a multiple gains a full extra block.
            csCryptoStream.Close()
            fsInput.Close()
            fsOutput.Close()
        Catch ex As Exception
            If fsInput IsNot Nothing Then fsInput.Close()
            If fsOutput IsNot Nothing Then fsOutput.Close()
            RaiseEvent Err("Error: " & ex.Message)
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Builds a 32-byte key from the 16-byte MD5 of the password: the first copy fills bytes 0 to
    ''' 15 and the second writes bytes 15 to 30, so byte 15 ends up holding temp(0) and byte 31
    ''' stays zero. ECB mode uses no IV, so the same input and password always give the same Base64
    ''' text.
    ''' </summary>
    Public Function AES_Encrypt_String(input As String, pass As String) As String
        Dim AES As New RijndaelManaged 'call the AES function and set the boject
        Dim Hash_AES As New MD5CryptoServiceProvider 'set the Hashing system
        Dim encrypted As String = "" 'declare the final string which stores the result

        Try
            Dim hash(31) As Byte
            Dim temp() As Byte = Hash_AES.ComputeHash(ASCIIEncoding.ASCII.GetBytes(pass))
            Array.Copy(temp, 0, hash, 0, 16)
            Array.Copy(temp, 0, hash, 15, 16)
            AES.Key = hash
            AES.Mode = CipherMode.ECB
            Dim AESEncrypter As ICryptoTransform = AES.CreateEncryptor '.NET provides us with inbuilt encrypter 
            Dim Buffer As Byte() = ASCIIEncoding.ASCII.GetBytes(input) 'get the byte code of the string 
            ' ASCII encoding turns each non-ASCII character into '?' before encryption, so such
            ' characters are lost on a round trip. Any exception is swallowed and the empty
            ' starting string is returned.
            encrypted = Convert.ToBase64String(AESEncrypter.TransformFinalBlock(Buffer, 0, Buffer.Length)) 'encrypt the string 
            Return encrypted
        Catch ex As Exception

        End Try
        Return encrypted
    End Function
    ''' <summary>
    ''' Uses the same key layout and ECB mode as AES_Encrypt_String, so it reverses that method's
    ''' output when given the same password. Any failure, such as invalid Base64 or a padding error
    ''' from a wrong password, returns an empty string.
    ''' </summary>
    Public Function AES_Decrypt_String(input As String, pass As String) As String
        Dim AES As New RijndaelManaged 'call the AES function and set the object
        Dim Hash_AES As New MD5CryptoServiceProvider 'set the Hashing system
        Dim decrypted As String = "" 'declare the final string which stores the result

        Try
            Dim hash(31) As Byte
            Dim temp() As Byte = Hash_AES.ComputeHash(ASCIIEncoding.ASCII.GetBytes(pass))
            Array.Copy(temp, 0, hash, 0, 16)
            Array.Copy(temp, 0, hash, 15, 16)
            AES.Key = hash
            AES.Mode = CipherMode.ECB
            Dim AESDecrypter As ICryptoTransform = AES.CreateDecryptor '.NET provides us with inbuilt decrypter
            Dim Buffer As Byte() = Convert.FromBase64String(input)
            decrypted = ASCIIEncoding.ASCII.GetString(AESDecrypter.TransformFinalBlock(Buffer, 0, Buffer.Length))
            Return decrypted
        Catch ex As Exception

        End Try
        Return decrypted
    End Function
    ''' <summary>
    ''' A fixed 8-byte IV shared by both TripleDES methods; its length matches the 64-bit TripleDES
    ''' block, and changing it would stop older output from decrypting.
    ''' </summary>
    Private lbtVector As Byte() = New Byte(7) _
{&HF0, &H3, &H2D, &H1D, &H0, &H4C, &HAD, &H3B}

    ''' <summary>
    ''' Reverses Encrypt: it decodes the Base64, decrypts with TripleDES in its default CBC mode,
    ''' and reads the result as ASCII. The key is the 16-byte MD5 of the key string and the IV is
    ''' lbtVector. Unlike the AES string methods, it passes failures on to the caller.
    ''' </summary>
    Public Function Decrypt(ByVal sInputVal As String, ByVal lscryptoKey As String) As String

        Dim ldesProvider As New TripleDESCryptoServiceProvider
        Dim lMD5CryptoProvider As New MD5CryptoServiceProvider
        Dim lbtDataBuffer As Byte()


        Try
            lbtDataBuffer = Convert.FromBase64String(sInputVal)

            ldesProvider.Key = lMD5CryptoProvider.ComputeHash( _
                       Encoding.ASCII.GetBytes(lscryptoKey))
            ldesProvider.IV = lbtVector


            ' '' return decrypted value from the string

            Return (Encoding.ASCII.GetString(ldesProvider.CreateDecryptor().TransformFinalBlock( _
                                      lbtDataBuffer, 0, lbtDataBuffer.Length)))


        Catch ex As Exception

            Throw ex
        Finally
            ' Runs on success and on failure, clearing the providers' key material before the
            ' references are dropped.
            ldesProvider.Clear()

            lMD5CryptoProvider.Clear()

            ldesProvider = Nothing
            lMD5CryptoProvider = Nothing


        End Try


    End Function
    ''' <summary>
    ''' Derives the same key and IV as Decrypt, so only text encrypted with the same key string will
    ''' decrypt. The Base64 output decodes to the ASCII input padded to the next multiple of 8
    ''' bytes, and each Catch rethrows the error to the caller.
    ''' </summary>
    Public Function Encrypt(ByVal sInputVal As String, ByVal lscryptoKey As String) As String

        Dim ldesProvider As New TripleDESCryptoServiceProvider
        Dim lMD5CryptoProvider As New MD5CryptoServiceProvider
        Dim lbtDataBuffer As Byte()

        Try
            lbtDataBuffer = Encoding.ASCII.GetBytes(sInputVal)

            ldesProvider.Key = lMD5CryptoProvider.ComputeHash( _
                        Encoding.ASCII.GetBytes(lscryptoKey))
            ldesProvider.IV = lbtVector


            sInputVal = Convert.ToBase64String(ldesProvider.CreateEncryptor().TransformFinalBlock( _
                                      lbtDataBuffer, 0, lbtDataBuffer.Length))

            ' '' return crypted value to the calling method

            Return sInputVal

        Catch ex As System.Security.Cryptography.CryptographicException
            Throw ex
        Catch ex As FormatException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally
            ldesProvider.Clear()

            lMD5CryptoProvider.Clear()

            ldesProvider = Nothing
            lMD5CryptoProvider = Nothing

        End Try


    End Function

    Sub New()
    End Sub

    ''' <summary>
    ''' Raises Err and returns False if the file is missing or if any exception occurs. Each pass
    ''' reads the current file and rewrites it as text of alternating "0" and "1" characters, one
    ''' per byte read, followed by a line break.
    ''' </summary>
    Public Function Wipe(ByVal sFile As String, Optional ByVal intPasses As Integer = 10) As Boolean
        If My.Computer.FileSystem.FileExists(sFile) = True Then
            Dim currentPass As Integer = 0
            Try
                ' An intPasses of zero ends the loop at once without writing. Progress reports the
                ' passes completed, so pass 3 of 10 reports 30.
                Do Until currentPass = intPasses
                    currentPass += 1

                    Dim oStream As IO.StreamWriter
                    Dim bytes() As Byte
                    bytes = IO.File.ReadAllBytes(sFile)
                    Dim b As Byte
                    Dim flipflop As Integer = 0
                    Dim sb As New StringBuilder
                    For Each b In bytes
                        If flipflop = 0 Then
                            ' Assigning the strings "0" and "1" to a Byte converts them to the
                            ' numbers 0 and 1, and ToString then puts the digit into sb; the byte
                            ' read from the file is not kept.
                            b = "0"
                            flipflop = 1
                        Else
                            b = "1"
                            flipflop = 0
                        End If

                        sb.Append(b.ToString)
                    Next b
                    RaiseEvent Progress((currentPass / intPasses) * 100)

                    oStream = New IO.StreamWriter(sFile)
                    oStream.WriteLine(sb.ToString)
                    oStream.Close()

                Loop
            Catch ex As Exception
                RaiseEvent Err("Error: " & ex.Message)
                Return False
            End Try
            Return True
        Else
            RaiseEvent Err("Error: the file specified does not exist. Please check the file name and try again")
            Return False
        End If
    End Function

End Class
