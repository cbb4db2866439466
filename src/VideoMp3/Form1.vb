' Converts a chosen media file to MP3 by running ffmpeg.exe from the application folder, and shows
' progress from the size of the growing output file. Button1 picks the input and derives the
' output path. Button3 checks both paths and starts BackgroundWorker1, whose DoWork starts Timer1
' and runs startConversion. startConversion sets the shared start flag and reads ffmpeg's error
' stream for the Duration line, which zaman turns into an estimated byte count used as
' ProgressBar1.Maximum. While start is True, Timer1 copies the output file's size into the bar.
Imports System
Imports System.IO
Imports Microsoft.Win32
Imports System.Diagnostics


Namespace VideoMp3
Public Class Form1
    ''' <summary>
    ''' Set True by startConversion and back to False when it ends; Timer1_Tick updates the bar only
    ''' while it is True.
    ''' </summary>
    Public start As Boolean
    ''' <summary>
    ''' One Process object kept for the form's lifetime; each conversion assigns fresh start info to
    ''' it before starting it.
    ''' </summary>
    Dim proc As New Process
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        On Error Resume Next
        ofd.Filter = "Medya Dosyaları (Müzik ve Video)|*.mp3;*.wma;*.m3u;*.avi;*.mp4;*.mpg;*.3gp;*.flv;*.asf;*.wmv;*.asx;*.wav;*.swf;*.mkv|Tümü (*.*)|*.*"
        ofd.ShowDialog()
        TextBox1.Text = ofd.FileName
        ' For "C:\v\clip.mp4" the output becomes "C:\v\clip.mp3" in the same folder; an input that
        ' is already .mp3 gives the same path, which Button3_Click refuses.
        Dim oldAdı As New IO.FileInfo(TextBox1.Text)
        Dim yeniAdı As String = IO.Path.GetFileNameWithoutExtension(TextBox1.Text)
        TextBox2.Text = oldAdı.Directory.FullName & "\" & yeniAdı & ".mp3"
    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Timer1.Start()
        startConversion()
    End Sub

    Private Sub BackgroundWorker1_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        ProgressBar1.Value = 0
        ProgressBar1.Value = e.ProgressPercentage
    End Sub
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Control.CheckForIllegalCrossThreadCalls = False
        If start = True Then
            If System.IO.File.Exists(TextBox2.Text) Then
                Dim file As New System.IO.FileInfo(TextBox2.Text)
                ' The length is capped at Maximum so Value stays inside the bar's range, which
                ' comes from the Duration estimate.
                ProgressBar1.Value = Math.Min(file.Length, ProgressBar1.Maximum)
            End If
        End If
    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error Resume Next
        Dim fname_withOurExtension As String = LCase(IO.Path.GetFileName(Application.ExecutablePath))
        ' Creating the key first lets the writable OpenSubKey below find it; the value is named
        ' after the lowercase executable file name and written only when absent, so an existing
        ' value is kept.
        My.Computer.Registry.CurrentUser.CreateSubKey("SOFTWARE\Microsoft\Internet Explorer\Main\FeatureControl\FEATURE_BROWSER_EMULATION").Close()
        Dim rk As Microsoft.Win32.RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Internet Explorer\Main\FeatureControl\FEATURE_BROWSER_EMULATION", True)
        If rk.GetValue(fname_withOurExtension) Is Nothing Then
            rk.SetValue(fname_withOurExtension, 11001, Microsoft.Win32.RegistryValueKind.DWord)
        End If
        rk.Close()
        pencere()
    End Sub


    Public Function startConversion()
        On Error Resume Next
        start = True
        Control.CheckForIllegalCrossThreadCalls = False
        Dim tomp3 As String
        Dim ffmpegpath As String
        Dim Input As String = TextBox1.Text
        Dim Output As String = TextBox2.Text
        Dim sonuc As String
        ffmpegpath = Application.StartupPath & "\ffmpeg.exe"
        Dim qscale As Integer = 15
        ' Quotes are stripped from both paths and each is wrapped in quotes, so paths with spaces
        ' stay single arguments; -y lets ffmpeg overwrite an existing output file.
        tomp3 = " -i " & Chr(34) & Input.Replace(Chr(34), "") & Chr(34) & " -ar 22050 -qscale " & qscale & " -y " & Chr(34) & Output.Replace(Chr(34), "") & Chr(34)
        Dim procInfo As New ProcessStartInfo
        procInfo.FileName = ffmpegpath
        procInfo.Arguments = tomp3
        procInfo.UseShellExecute = False
        procInfo.WindowStyle = ProcessWindowStyle.Hidden
        ' ffmpeg writes its log, including the Duration line, to standard error, which the loop
        ' below reads line by line.
        procInfo.RedirectStandardError = True
        procInfo.RedirectStandardOutput = True
        procInfo.CreateNoWindow = True
        proc.StartInfo = procInfo

        proc.Start()
        Dim br As IO.StreamReader = proc.StandardError

        ' And binds tighter than Or, and VB compares Nothing equal to an empty string, so the loop
        ' ends at the first empty line or at the end of the stream.
        Do



            If BackgroundWorker1.CancellationPending = True Then Exit Do

            sonuc = br.ReadLine
            If sonuc.Contains("Duration") = True Then
                ProgressBar1.Maximum = zaman(sonuc)
            End If


        Loop Until proc.HasExited And sonuc = Nothing Or sonuc = ""
        ' The exit code stays -1 when ffmpeg.exe could not be started.
        Dim exitCode As Integer = -1
        proc.WaitForExit()
        exitCode = proc.ExitCode
        If Not exitCode = 0 Then
            start = False
            MsgBox("Conversion failed", MsgBoxStyle.Critical)
            Return 1
        End If

        ' Forces the bar full on success, since the output size need not match the estimate.
        If Not ProgressBar1.Value = ProgressBar1.Maximum Then
            ProgressBar1.Value = ProgressBar1.Maximum
        End If
        ' With start False, Timer1 stops reading the output size.
        start = False
        MsgBox("Completed")
        Return 0
    End Function


    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        If TextBox1.Text = "" Then
            MsgBox("First add a video file to convert", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If TextBox2.Text = "" Then
            MsgBox("Choose an output folder", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If LCase(TextBox2.Text) = LCase(TextBox1.Text) Then
            MsgBox("The output would overwrite the input file", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' RunWorkerAsync would throw while a conversion runs, so a click then starts nothing.
        If BackgroundWorker1.IsBusy Then Exit Sub
        ' DoWork runs startConversion on the worker thread, where the cross-thread check is
        ' switched off so it can touch the form's controls.
        BackgroundWorker1.RunWorkerAsync()

    End Sub
    Private Function zaman(text As String)
        Dim parts() As String
        Dim durationText As String
        ' For "  Duration: 00:03:25.04, start: 0.0" the parts after splitting are "  Duration", "
        ' 00", "03" and "25.04". The MP3 takes about 504843.8 bytes a minute; under a minute counts
        ' as one.
        parts = text.Split(",")
        durationText = parts(0)
        Dim timeParts() As String
        timeParts = durationText.Split(":")


        ' The hour part keeps its leading space, so " 00" means under an hour and only the minutes
        ' count; "00" minutes give the one-minute floor. For 00:03:25.04 the result is 3 ×
        ' 504843.8 = 1514531.4, and seconds are never used.
        If timeParts(1) = " 00" Then
            If Not timeParts(2) = "00" Then
                Return timeParts(2) * 504843.8
            Else
                Return 504843.8
            End If

        Else
            ' From an hour up, hours times 60 plus minutes: for "01:30:10.00" that is 90 ×
            ' 504843.8 = 45435942.
            Return (timeParts(1) * 60 + timeParts(2)) * 504843.8
        End If
    End Function

    Private Sub pencere()
        WebBrowser1.Navigate("http://home.example")
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub YazılımİndirToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles YazılımİndirToolStripMenuItem.Click


    End Sub

    Private Sub YazılımİndirToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles YazılımİndirToolStripMenuItem1.Click
        ' Opens the address with whatever handler the system has for it.
        Process.Start("http://home.example")
    End Sub

    Private Sub VideoMp3ConverterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VideoMp3ConverterToolStripMenuItem.Click
        AboutBox1.Show()
    End Sub

    ''' <summary>
    ''' End stops the whole application at once, without raising the usual form closing events.
    ''' </summary>
    Private Sub KapatToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KapatToolStripMenuItem.Click
        End
    End Sub
End Class
End Namespace
