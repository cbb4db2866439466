Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports Xunit

''' <summary>Each job of the two main windows, driven through the form's own controls and menus.</summary>
Public Class JobTests
    Implements IDisposable

    ''' <summary>Lets the closed forms' windows go from the display.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit makes a new instance for every test method, so this runs after each test and
        ' handles the messages the disposed forms left behind.
        Application.DoEvents()
    End Sub

    <Theory, InlineData("VideoMp3"), InlineData("WindowsApplication1")>
    Public Sub AddVideoPutsTheMp3PathBesideTheChosenFile(program As String)
        Dim clip = MakeClip()
        Using form = ShowForm1(program)
            Part(form, "TextBox2").Text = "kept"
            ' The answering task is started before the click, because the open dialog holds this
            ' thread until it closes; a cancelled dialog must leave TextBox2 as it was.
            Dim cancelled = AnswerOpenDialog(form, Nothing)
            Part(form, "Button1").PerformClick()
            cancelled.Wait()
            Assert.Equal("kept", Part(form, "TextBox2").Text)

            Dim chosen = AnswerOpenDialog(form, clip)
            Part(form, "Button1").PerformClick()
            chosen.Wait()
            Assert.Equal(clip, Part(form, "TextBox1").Text)
            ' The output is the chosen file's folder and base name with .mp3, so …\mp3 test
            ' <guid>\clip.mp4 gives …\mp3 test <guid>\clip.mp3, with the space in the folder kept.
            Assert.Equal(Path.GetDirectoryName(clip) & "\clip.mp3", Part(form, "TextBox2").Text)
        End Using
    End Sub

    <Theory, InlineData("VideoMp3"), InlineData("WindowsApplication1")>
    Public Sub ConvertWritesMp3AudioBesideTheInput(program As String)
        Dim clip = MakeClip()
        Using form = ShowForm1(program)
            Part(form, "TextBox1").Text = clip
            Part(form, "TextBox2").Text = Path.GetDirectoryName(clip) & "\clip.mp3"
            ' Pump keeps this thread handling messages while the worker runs, since a plain Wait
            ' would stop the form's timer and completion events from arriving.
            Dim completed = AnswerMessageBox()
            Part(form, "Button3").PerformClick()
            ' The second click lands while the conversion is running; the test still expects
            ' exactly one Completed message and no error from the busy worker.
            Part(form, "Button3").PerformClick()
            Assert.Equal("Completed", Pump(completed))
            Dim bar = Part(form, "ProgressBar1")
            Assert.Equal(504844, bar.Maximum)
            ' A value equal to the maximum shows that the bar is filled when the job ends.
            Assert.Equal(bar.Maximum, bar.Value)
        End Using
        Dim mp3 = Path.ChangeExtension(clip, ".mp3")
        ' ffprobe prints one CSV line per stream, so this single expected line means the output
        ' holds one MP3 stream at 22050 Hz and no video.
        Assert.Equal("mp3,22050", Run("ffprobe", "-v error -show_entries stream=codec_name,sample_rate -of csv=p=0 """ & mp3 & """"))
    End Sub

    <Theory, InlineData("VideoMp3"), InlineData("WindowsApplication1")>
    Public Sub ConvertSaysWhenFfmpegFails(program As String)
        ' GetTempFileName leaves an empty file; the name with .mp4 added is a new file holding
        ' text that ffmpeg cannot read.
        Dim clip = Path.GetTempFileName() & ".mp4"
        File.WriteAllText(clip, "not a video")
        Using form = ShowForm1(program)
            Part(form, "TextBox1").Text = clip
            Part(form, "TextBox2").Text = Path.ChangeExtension(clip, ".mp3")
            Dim failed = AnswerMessageBox()
            Part(form, "Button3").PerformClick()
            Assert.Equal("Conversion failed", Pump(failed))
            ' On failure the bar is expected to stay at zero.
            Assert.Equal(0, Part(form, "ProgressBar1").Value)
        End Using
    End Sub

    <Theory, InlineData("VideoMp3"), InlineData("WindowsApplication1")>
    Public Sub ProgressFollowsTheOutputUpToTheEstimate(program As String)
        Using form = ShowForm1(program)
            Dim hidden = BindingFlags.NonPublic Or BindingFlags.Instance
            ' zaman and Timer1_Tick are private, so reflection calls them with a line shaped like
            ' ffmpeg's duration output.
            Dim estimate = form.GetType().GetMethod("zaman", hidden).Invoke(form, {"  Duration: 01:02:03.04, start: 0.000000"})
            ' For 01:02:03.04 the estimate is 62 × 504843.8: the hour and minutes count (60 + 2)
            ' and the 03.04 seconds add nothing.
            Assert.Equal(62 * 504843.8, estimate)

            Dim bar = Part(form, "ProgressBar1")
            bar.Maximum = 1
            ' The test assembly is an existing file larger than the one-unit maximum, so the tick
            ' must hold the bar at Maximum, since ProgressBar throws on a value above it.
            Part(form, "TextBox2").Text = GetType(JobTests).Assembly.Location
            ' Late binding sets the form's start member as a running conversion would before the
            ' tick is called.
            CObj(form).start = True
            form.GetType().GetMethod("Timer1_Tick", hidden).Invoke(form, {Nothing, EventArgs.Empty})
            Assert.Equal(1, bar.Value)
        End Using
    End Sub

    <Theory, InlineData("VideoMp3"), InlineData("WindowsApplication1")>
    Public Sub ConvertAsksForTheInputThenTheOutput(program As String)
        Using form = ShowForm1(program)
            Assert.Equal("First add a video file to convert", ClickForMessage(form, "Button3"))
            Assert.False(Part(form, "BackgroundWorker1").IsBusy)
            Part(form, "TextBox1").Text = "clip.mp4"
            ' Each refusal leaves the worker idle, and the input is checked before the output.
            Assert.Equal("Choose an output folder", ClickForMessage(form, "Button3"))
            Assert.False(Part(form, "BackgroundWorker1").IsBusy)
            Part(form, "TextBox1").Text = "D:\v\Clip.MP3"
            Part(form, "TextBox2").Text = "D:\v\Clip.mp3"
            ' Clip.MP3 and Clip.mp3 count as the same file, so the overwrite check ignores case.
            Assert.Equal("The output would overwrite the input file", ClickForMessage(form, "Button3"))
            Assert.False(Part(form, "BackgroundWorker1").IsBusy)
        End Using
    End Sub

    <Fact>
    Public Sub AboutShowsTheProductNameAndVersion()
        Dim product = GetType(VideoMp3.Form1).Assembly
        Using form = ShowForm1("VideoMp3")
            Part(form, "VideoMp3ConverterToolStripMenuItem").PerformClick()
            ' The form is looked up only after PerformClick returns, so the click must show the
            ' about box without blocking.
            Dim about = Application.OpenForms("AboutBox1")
            Assert.Equal(product.GetCustomAttribute(Of AssemblyProductAttribute)().Product, Part(about, "LabelProductName").Text)
            Assert.Equal("Version " & product.GetName().Version.ToString(), Part(about, "LabelVersion").Text)
            Part(about, "OKButton").PerformClick()
            Assert.True(about.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub AboutShowsTheAuthor()
        Using form = ShowForm1("WindowsApplication1")
            ' In WindowsApplication1 the menu item of the same name shows a message box rather
            ' than an about form.
            Assert.Equal("Author:John Smith", ClickForMessage(form, "VideoMp3ConverterToolStripMenuItem"))
        End Using
    End Sub

    <Fact>
    Public Sub LoadSetsTheBrowserEmulationOnlyWhereItIsMissing()
        Const emulation = "SOFTWARE\Microsoft\Internet Explorer\Main\FeatureControl\FEATURE_BROWSER_EMULATION"
        ' The value is named after the running host's lowercase file name, the name the test
        ' expects Load to register.
        Dim exe = Path.GetFileName(Environment.GetCommandLineArgs()(0)).ToLower()
        ' DeleteValue with False does not throw when the value is absent, so the first Load always
        ' meets a missing value.
        Registry.CurrentUser.CreateSubKey(emulation).DeleteValue(exe, False)
        ShowForm1("VideoMp3").Dispose()
        Using key = Registry.CurrentUser.OpenSubKey(emulation, True)
            Assert.Equal(RegistryValueKind.DWord, key.GetValueKind(exe))
            Assert.Equal(11001, key.GetValue(exe))
            ' A different value is written so the second Load can be shown to leave an existing
            ' setting alone.
            key.SetValue(exe, 7000, RegistryValueKind.DWord)
        End Using
        ShowForm1("VideoMp3").Dispose()
        Using key = Registry.CurrentUser.OpenSubKey(emulation, True)
            Assert.Equal(7000, key.GetValue(exe))
            ' Removing the value leaves the key without an entry for this host.
            key.DeleteValue(exe)
        End Using
    End Sub

End Class
