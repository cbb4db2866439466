Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Xunit

' The forms share the display, the registry and the open-form list, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the programs' forms as a user would: on this thread, with modal windows answered from
''' another thread.
''' </summary>
Module Driver

    ''' <summary>Runs a program of this machine and gives what it printed.</summary>
    Function Run(program As String, arguments As String) As String
        Dim info As New ProcessStartInfo(program, arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using proc = Process.Start(info)
            Dim output = proc.StandardOutput.ReadToEndAsync()
            If Not proc.WaitForExit(60000) Then proc.Kill()
            Assert.Equal(0, proc.ExitCode)
            Return output.Result.Trim()
        End Using
    End Function

End Module
