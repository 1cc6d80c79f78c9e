Imports System.IO
Imports System.Security.Cryptography
Imports nCryption
Imports Xunit

''' <summary>
''' Checks the nCryption Encryption class directly, without any window: file encryption and
''' decryption through CryptFile with its Progress and Err events, the AES and Triple DES string
''' round trips, and Wipe. Each test builds its own Encryption and temporary files, and attaches its
''' handlers with AddHandler before the calls whose events it records.
''' </summary>
Public Class EncryptionTests

    ''' <summary>
    ''' Path.GetTempFileName creates an empty file under a fresh name, and its content is then
    ''' replaced with the given bytes.
    ''' </summary>
    Private Shared Function TempFile(bytes As Byte()) As String
        Dim sPath As String = Path.GetTempFileName()
        File.WriteAllBytes(sPath, bytes)
        Return sPath
    End Function

    <Fact>
    Public Sub CryptFileEncryptsAndDecryptsBackOnlyWithTheSamePassword()
        ' VB array bounds are inclusive, so this holds 9999 bytes; the fixed seed 7 gives the same
        ' content on every run.
        Dim original(9998) As Byte
        Call New Random(7).NextBytes(original)
        Dim sPlain As String = TempFile(original)
        Dim sCrypt As String = sPlain & ".wnkl"
        Dim objCrypt As New Encryption
        ' Starting at -1 lets the assertion below show both that Progress was raised and that its
        ' last value was 100.
        Dim lastProgress As Integer = -1
        AddHandler objCrypt.Progress, Sub(i) lastProgress = i

        objCrypt.CryptFile(sPlain, sCrypt, "secret", Encryption.CryptoAction.ActionEncrypt)
        Assert.Equal(100, lastProgress)
        ' A result unequal to the original shows the .wnkl is not a plain copy.
        Assert.NotEqual(original, File.ReadAllBytes(sCrypt))

        objCrypt.CryptFile(sCrypt, sPlain & ".back", "secret", Encryption.CryptoAction.ActionDecrypt)
        Assert.Equal(original, File.ReadAllBytes(sPlain & ".back"))

        Dim sError As String = Nothing
        ' Err is hooked only here, so sError records just what the wrong-password call reports.
        AddHandler objCrypt.Err, Sub(s) sError = s
        ' With another password the padding check fails, is reported, and the output is left unfinished.
        Assert.False(objCrypt.CryptFile(sCrypt, sPlain & ".wrong", "other", Encryption.CryptoAction.ActionDecrypt))
        Assert.NotNull(sError)
        ' The original was 9999 bytes, so any other length shows the output was not completed.
        Assert.NotEqual(original.Length, New FileInfo(sPlain & ".wrong").Length)
    End Sub

    <Fact>
    Public Sub AesStringRoundTripsWithTheSamePassword()
        Dim objCrypt As New Encryption
        Dim sCipher As String = objCrypt.AES_Encrypt_String("meet me at noon", "pass")
        Assert.NotEqual("meet me at noon", sCipher)
        Assert.Equal("meet me at noon", objCrypt.AES_Decrypt_String(sCipher, "pass"))
    End Sub

    <Fact>
    Public Sub TripleDesRoundTripsAndRefusesAnotherKey()
        Dim objCrypt As New Encryption
        Dim sCipher As String = objCrypt.Encrypt("meet me at noon", "key")
        Assert.NotEqual("meet me at noon", sCipher)
        Assert.Equal("meet me at noon", objCrypt.Decrypt(sCipher, "key"))
        ' Unlike CryptFile, which returns False and raises Err, the Triple DES string decrypt
        ' throws on a wrong key.
        Assert.Throws(Of CryptographicException)(Function() objCrypt.Decrypt(sCipher, "another key"))
    End Sub

    <Fact>
    Public Sub WipeOverwritesEveryByteAndReportsAMissingFile()
        Dim sFile As String = TempFile(Text.Encoding.ASCII.GetBytes("top secret content"))
        Dim objCrypt As New Encryption
        Dim sError As String = Nothing
        AddHandler objCrypt.Err, Sub(s) sError = s

        ' Three passes are used here; the forms ask for 35.
        Assert.True(objCrypt.Wipe(sFile, 3))
        ' After wiping, the file holds only '0' and '1' characters, with optional trailing
        ' whitespace.
        Assert.Matches("^[01]+\s*$", File.ReadAllText(sFile))
        Assert.Null(sError)

        ' This call gives no pass count; a missing file makes Wipe return False and raise Err.
        Assert.False(objCrypt.Wipe(sFile & ".missing"))
        Assert.NotNull(sError)
    End Sub
End Class
