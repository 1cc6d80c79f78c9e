Imports System.Collections.ObjectModel
Imports System.IO
Imports nCryption

Public Class frmMain
    Private WithEvents objCrypt As New Encryption
    Public m_strPath As String = ""
    Public m_strExt As String = ""

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.


        Try

            Dim sCommands As ReadOnlyCollection(Of String) = My.Application.CommandLineArgs

            ProgressBar1.Maximum = 100

            If sCommands.Count = 1 Then

                ComboBox1.Items.Add("Keep File")
                ComboBox1.Items.Add("Delete File")
                ComboBox1.Items.Add("Wipe File")
                ComboBox1.SelectedIndex = 0

                m_strPath = sCommands(0)
                lblFile.Text = Path.GetFileName(m_strPath)
                btnGo.Text = "nCrypt"
                Me.Text = "nCrypt"

            Else

                MsgBox("Incorrect number of arguments", MsgBoxStyle.Critical, "nCryptd Error")
                End

            End If

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical)

        End Try

    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click

        ' Mono still hands a disabled button its keys (and Escape to the CancelButton).
        If Not btnCancel.Enabled Then Exit Sub
        objCrypt = Nothing

        End

    End Sub

    ''' <summary>
    ''' Every path through here ends the application, so one click handles one run.
    ''' </summary>
    Private Sub btnGo_Click(sender As System.Object, e As System.EventArgs) Handles btnGo.Click

        ' Progress lets clicks through while the files are processed, and Mono still hands a disabled
        ' button its keys, so neither button acts again once a run has started.
        If Not btnGo.Enabled Then Exit Sub
        btnGo.Enabled = False
        btnCancel.Enabled = False

        m_strExt = Path.GetExtension(m_strPath)

        ' An existing file or folder is handled as what it is. A path that is neither is taken for
        ' a file when its extension, dot included, is longer than three characters, else a folder.
        If File.Exists(m_strPath) Or (m_strExt.Length > 3 And Not Directory.Exists(m_strPath)) Then
            If File.Exists(m_strPath) = True Then

                If txtConfirm.Text = txtPassword.Text And txtPassword.Text.Length > 0 Then

                    ' The encrypted copy is written beside the original with ".wnkl" appended;
                    ' the original is touched only when that worked.
                    If objCrypt.CryptFile(m_strPath, m_strPath & ".wnkl", txtPassword.Text, Encryption.CryptoAction.ActionEncrypt) Then

                        ' Indexes follow the order the items were added in New: 0 keep, 1 delete, 2
                        ' wipe.
                        Select Case ComboBox1.SelectedIndex

                            Case 1
                                Try
                                    File.Delete(m_strPath)
                                Catch ex As Exception
                                    MsgBox(ex.Message, MsgBoxStyle.Critical)
                                End Try

                            Case 2
                                Try
                                    ' Wipe shows its own errors through Err, and the original is
                                    ' deleted only once it is wiped.
                                    If objCrypt.Wipe(m_strPath, 35) Then File.Delete(m_strPath)

                                Catch ex As Exception
                                    MsgBox(ex.Message, MsgBoxStyle.Critical)
                                End Try

                            Case Else
                        End Select
                    End If

                Else

                    MsgBox("Password and Confirm Password must be the same", MsgBoxStyle.Exclamation)

                End If

            Else

                MsgBox("File does not exist")

            End If
        Else

            If Directory.Exists(m_strPath) = True Then
                Dim sFiles() As String = Directory.GetFiles(m_strPath)


                If txtConfirm.Text = txtPassword.Text And txtPassword.Text.Length > 0 Then

                    ' GetFiles lists only the top folder; an empty folder gives UBound -1 and no
                    ' passes.
                    For i = 0 To UBound(sFiles)
                        lblFile.Text = Path.GetFileName(sFiles(i))
                        m_strExt = Path.GetExtension(sFiles(i))
                        ' Every file is encrypted, whatever its extension, and touched only when
                        ' that worked.
                        If objCrypt.CryptFile(sFiles(i), sFiles(i) & ".wnkl", txtPassword.Text, Encryption.CryptoAction.ActionEncrypt) Then

                            Select Case ComboBox1.SelectedIndex
                                Case 1
                                    Try
                                        File.Delete(sFiles(i))
                                    Catch ex As Exception
                                        MsgBox(ex.Message, MsgBoxStyle.Critical)
                                    End Try

                                Case 2
                                    Try
                                        If objCrypt.Wipe(sFiles(i), 35) Then File.Delete(sFiles(i))

                                    Catch ex As Exception
                                        MsgBox(ex.Message, MsgBoxStyle.Critical)
                                    End Try

                            End Select
                        End If
                    Next
                Else

                    MsgBox("Password and Confirm Password must be the same", MsgBoxStyle.Exclamation)
                End If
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

        Application.DoEvents()
        ' Maximum is 100, so a value outside 0 to 100 makes this assignment throw.
        ProgressBar1.Value = iPercent
        Application.DoEvents()


    End Sub
End Class
