Imports System.IO
Imports nCryption
Imports Xunit

''' <summary>
''' Runs the built nCrypt program through its window and checks both the originals and the .wnkl
''' files it writes. Each run types the password into Password and Confirm, then chooses Keep,
''' Delete or the button with keys. Results are checked by decrypting with the library or by listing
''' the folder.
''' </summary>
Public Class nCryptTests
    Private Const Exe As String = "nCryptdWinPlug.exe"

    <Fact>
    Public Sub EncryptsAFileAndDeletesTheOriginal()
        Dim sFile As String = Path.Combine(NewFolder(), "report.txt")
        ' Inclusive bounds give 2000001 bytes, enough for the extra key presses to arrive while
        ' encryption runs.
        Dim original(2000000) As Byte
        Call New Random(3).NextBytes(original)
        File.WriteAllBytes(sFile, original)

        ' Focus starts in Password; Tab three times from Confirm reaches the Original File list,
        ' and Shift+Tab from there the nCrypt button, pressed again while the file is encrypted.
        Run(Exe, "nCrypt", sFile, "type --delay 30 Pass1", "key Tab", "type --delay 30 Pass1", "key Tab Tab Tab Down shift+Tab space space Escape")

        ' One Down from Keep selected Delete, so the original is gone.
        Assert.False(File.Exists(sFile))
        ' Decrypting back into the original's path compares the .wnkl's content with the bytes
        ' first written.
        Call New Encryption().CryptFile(sFile & ".wnkl", sFile, "Pass1", Encryption.CryptoAction.ActionDecrypt)
        Assert.Equal(original, File.ReadAllBytes(sFile))
    End Sub

    <Fact>
    Public Sub EncryptsEveryFileOfAFolder()
        Dim sFolder As String = NewFolder()
        ' "bare" has no extension and ".md" only three characters, yet a folder run encrypts every
        ' file.
        For Each sName As String In {"notes.txt", "short.md", "bare"}
            File.WriteAllText(Path.Combine(sFolder, sName), "text of " & sName)
        Next

        Run(Exe, "nCrypt", sFolder, "type --delay 30 Pass1", "key Tab", "type --delay 30 Pass1", "key Return")

        ' An ordinal sort makes the expected order independent of culture and of the order
        ' GetFiles returns.
        Assert.Equal({"bare", "bare.wnkl", "notes.txt", "notes.txt.wnkl", "short.md", "short.md.wnkl"}, Directory.GetFiles(sFolder).Select(AddressOf Path.GetFileName).OrderBy(Function(s) s, StringComparer.Ordinal))
        ' Keep stays selected, so each original is left unchanged.
        Assert.Equal("text of notes.txt", File.ReadAllText(Path.Combine(sFolder, "notes.txt")))
    End Sub

    <Fact>
    Public Sub DifferingPasswordsWriteNothing()
        Dim sFile As String = Path.Combine(NewFolder(), "report.txt")
        File.WriteAllText(sFile, "kept as it is")

        ' The two passwords differ, so the mismatch message is shown and closed and no .wnkl is
        ' written.
        Run(Exe, "nCrypt", sFile, "type --delay 30 Pass1", "key Tab", "type --delay 30 Pass2", "key Return", CloseMessageBox(Exe))

        Assert.False(File.Exists(sFile & ".wnkl"))
        Assert.Equal("kept as it is", File.ReadAllText(sFile))
    End Sub

    <Fact>
    Public Sub KeepsAndReportsAnOriginalThatCouldNotBeEncryptedOrDeleted()
        Dim sFile As String = Path.Combine(NewFolder(), "report.txt")
        File.WriteAllText(sFile, "kept as it is")
        ' One Down selects Delete; the same steps serve both runs below.
        Dim steps() As String = {"type --delay 30 Pass1", "key Tab", "type --delay 30 Pass1", "key Tab Tab Tab Down Return", CloseMessageBox(Exe)}

        ' A folder in the way of the .wnkl.
        Directory.CreateDirectory(sFile & ".wnkl")
        ' Encryption fails with the folder in the way, so the original is never deleted and the
        ' error is shown in the message box.
        Run(Exe, "nCrypt", sFile, steps)
        Assert.Equal("kept as it is", File.ReadAllText(sFile))

        ' An original that even root may not delete.
        Directory.Delete(sFile & ".wnkl")
        ' chattr +i makes the file immutable, so File.Delete throws and the form shows that
        ' exception's message.
        Process.Start("chattr", "+i " & sFile).WaitForExit()
        Try
            Run(Exe, "nCrypt", sFile, steps)
        Finally
            ' Cleared in Finally so the flag is removed even when the run fails.
            Process.Start("chattr", "-i " & sFile).WaitForExit()
        End Try
        Assert.Equal("kept as it is", File.ReadAllText(sFile))
        ' Here the encryption itself worked, so the .wnkl exists beside the kept original.
        Assert.True(File.Exists(sFile & ".wnkl"))
    End Sub
End Class
