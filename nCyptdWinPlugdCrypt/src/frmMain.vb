Imports nCryption
Imports System.IO
Public Class frmMain
    Public m_strPath As String = ""
    Public m_strExt As String = ""
    Private WithEvents objCrypt As New nCryption.Encryption
    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ProgressBar1.Maximum = 100
        ' Indexes follow the designer list: 0 Keep, 1 Delete, 2 Wipe.
        ComboBox1.SelectedIndex = 0
        Dim strArgs As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Application.CommandLineArgs
        ' Exactly one argument is required; otherwise the program ends.
        If strArgs.Count = 1 Then
            m_strPath = strArgs(0)
            lblFile.Text = Path.GetFileName(m_strPath)
            btnGo.Text = "dCrypt"
            Me.Text = "dCrypt"
        Else
            MsgBox("Incorrect number of arguments", vbCritical Or MsgBoxStyle.OkOnly, "nCryptd Error")
            End
        End If

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Mono still hands a disabled button its keys.
        If Not btnCancel.Enabled Then Exit Sub
        objCrypt = Nothing
        End
    End Sub

    Private Sub btnGo_Click(sender As Object, e As EventArgs) Handles btnGo.Click
        ' Progress lets clicks through while the files are processed, and Mono still hands a disabled
        ' button its keys, so neither button acts again once a run has started.
        If Not btnGo.Enabled Then Exit Sub
        btnGo.Enabled = False
        btnCancel.Enabled = False
        m_strExt = Path.GetExtension(m_strPath)
        ' An existing file or folder is handled as what it is. A path that is neither is taken for a
        ' single file when its extension has more than three characters, else for a folder.
        If File.Exists(m_strPath) Or (m_strExt.Length > 3 And Not Directory.Exists(m_strPath)) Then
            If File.Exists(m_strPath) Then
                If m_strExt = ".wnkl" Then
                    ' Strips the five characters of ".wnkl" to get the output name, e.g.
                    ' "C:\a\report.txt.wnkl" becomes "C:\a\report.txt".
                    Dim strBuild As String = m_strPath.Substring(0, m_strPath.Length - 5)
                    ' The .wnkl is touched only when it was decrypted.
                    If objCrypt.CryptFile(m_strPath, strBuild, txtPassword.Text, nCryption.Encryption.CryptoAction.ActionDecrypt) Then
                        Select Case ComboBox1.SelectedIndex
                            Case 1 'delete
                                Try
                                    File.Delete(m_strPath)
                                Catch ex As Exception
                                    MsgBox(ex.Message, MsgBoxStyle.Critical)
                                End Try

                            Case 2 'wipe
                                Try
                                    ' Wipe shows its own errors through Err, and the .wnkl is
                                    ' deleted only once it is wiped.
                                    If objCrypt.Wipe(m_strPath, 35) Then File.Delete(m_strPath)
                                Catch ex As Exception
                                    MsgBox(ex.Message, MsgBoxStyle.Critical)
                                End Try

                        End Select
                    End If

                Else
                    MsgBox("Incorrect File Type")
                End If
            Else
                MsgBox("File does not exist")
            End If
        Else
            'is dir
            If Directory.Exists(m_strPath) Then
                ' Only the folder's top level is searched.
                Dim strFiles() As String = Directory.GetFiles(m_strPath)
                For i = 0 To UBound(strFiles)
                    Me.m_strExt = Path.GetExtension(strFiles(i))
                    If m_strExt.Length > 3 Then
                        If m_strExt = ".wnkl" Then
                            Dim strBuild As String = strFiles(i).Substring(0, strFiles(i).Length - 5)
                            ' Files whose decrypted name already exists are skipped, so existing
                            ' output is never overwritten in folder mode.
                            If Not File.Exists(strBuild) Then
                                lblFile.Text = Path.GetFileName(strFiles(i))
                                If objCrypt.CryptFile(strFiles(i), strBuild, txtPassword.Text, nCryption.Encryption.CryptoAction.ActionDecrypt) Then
                                    Select Case ComboBox1.SelectedIndex
                                        Case 1 'delete
                                            Try
                                                File.Delete(strFiles(i))
                                            Catch ex As Exception
                                                MsgBox(ex.Message, MsgBoxStyle.Critical)
                                            End Try

                                        Case 2 'wipe
                                            Try
                                                If objCrypt.Wipe(strFiles(i), 35) Then File.Delete(strFiles(i))
                                            Catch ex As Exception
                                                MsgBox(ex.Message, MsgBoxStyle.Critical)
                                            End Try

                                    End Select
                                End If

                            End If
                        End If

                    End If
                Next
            Else
                MsgBox("Directory does not exist")
            End If
        End If
        End
    End Sub

    Private Sub objCrypt_Err(sError As String) Handles objCrypt.Err
        MsgBox(sError, MsgBoxStyle.Critical)
    End Sub

    Private Sub objCrypt_Progress(iPercent As Integer) Handles objCrypt.Progress
        ' Decryption runs on the UI thread, so DoEvents lets the bar repaint; values outside 0 to
        ' 100 would throw.
        Application.DoEvents()
        ProgressBar1.Value = iPercent
        Application.DoEvents()
    End Sub
End Class
