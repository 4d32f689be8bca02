' Readers started as Main does, used through its tray menu
<Collection("WinForms")>
Public Class ReadersTests
    Implements IDisposable

    ''' <summary>
    ''' Captures console output, which the speech stub uses as its speaker, so Spoken and the
    ''' DisplayUI check can read what was said.
    ''' </summary>
    Private out As New StringWriter
    Private f As Readers.Readers
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own random temp folder and
    ''' files do not leak between tests.
    ''' </summary>
    Private dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName

    Public Sub New()
        ' Environment variables are process-wide, so the stub hosts from an earlier test are
        ' cleared here.
        For Each host In {"WORD_DOCUMENT", "IE_PAGE", "OUTLOOK_SELECTION"}
            Environment.SetEnvironmentVariable(host, Nothing)
        Next
        SaveSetting("Readers", "Options", "Volume", "50")
        SaveSetting("Readers", "Options", "Directory", dir)
        Console.SetOut(out)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Exits through the menu unless the form is already gone; Close alone only hides the form,
        ' as the first test shows.
        If Not f.IsDisposed Then f.miExit.PerformClick()
    End Sub

    Private Function Start() As Readers.Readers
        f = New Readers.Readers
        f.Show()
        Return f
    End Function

    ' doc.txt is the document open in Word
    Private Function Write(name As String, ParamArray lines() As String) As String
        ' Assigning to the function name sets its result, so callers get the full path of the file
        ' written.
        Write = Path.Combine(dir, name)
        File.WriteAllLines(Write, lines)
        If name = "doc.txt" Then Environment.SetEnvironmentVariable("WORD_DOCUMENT", Write)
    End Function

    Private Function Spoken() As String
        ' Each match runs from a '>' to the next closing pitch tag; for example, the line 'Ben,
        ' volume 80, rate 3: <pitch absmiddle="2">It is' followed by ' noon.</pitch>' yields 'It
        ' is noon.|'.
        Return String.Concat(Regex.Matches(out.ToString(), ">(.*?)</pitch>", RegexOptions.Singleline).Cast(Of Match).Select(Function(m) m.Groups(1).Value & "|"))
    End Function

    Private Sub Pump(Optional done As Func(Of Boolean) = Nothing, Optional ms As Integer = 3000)
        Dim endTime As DateTime = Now.AddMilliseconds(ms)
        ' With no done function the loop always waits the full ms; DoEvents lets timers and posted
        ' recognitions fire meanwhile.
        Do Until Now > endTime OrElse done IsNot Nothing AndAlso done()
            Application.DoEvents()
        Loop
    End Sub

    ' Runs action while its dialogs are accepted or closed; returns their titles
    Private Function Answer(action As Action) As String
        Dim titles As String = ""
        ' A WinForms timer ticks only while a message loop runs, so dialogs opened modally by
        ' action are handled from inside their own loop.
        Dim t As New Timer With {.Interval = 300, .Enabled = True}
        AddHandler t.Tick, Sub()
                               ' ToList takes a snapshot because closing a form changes
                               ' Application.OpenForms during the loop.
                               For Each d In Application.OpenForms.Cast(Of Form).Where(Function(x) x IsNot f AndAlso x.Visible).ToList()
                                   titles &= d.Text
                                   ' Forms with an accept button, such as About's OK, are
                                   ' accepted; the others are closed.
                                   If d.AcceptButton Is Nothing Then d.Close() Else d.AcceptButton.PerformClick()
                               Next
                           End Sub
        action()
        t.Dispose()
        Return titles
    End Function

    ' Raises an event through its protected On... method
    Private Sub Raise(target As Object, onEvent As String)
        ' The On... methods are not public, so reflection is used; for example, OnScroll makes a
        ' TrackBar raise Scroll as if the user had dragged it.
        target.GetType().GetMethod(onEvent, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub StartShowsHelpOnceOptionsSetTheVoiceAfterExitTooAndSayTimeUsesIt()
        ' Every saved setting is removed, so Readers starts with defaults and the help dialog
        ' appears on its own.
        DeleteSetting("Readers")
        Start().aTimer.Interval = 100
        Assert.True(f.frmSplash.IsDisposed AndAlso f.NotifyIcon1.Visible AndAlso f.miBatch.Enabled AndAlso f.miRecord.Enabled AndAlso f.miTime.Enabled)
        ' With settings deleted, the voice list holds the stub's three voices and the labels read
        ' 50, 0 and 0.
        Assert.Equal({"Anna", "Ben", "Clara", "50", "0", "0"}, f.lbVoice.Items.Cast(Of String).Concat({f.labVolume.Text, f.labSpeed.Text, f.labPitch.Text}))
        Assert.Equal("Readers Help", Answer(Sub() Pump(ms:=1000)))
        Assert.Equal("About Readers", Answer(AddressOf f.miAbout.PerformClick))
        f.miOptions.PerformClick()
        ' Options makes the form fully opaque; Close later sets Opacity to 0 but leaves the form
        ' alive.
        Assert.Equal(1.0, f.Opacity)
        f.lbVoice.SelectedIndex = 1
        f.tbVolume.Value = 80
        f.tbSpeed.Value = 3
        f.tbPitch.Value = 2
        ' Setting Value in code raises no Scroll event, so Scroll is raised by hand for the form
        ' to pick up the new values.
        For Each tb In {f.tbVolume, f.tbSpeed, f.tbPitch}
            Raise(tb, "OnScroll")
        Next
        f.tbDirectory.Text = "/tmp/books"
        f.Close()
        Assert.True(f.Opacity = 0 AndAlso Not f.IsDisposed)
        ' Exit hides the tray icon; the next Start builds a new form that must show the voice,
        ' levels and directory chosen before exit.
        f.miExit.PerformClick()
        Assert.False(f.NotifyIcon1.Visible)
        Start().MiSpeech.PerformClick()
        Assert.Equal({"Ben", "80", "3", "2", "/tmp/books"}, {f.lbVoice.Text, f.labVolume.Text, f.labSpeed.Text, f.labPitch.Text, f.tbDirectory.Text})
        Assert.Contains("DisplayUI EngineProperties: Speech Properties", out.ToString())
        f.miTime.PerformClick()
        ' The time is spoken with the chosen voice, volume and rate, and the pitch goes into a
        ' pitch tag.
        Assert.Matches("Ben, volume 80, rate 3: <pitch absmiddle=""2"">It is \d", out.ToString())
        ' The first click leaves aTimer2 on and the second turns it off, so the item toggles.
        Assert.True(f.aTimer2.Enabled)
        f.miTime.PerformClick()
        Assert.False(f.aTimer2.Enabled)
    End Sub

    <Fact>
    Public Sub ReadSpeaksWordSentencesEscapedStopSilencesNextSkipsAndGoToBookmarkReadsOn()
        ' The last paragraph holds &, < and > so that escaping can be checked.
        Write("doc.txt", "A b c.", "D e f.", "G & <h>?")
        Dim iconRead As Object = Start().NotifyIcon1.Icon
        ' A double click on the tray icon starts reading, and the icon changes until reading ends.
        Raise(f.NotifyIcon1, "OnDoubleClick")
        Assert.NotSame(iconRead, f.NotifyIcon1.Icon)
        Assert.True(f.miNext.Enabled AndAlso f.miPutBookmark.Enabled AndAlso f.miFix.Enabled AndAlso f.miAutomatic.Enabled)
        ' The stub ends each asynchronous speech 100 ms per space-separated word later, so both
        ' sentences arrive within the pump.
        Pump(Function() Spoken() = "A b c.|D e f.|")
        f.miPutBookmark.PerformClick()
        f.miStop.PerformClick()
        Assert.Same(iconRead, f.NotifyIcon1.Icon)
        f.miRead.PerformClick()
        f.miNext.PerformClick()
        f.miGotoBookmark.PerformClick()
        Pump(Function() f.NotifyIcon1.Icon Is iconRead)
        Assert.False(f.miNext.Enabled)
        f.miRead.PerformClick()
        Pump(ms:=500)
        ' The last paragraph appears as &amp; &lt; &gt;, since the stub prints what it is given
        ' rather than parsing it.
        Assert.Equal("A b c.|D e f.|A b c.|D e f.|D e f.|G &amp; &lt;h&gt;?|D e f.|", Spoken())
        ' Only a purging Speak made while speech is still pending prints '(silence)'.
        Assert.Equal(3, Regex.Matches(out.ToString(), "\(silence\)").Count)
    End Sub

    <Fact>
    Public Sub ReadSaysThereIsNothingElseSpeaksThePageWithoutTagsElseTheMailsWithNext()
        ' With no Word document, page or mail selection, Read says there is nothing to read.
        Start().miRead.PerformClick()
        ' The stub keeps only the body text, with tags removed, entities decoded and spaces
        ' squeezed; it is spoken escaped again as 'Hi big &amp; bold'.
        Environment.SetEnvironmentVariable("IE_PAGE", Write("page.html", "<head><title>T</title></head><body><h1>Hi</h1>big &amp; <b>bold</b></body>"))
        Write("1.txt", "Lunch", "At noon.")
        Write("2.txt", "Tea", "At four.")
        ' The page is still read first; once IE_PAGE is cleared, the mails are read as subject and
        ' body, for example 'Lunch. At noon.'.
        Environment.SetEnvironmentVariable("OUTLOOK_SELECTION", dir)
        f.miRead.PerformClick()
        Environment.SetEnvironmentVariable("IE_PAGE", Nothing)
        f.miRead.PerformClick()
        ' Next moves to the second mail; no mail follows it, so Next ends up disabled.
        f.miNext.PerformClick()
        Assert.False(f.miNext.Enabled)
        Assert.Equal("There is nothing to read.|Hi big &amp; bold|Lunch. At noon.|Tea. At four.|", Spoken())
    End Sub

    <Fact>
    Public Sub RecordToFileAndBatchReadingWriteWavsNotAloudOrAskForADirectory()
        Write("doc.txt", "A b.", "C.")
        Write("a.txt", "Apples.")
        ' Recording uses this file name, and the wav lands in the directory setting, as the check
        ' on first.wav shows.
        Start().sfdDoc.FileName = "first"
        Answer(AddressOf f.miRecord.PerformClick)
        f.miBatch.PerformClick()
        ' Only 'A b.' reaches the console; the rest goes to .wav files, which the stub fills with
        ' text lines instead of audio.
        f.miRead.PerformClick()
        Assert.Equal("A b.|", Spoken())
        ' The stub writes one line per Speak, so the second sentence sits on a following line.
        Assert.Matches(">A b\.<.*\n.*>C\.<", File.ReadAllText(Path.Combine(dir, "first.wav")))
        Assert.Contains(">C.<", File.ReadAllText(Path.Combine(dir, "doc.wav")))
        Assert.Contains(">Apples.<", File.ReadAllText(Path.Combine(dir, "a.wav")))
        ' With the directory cleared, Batch asks for one in a dialog titled Batch Reading.
        f.tbDirectory.Text = ""
        f.Close()
        Assert.Equal("Batch Reading", Answer(AddressOf f.miBatch.PerformClick))
    End Sub

    <Fact>
    Public Sub FixEndsOfLineJoinsLinesInsideSentencesAndAutomaticSaveWritesThem()
        ' The lines break inside sentences, around an empty line and a line ending in a colon.
        Dim doc As String = Write("doc.txt", "A b", "c", "", "D:", "e", "f.")
        Start().miRead.PerformClick()
        f.miStop.PerformClick()
        ' Fix joins lines inside a sentence; the blank line and 'D:' stay on their own, as the
        ' expected file shows.
        f.miFix.PerformClick()
        f.miAutomatic.PerformClick()
        ' A 100 ms aTimer lets the automatic save happen within the 500 ms pump below.
        f.aTimer.Interval = 100
        Pump(ms:=500)
        ' The stub's Save splits the text on each carriage return, so each paragraph becomes one
        ' file line.
        Assert.Equal({"A b c", "", "D:", "e f."}, File.ReadAllLines(doc))
    End Sub

    <Fact>
    Public Sub VoiceCommandsClickTheEnabledItemHeard()
        Write("doc.txt", "A b c.", "D e f.")
        ' Console input feeds the recognizer stub one phrase per line; a line that no active rule
        ' accepts, such as 'Reader hello', raises nothing.
        Console.SetIn(New StringReader(String.Join(vbLf, "Reader hello", "Reader automatic save", "Reader read", "Reader stop")))
        Start()
        Pump(ms:=1000)
        ' Read and then Stop leave only the first sentence spoken.
        Assert.Equal("A b c.|", Spoken())
        ' The automatic save item is only enabled once reading has started, so hearing 'Reader
        ' automatic save' earlier did not check it.
        Assert.False(f.miAutomatic.Checked)
    End Sub

End Class
