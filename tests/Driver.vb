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

    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>Makes the program's Form1 and shows it, so that its Load runs.</summary>
    Function ShowForm1(program As String) As Form
        Dim form As Form = Activator.CreateInstance(Type.GetType(program & ".Form1, " & program))
        form.Show()
        Return form
    End Function

    ''' <summary>A control or component of a form, or a field of a dialog, by its name.</summary>
    Function Part(owner As Object, name As String) As Object
        Dim ownerType = owner.GetType()
        Dim member = ownerType.GetProperty(name, Hidden)
        If member IsNot Nothing Then Return member.GetValue(owner)
        Return GetType(FileDialog).GetField(name, Hidden).GetValue(owner)
    End Function

    ''' <summary>Waits for a visible form whose caption or type is named so, then runs act on its thread.</summary>
    Function Answer(name As String, act As Func(Of Form, String)) As Task(Of String)
        Return Task.Run(Function()
                            Dim deadline = DateTime.Now.AddSeconds(60)
                            Do While DateTime.Now < deadline
                                For Each form In OpenForms()
                                    If form.Visible AndAlso (form.Text = name OrElse form.GetType().Name = name) Then
                                        Return CStr(form.Invoke(act, form))
                                    End If
                                Next
                                Thread.Sleep(100)
                            Loop
                            Throw New TimeoutException(name & " did not show")
                        End Function)
    End Function

    Private Function OpenForms() As Form()
        Try
            Return Application.OpenForms.Cast(Of Form)().ToArray()
        Catch ex As InvalidOperationException
            Return New Form() {}
        End Try
    End Function

    ''' <summary>Closes the next message box shown on any thread and gives its text.</summary>
    Function AnswerMessageBox() As Task(Of String)
        Return Answer("MessageBoxForm", Function(box)
                                            Dim text = CStr(box.GetType().GetField("msgbox_text", Hidden).GetValue(box))
                                            box.Close()
                                            Return text
                                        End Function)
    End Function

    ''' <summary>Clicks the part, which shows a message box on this thread, and gives the box's text.</summary>
    Function ClickForMessage(form As Form, name As String) As String
        Dim box = AnswerMessageBox()
        Part(form, name).PerformClick()
        Return box.Result
    End Function

    ''' <summary>Answers the form's open-file dialog with the file, or cancels it when file is Nothing.</summary>
    Function AnswerOpenDialog(form As Form, file As String) As Task(Of String)
        Dim dialog = Part(form, "ofd")
        Return Answer("Open", Function(shown)
                                  If file Is Nothing Then
                                      Part(dialog, "cancelButton").PerformClick()
                                  Else
                                      Part(dialog, "fileNameComboBox").Text = file
                                      Part(dialog, "openSaveButton").PerformClick()
                                  End If
                                  Return file
                              End Function)
    End Function

    ''' <summary>Handles this thread's window messages until the task has ended.</summary>
    Function Pump(task As Task(Of String)) As String
        Do Until task.Wait(20)
            Application.DoEvents()
        Loop
        Return task.Result
    End Function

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

    ''' <summary>Makes a one-second clip with a video and an audio stream in a new folder whose name has a space.</summary>
    Function MakeClip() As String
        Dim folder = Path.Combine(Path.GetTempPath(), "mp3 test " & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Dim clip = Path.Combine(folder, "clip.mp4")
        Run("ffmpeg", "-v error -f lavfi -i color=s=64x48:d=1 -f lavfi -i sine=d=1 -shortest """ & clip & """")
        Return clip
    End Function

End Module
