Imports System.Diagnostics
Imports System.IO
Imports Xunit

' The window tests share one X display and its keyboard focus, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs a built program as a person would: under Mono with one path, typing into its window
''' with xdotool on the test run's X display.
''' </summary>
Public Module WindowProgram

    Public Function NewFolder() As String
        Dim sFolder As String = Path.Combine(Path.GetTempPath(), "security" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(sFolder)
        Return sFolder
    End Function

    ''' <summary>
    ''' Starts sExe with sPath, focuses its window titled sTitle, sends each step to xdotool
    ''' ("type --delay 30 TEXT", "key KEYS", or CloseMessageBox) and waits for the program to end.
    ''' </summary>
    Public Sub Run(sExe As String, sTitle As String, sPath As String, ParamArray steps() As String)
        Dim sExePath As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, sExe)
        Using p As Process = Process.Start(New ProcessStartInfo("mono", """" & sExePath & """ """ & sPath & """") With {.UseShellExecute = False})
            Try
                Xdotool("search --sync --onlyvisible --maxdepth 1 --name ""^" & sTitle & "$"" windowfocus --sync")
                For Each sStep As String In steps
                    Xdotool(sStep)
                Next
                Assert.True(p.WaitForExit(60000), sExe & " did not end")
            Finally
                If Not p.HasExited Then p.Kill()
            End Try
        End Using
    End Sub

    ''' <summary>The step that waits for the program's message box (titled with its name) and presses Return.</summary>
    Public Function CloseMessageBox(sExe As String) As String
        Return "search --sync --onlyvisible --maxdepth 1 --name ""^" & Path.GetFileNameWithoutExtension(sExe) & "$"" windowfocus --sync key Return"
    End Function

    Private Sub Xdotool(sArgs As String)
        Using p As Process = Process.Start(New ProcessStartInfo("timeout", "30 xdotool " & sArgs) With {.UseShellExecute = False})
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, "xdotool " & sArgs & " failed")
        End Using
    End Sub
End Module
