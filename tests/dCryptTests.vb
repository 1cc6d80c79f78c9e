Imports System.IO
Imports nCryption
Imports Xunit

''' <summary>
''' Runs the built dCrypt program through its window with WindowProgram.Run and checks the files it
''' leaves. Inputs are written with the library's CryptFile under "Pass1", the same call nCrypt
''' makes, so these tests also check that both programs agree on the .wnkl format.
''' </summary>
Public Class dCryptTests
    Private Const Exe As String = "nCyptdWinPlugdCrypt.exe"

    ' Writes sFile's .wnkl, encrypted with "Pass1" as nCrypt does, and returns its path.
    Private Shared Function Encrypted(sFile As String, sText As String) As String
        ' The text goes to a side file, so sFile itself exists only once dCrypt writes it; the
        ' side file is then removed.
        File.WriteAllText(sFile & ".plain", sText)
        Call New Encryption().CryptFile(sFile & ".plain", sFile & ".wnkl", "Pass1", Encryption.CryptoAction.ActionEncrypt)
        File.Delete(sFile & ".plain")
        Return sFile & ".wnkl"
    End Function

    <Fact>
    Public Sub DecryptsAFileAndDeletesTheWnklOnlyWithItsPassword()
        Dim sFile As String = Path.Combine(NewFolder(), "report.txt")
        ' Two million characters keep decryption busy long enough for the keys typed during the
        ' run to arrive while it is still going.
        Dim sText As String = New String("x"c, 2000000)
        Dim sWnkl As String = Encrypted(sFile, sText)

        ' Focus starts in Password; Tab three times reaches the Original File list, and Shift+Tab
        ' from there the dCrypt button, pressed again with Space while the file is decrypted.
        Run(Exe, "dCrypt", sWnkl, "type --delay 30 Wrong", "key Tab Tab Tab Down shift+Tab Return", CloseMessageBox(Exe))
        ' With the wrong password the decryption fails, so the .wnkl is not deleted.
        Assert.True(File.Exists(sWnkl))

        Run(Exe, "dCrypt", sWnkl, "type --delay 30 Pass1", "key Tab Tab Tab Down shift+Tab Return space")
        Assert.False(File.Exists(sWnkl))
        Assert.Equal(sText, File.ReadAllText(sFile))
    End Sub

    <Fact>
    Public Sub DecryptsAFolderButLeavesExistingOutputAlone()
        Dim sFolder As String = NewFolder()
        Encrypted(Path.Combine(sFolder, "one.txt"), "first text")
        Encrypted(Path.Combine(sFolder, "two.txt"), "second text")
        ' two.txt is written after its .wnkl exists, so the folder run must skip that file instead
        ' of overwriting it.
        File.WriteAllText(Path.Combine(sFolder, "two.txt"), "already here")

        Run(Exe, "dCrypt", sFolder, "type --delay 30 Pass1", "key Tab Tab Return")

        Assert.Equal("first text", File.ReadAllText(Path.Combine(sFolder, "one.txt")))
        Assert.Equal("already here", File.ReadAllText(Path.Combine(sFolder, "two.txt")))
        ' Both .wnkl files remain, because Keep stays selected, giving two originals and two .wnkl
        ' files.
        Assert.Equal(4, Directory.GetFiles(sFolder).Length)
    End Sub

    <Fact>
    Public Sub RefusesAFileThatIsNotWnkl()
        Dim sFolder As String = NewFolder()
        ' ".text" has five characters, more than three, so the path is treated as a file, and
        ' since it is not ".wnkl" the Incorrect File Type message appears.
        File.WriteAllText(Path.Combine(sFolder, "notes.text"), "plain")

        Run(Exe, "dCrypt", Path.Combine(sFolder, "notes.text"), "type --delay 30 Pass1", "key Tab Tab Return", CloseMessageBox(Exe))

        ' The folder holds only the original, so nothing was written.
        Assert.Equal({Path.Combine(sFolder, "notes.text")}, Directory.GetFiles(sFolder))
        Assert.Equal("plain", File.ReadAllText(Path.Combine(sFolder, "notes.text")))
    End Sub
End Class
