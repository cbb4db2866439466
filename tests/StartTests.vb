Imports System.Threading
Imports Xunit

Public Class StartTests

    ''' <summary>Each built program, started as the README starts it, shows its window and ends by Program > Exit.</summary>
    <Theory, InlineData("VideoMp3"), InlineData("WindowsApplication1")>
    Public Sub StartsAndEndsFromProgramExit(program As String)
        ' The built exe runs under Mono from the test output folder; MONO_IOMAP=all lets Mono
        ' resolve Windows-style paths regardless of case and backslashes.
        Dim info As New ProcessStartInfo("mono", program & ".exe") With {.UseShellExecute = False, .WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory}
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Using proc = Process.Start(info)
            Try
                ' --sync waits until a visible window with exactly this title exists and prints
                ' its id.
                Dim window = Run("xdotool", "search --sync --onlyvisible --name ""^Video Mp3 Converter$""")
                Thread.Sleep(1000)
                ' Clicks are placed relative to the window: this one opens the Program menu, and
                ' the pauses let the menu draw.
                Run("xdotool", "mousemove --window " & window & " 48 15 click 1")
                Thread.Sleep(1000)
                Run("xdotool", "mousemove --window " & window & " 62 39 click 1")
                Assert.True(proc.WaitForExit(20000), "the program did not end")
                Assert.Equal(0, proc.ExitCode)
            Finally
                ' A program still running after a failed check is killed so it does not outlive
                ' the test.
                If Not proc.HasExited Then proc.Kill()
            End Try
        End Using
    End Sub

End Class
