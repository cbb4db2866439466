' Converts a chosen media file to MP3 by running ffmpeg.exe from the application folder. Button1
' picks the input and derives the output path, and Button3 checks both paths before starting
' BackgroundWorker1. DoWork starts Timer1 and then runs startConversion on the worker thread.
' startConversion sets ProgressBar1.Maximum to a byte estimate taken from ffmpeg's Duration line.
' While the start flag is set, Timer1 copies the output file's growing size into the bar.
Imports System.IO

Namespace WindowsApplication1
Public Class Form1

    ''' <summary>
    ''' True only while startConversion runs; Timer1_Tick reads it to decide whether to poll the
    ''' output file.
    ''' </summary>
    Public start As Boolean

    ''' <summary>
    ''' One Process object is reused for every conversion; startConversion gives it new StartInfo
    ''' each time.
    ''' </summary>
    Private proc As New Process()

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Any error, such as an empty file name, skips only that statement, so TextBox2 can keep
        ' its earlier text.
        On Error Resume Next
        ofd.Filter = "Medya Dosyaları (Müzik ve Video)|*.mp3;*.wma;*.m3u;*.avi;*.mp4;*.mpg;*.3gp;*.flv;*.asf;*.wmv;*.asx;*.wav;*.swf;*.mkv|Tümü (*.*)|*.*"

        ofd.ShowDialog()

        Me.TextBox1.Text = ofd.FileName
        Dim dosyaBilgi As New System.IO.FileInfo(TextBox1.Text)
        Dim dosyaAdi As String
        dosyaAdi = System.IO.Path.GetFileNameWithoutExtension(Me.TextBox1.Text)
        ' The output goes beside the input, e.g. D:\v\clip.avi gives D:\v\clip.mp3. An .mp3 input
        ' gives its own path, which Convert refuses.
        Me.TextBox2.Text = dosyaBilgi.Directory.FullName & "\" & dosyaAdi & ".mp3"


    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' The timer is started first because startConversion blocks this thread until ffmpeg
        ' exits.
        Timer1.Start()
        startConversion()


    End Sub

    Private Sub BackgroundWorker1_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        Me.ProgressBar1.Value = 0
        Me.ProgressBar1.Value = e.ProgressPercentage
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Turns off the cross-thread check, so controls touched from the worker thread do not
        ' throw.
        Form.CheckForIllegalCrossThreadCalls = False
        If start = True Then
            If IO.File.Exists(TextBox2.Text) = True Then
                Dim file As IO.FileInfo = New IO.FileInfo(TextBox2.Text)
                ' The value is the output size in bytes, capped at Maximum, a byte estimate. The
                ' designer starts it at 1,000,000,000.
                ProgressBar1.Value = Math.Min(file.Length, ProgressBar1.Maximum)
            End If
        End If

    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        pencere()


    End Sub
    ''' <summary>
    ''' Returns 0 on success and 1 when ffmpeg ends with a nonzero exit code.
    ''' </summary>
    Public Function startConversion() As Object
        On Error Resume Next

        start = True
        Dim inputfile As String
        Dim outputfile As String
        Dim line As String
        Dim args As String


        Form.CheckForIllegalCrossThreadCalls = False

        ' Quotes are stripped because args wraps each path in quotes.
        inputfile = TextBox1.Text.Replace(Chr(34), "")
        outputfile = TextBox2.Text.Replace(Chr(34), "")

        Dim ffmpegpath As String
        ffmpegpath = Application.StartupPath & "\ffmpeg.exe"

        Dim qscale As Integer = 15
        ' For D:\v\clip.avi this gives -i "D:\v\clip.avi" -ar 22050 -qscale 15 -y "D:\v\clip.mp3".
        ' -ar sets a 22050 Hz sample rate, and -y overwrites an existing output.
        args = " -i " & Chr(34) & inputfile & Chr(34) & " -ar 22050 -qscale " & qscale & " -y " & Chr(34) & outputfile & Chr(34)

        Dim info As New ProcessStartInfo()
        info.FileName = ffmpegpath
        info.Arguments = args
        ' Redirecting the streams requires UseShellExecute to be False.
        info.UseShellExecute = False
        info.WindowStyle = ProcessWindowStyle.Hidden
        info.RedirectStandardError = True
        info.RedirectStandardOutput = True
        info.CreateNoWindow = True

        proc.StartInfo = info
        proc.Start()
        ' ffmpeg writes its stream info, including the Duration line, to standard error.
        Dim errorReader As StreamReader = proc.StandardError
        Do


            line = errorReader.ReadLine 'cikis bilgisinden okumayi baslat.

            If line.Contains("Duration") = True Then

                Me.ProgressBar1.Maximum = zaman(line)
            End If

            ' And binds tighter than Or, and VB treats Nothing as equal to "". So the loop ends at
            ' the first empty line or at the end of the stream.
            If proc.HasExited And line = Nothing Or line = "" Then Exit Do
        Loop
        ' exitCode stays -1 when ffmpeg.exe could not be started.
        Dim exitCode As Integer = -1
        proc.WaitForExit()
        exitCode = proc.ExitCode
        If exitCode <> 0 Then
            start = False
            MsgBox("Conversion failed", MsgBoxStyle.Critical)
            Return 1
        End If
        ' Fills the bar, because the estimate rarely matches the real size.
        If Not Me.ProgressBar1.Value = Me.ProgressBar1.Maximum Then
            Me.ProgressBar1.Value = Me.ProgressBar1.Maximum
        End If
        start = False

        MsgBox("Completed")
        Return 0
    End Function


    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' The checks run in order, and the first one that fails shows its message. LCase makes the
        ' overwrite check ignore case.
        If Me.TextBox1.Text = "" Then
            MsgBox("First add a video file to convert", MsgBoxStyle.Critical)
        ElseIf Me.TextBox2.Text = "" Then
            MsgBox("Choose an output folder", MsgBoxStyle.Critical)
        ElseIf LCase(Me.TextBox2.Text) = LCase(Me.TextBox1.Text) Then
            MsgBox("The output would overwrite the input file", MsgBoxStyle.Critical)
        Else
            ' RunWorkerAsync would throw while a conversion runs, so a click then starts nothing.
            If Not Me.BackgroundWorker1.IsBusy Then Me.BackgroundWorker1.RunWorkerAsync()

        End If
    End Sub
    ''' <summary>
    ''' Returns an estimated MP3 size in bytes; hours and minutes count, seconds are dropped.
    ''' "Duration: 01:05:20.00" has hours " 01" and minutes "05", giving (1*60+5)*504843.8 =
    ''' 32,814,847. Late binding turns the strings into numbers.
    ''' </summary>
    Private Function zaman(ByVal text As String)
        ' "  Duration: 00:00:42.10, start..." splits into "  Duration", " 00", "00", "42.10".
        ' The MP3 takes about 504843.8 bytes a minute; under a minute counts as one.
        Dim parts() As String = text.Split(",")

        Dim durationText As String = parts(0)
        Dim timeParts() As String = durationText.Split(":")
        ' Index 1 is the hour field, which keeps the space that followed "Duration:".
        If timeParts(1) = " 00" Then

            If timeParts(2) <> "00" Then
                Return timeParts(2) * 504843.8
            Else
                Return 504843.8

            End If
        Else
            Return (timeParts(1) * 60 + timeParts(2)) * 504843.8
        End If


    End Function


    Private Sub pencere()

        ' Runs once, from Form1_Load.
        WebBrowser1.Navigate("http://softwareblog.example/2012/12/download-pc-softwares.html")

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub YazılımİndirToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles YazılımİndirToolStripMenuItem.Click

    End Sub

    Private Sub YazılımİndirToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles YazılımİndirToolStripMenuItem1.Click

        Process.Start("http://www.homepage.example")

    End Sub

    Private Sub VideoMp3ConverterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VideoMp3ConverterToolStripMenuItem.Click
        MsgBox("Author:John Smith")


    End Sub

    ''' <summary>
    ''' End stops the whole application at once, including the worker thread.
    ''' </summary>
    Private Sub KapatToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KapatToolStripMenuItem.Click
        End
    End Sub
End Class
End Namespace
