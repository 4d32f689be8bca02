Option Strict On
Option Explicit On 

Imports SpeechLib
Imports System
Imports System.Runtime.InteropServices
Imports System.Threading
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.ControlChars
Imports System.Windows.Forms
Imports System.Drawing

Imports System.Timers
Imports System.Object


''' <summary>
''' Tray-resident form that reads text aloud through a SAPI voice. The text comes from Word,
''' Internet Explorer or Outlook. The form can also record that speech to wave files and takes
''' spoken menu commands. Which source is being read is held in processName, together with the range
''' fields and the reading flag.
''' </summary>
Public Class Readers

    ''' <summary>
    ''' Handlers are wired here instead of by Handles clauses, so giving any of these methods a
    ''' Handles clause as well would run it twice per event.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        AddHandler Me.Load, AddressOf Readers_Load
        ' miExit_Click removes this exact handler with RemoveHandler, so it has to stay wired here
        ' for Exit to be able to close the form.
        AddHandler Me.Closing, AddressOf Readers_Closing
        AddHandler MiSpeech.Click, AddressOf MiSpeech_Click
        AddHandler NotifyIcon1.DoubleClick, AddressOf NotifyIcon1_DoubleClick
        AddHandler miOptions.Click, AddressOf miOptions_Click
        AddHandler miExit.Click, AddressOf miExit_Click
        AddHandler miAbout.Click, AddressOf miAbout_Click
        AddHandler miTime.Click, AddressOf miTime_Click
        AddHandler miStop.Click, AddressOf miStop_Click
        AddHandler miRead.Click, AddressOf miRead_Click
        AddHandler miPutBookmark.Click, AddressOf miPutBookmark_Click
        AddHandler miGotoBookmark.Click, AddressOf miGotoBookmark_Click
        AddHandler miAutomatic.Click, AddressOf miAutomatic_Click
        AddHandler miRecord.Click, AddressOf miRecord_Click
        AddHandler miBatch.Click, AddressOf miBatch_Click
        AddHandler miFix.Click, AddressOf miFix_Click
        AddHandler tbVolume.Scroll, AddressOf tbVolume_Scroll
        AddHandler lbVoice.SelectedIndexChanged, AddressOf lbVoice_SelectedIndexChanged
        AddHandler tbSpeed.Scroll, AddressOf tbSpeed_Scroll
        AddHandler tbPitch.Scroll, AddressOf tbPitch_Scroll
        AddHandler miNext.Click, AddressOf miNext_Click
        AddHandler miHelp.Click, AddressOf miHelp_Click

    End Sub

    ''' <summary>
    ''' Windows Forms dialogs and the Word, Outlook, Internet Explorer and speech COM objects need a
    ''' single-threaded apartment.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        ' The form has zero opacity and no taskbar button, so the tray icon and its menu are the
        ' only visible interface.
        Application.Run(New Readers)
    End Sub

    ''' <summary>
    ''' Rebuilt on every FindText call, so each search sees the Internet Explorer windows open at
    ''' that moment.
    ''' </summary>
    Private shellwindows As SHDocVw.ShellWindowsClass
    Private HTMLDocument As mshtml.HTMLDocumentClass
    Private frameDocument As mshtml.HTMLDocumentClass
    Private textRange As mshtml.IHTMLTxtRange
    Private IE As SHDocVw.InternetExplorer
    Private Const m_GrammarId As Integer = 10
    ''' <summary>
    ''' Counts the Outlook mails already read from myOlSel. NextText increments it before calling
    ''' Item because Outlook collections start at 1. With 2 selected mails it goes 0→1, then 1→2,
    ''' and after that 2 &gt;= 2 ends the reading.
    ''' </summary>
    Private olIndex As Integer
    Private myOlExp As Outlook.Explorer
    Private myOlSel As Outlook.Selection

    Private Grammar As ISpeechRecoGrammar
    Private TopRule As ISpeechGrammarRule
    Private ListItemsRule As ISpeechGrammarRule
    ''' <summary>
    ''' Recognized text begins with this word plus a space, and RecoContext_Recognition strips
    ''' exactly that many characters.
    ''' </summary>
    Private m_PreCommandString As String
    Private m_SpeechEnabled As Boolean

    Public frmAbout As About
    Public frmSplash As Splash
    Public SPFile As SpFileStreamClass
    ''' <summary>
    ''' Its EndStream event drives the reading loop, one phrase per stream.
    ''' </summary>
    Public WithEvents spVoice As SpVoiceClass
    Public WithEvents RecoContext As SpSharedRecoContext
    Dim OlApp As Outlook.ApplicationClass
    Dim OlNamespace As Outlook.NameSpaceClass
    Dim folders As Outlook.FoldersClass
    Dim folder As Outlook.MAPIFolder
    Dim item As Outlook.MailItemClass
    Dim items As Outlook.ItemsClass
    Dim result As System.Windows.Forms.DialogResult
    Dim token As ISpeechObjectToken
    Dim options As Boolean
    ''' <summary>
    ''' The description text of the chosen voice. It is saved as the Reader setting and matched back
    ''' to the list with FindStringExact on load.
    ''' </summary>
    Dim reader As String
    ''' <summary>
    ''' Volume runs from 0 to 100 and starts at 50, while speed and pitch run from -10 to 10 and
    ''' start at 0, matching the track bars.
    ''' </summary>
    Dim volume, speed, pitch As Integer
    Dim strToken As String
    Dim WordApp As Word.ApplicationClass
    Dim Document As Word.DocumentClass
    ''' <summary>
    ''' Shrinks from the front as sentences are spoken, and reading ends once Start reaches End.
    ''' </summary>
    Dim rngSpeak As Word.Range           'Used as the range to be spoken each time
    ''' <summary>
    ''' The user's selection when reading began, which EndReading selects again. miFix_Click also
    ''' reuses it as the range it edits.
    ''' </summary>
    Dim rngSelect As Word.Range
    ''' <summary>
    ''' The sentence being spoken, selected so the user sees it. It is also the position that
    ''' miPutBookmark_Click marks.
    ''' </summary>
    Dim rngShow As Word.Range
    Dim junk As String
    Dim strVoice As String

    Dim i As Long
    ''' <summary>
    ''' One of "WINWORD", "IEXPLORE", "OUTLOOK" or "", and it picks the branch NextText takes.
    ''' </summary>
    Dim processName As String
    Dim path As String
    Dim processID As IntPtr
    Dim fileName As String
    ''' <summary>
    ''' Set to ".wav" on load. It is appended to record names that have no extension and is used for
    ''' batch output names.
    ''' </summary>
    Dim extension As String
    ''' <summary>
    ''' While true, each aTimer tick saves the current Word document.
    ''' </summary>
    Dim automatic As Boolean
    ''' <summary>
    ''' Elapsed fires on a thread-pool thread unless SynchronizingObject is set, so handlers that
    ''' touch the form must marshal back to the UI thread.
    ''' </summary>
    Public WithEvents aTimer As System.Timers.Timer
    ''' <summary>
    ''' Fires every 900000 ms (15 minutes) to speak the time, and is enabled only through
    ''' miTime_Click.
    ''' </summary>
    Public WithEvents aTimer2 As System.Timers.Timer
    Dim Time As Boolean
    ''' <summary>
    ''' True only when no Volume setting exists yet, which means the first run, because SaveOptions
    ''' always writes Volume.
    ''' </summary>
    Dim showReadMe As Boolean
    ''' <summary>
    ''' True from StartReading until EndReading, and spVoice_EndStream advances to the next phrase
    ''' only while it is set.
    ''' </summary>
    Dim reading As Boolean
    Dim directory As String

    Dim iconStop As System.Drawing.Icon
    Dim iconRead As System.Drawing.Icon

    ''' <summary>
    ''' Each opening of the tray menu clears showReadMe.
    ''' </summary>
    Private Sub ContextMenu1_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenu1.Popup
        ' If the menu is opened before aTimer's first tick, the README is not shown automatically.
        showReadMe = False
    End Sub

    ' The splash shows while Readers starts
    Private Sub Readers_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        frmSplash = New Splash
        frmSplash.Show()
        frmSplash.Refresh()
        ' The voice must exist before the scroll handlers below run, since they write to it.
        spVoice = New SpVoiceClass
        ' The list is filled in GetVoices order, which lets lbVoice.SelectedIndex serve directly
        ' as a GetVoices index later.
        For Each token In spVoice.GetVoices()
            lbVoice.Items.Add(token.GetDescription())
        Next
        showReadMe = GetSetting("Readers", "Options", "Volume") = ""
        ' The default is the first listed voice, so at least one installed voice is needed here.
        reader = GetSetting("Readers", "Options", "Reader", CStr(lbVoice.Items(0)))
        tbVolume.Value = CInt(GetSetting("Readers", "Options", "Volume", "50"))
        tbSpeed.Value = CInt(GetSetting("Readers", "Options", "Speed", "0"))
        tbPitch.Value = CInt(GetSetting("Readers", "Options", "Pitch", "0"))
        directory = GetSetting("Readers", "Options", "Directory", "")
        tbDirectory.Text = directory
        ' Setting Value from code does not raise Scroll, so the handlers are called directly to
        ' push the loaded values into the fields, labels and voice.
        tbVolume_Scroll(sender, e)
        tbSpeed_Scroll(sender, e)
        tbPitch_Scroll(sender, e)
        ' FindStringExact returns -1 when the saved voice is gone, and Max then falls back to the
        ' first voice. Setting the index raises SelectedIndexChanged, which applies the voice.
        lbVoice.SelectedIndex = Math.Max(0, lbVoice.FindStringExact(reader))
        extension = ".wav"
        ' The designer's icon is kept as the idle icon, and StartReading and EndReading swap
        ' between it and iconStop.
        iconRead = NotifyIcon1.Icon
        iconStop = CType(New Resources.ResourceManager(GetType(Readers)).GetObject("iconStop"), Icon)
        NotifyIcon1.Visible = True

        ' Voice commands: "Reader" then a menu item's words
        m_PreCommandString = "Reader"
        RecoContext = New SpSharedRecoContext
        Grammar = RecoContext.CreateGrammar(m_GrammarId)
        ' TopRule is the only top-level rule, so each phrase must start at its initial state.
        TopRule = Grammar.Rules.Add("TopRule", SpeechRuleAttributes.SRATopLevel Or SpeechRuleAttributes.SRADynamic, 1)
        ListItemsRule = Grammar.Rules.Add("ListItemsRule", SpeechRuleAttributes.SRADynamic, 2)
        Dim afterCommand As ISpeechGrammarRuleState = TopRule.AddState()
        TopRule.InitialState.AddWordTransition(afterCommand, m_PreCommandString)
        ' After the pre-command word, the phrase must continue with one of ListItemsRule's words,
        ' for example "Reader" followed by a menu item's words.
        afterCommand.AddRuleTransition(Nothing, ListItemsRule)
        For Each words In Commands().Keys
            ListItemsRule.InitialState.AddWordTransition(Nothing, words)
        Next
        Grammar.Rules.Commit()
        ' Activates recognition for the committed grammar.
        Grammar.CmdSetRuleState("TopRule", SpeechRuleState.SGDSActive)

        ' Fires every minute. SynchronizingObject = Me marshals Elapsed onto the UI thread, so its
        ' handlers can touch menus, dialogs and COM objects.
        aTimer = New System.Timers.Timer(60000)
        aTimer.SynchronizingObject = Me
        aTimer.Start()
        ' Created with the same marshalling, but left stopped until miTime_Click enables it.
        aTimer2 = New System.Timers.Timer(900000)
        aTimer2.SynchronizingObject = Me
        miBatch.Enabled = True
        miRecord.Enabled = True
        miTime.Enabled = True
        frmSplash.Close()
    End Sub

    ' The menu items by their words: the text without & and ...
    Private Function Commands() As Dictionary(Of String, MenuItem)
        ' The keys are case-insensitive, so the recognizer's casing of a phrase does not have to
        ' match the menu text.
        Dim byWords As New Dictionary(Of String, MenuItem)(StringComparer.OrdinalIgnoreCase)
        ' Covers the top-level items and MenuItem3's submenu and skips separators. When two items
        ' reduce to the same words, the later one overwrites the earlier.
        For Each mi In ContextMenu1.MenuItems.Cast(Of MenuItem).Concat(MenuItem3.MenuItems.Cast(Of MenuItem))
            If mi.Text <> "-" Then byWords(mi.Text.Replace("&", "").Replace("...", "")) = mi
        Next
        Return byWords
    End Function

    ' A voice command clicks the item heard, unless it is disabled
    Private Sub RecoContext_Recognition(ByVal StreamNumber As Integer, ByVal StreamPosition As Object, ByVal RecognitionType As Integer, ByVal Result As ISpeechRecoResult) Handles RecoContext.Recognition
        ' GetText gives "Reader" plus a space plus the words. For "Reader Options", Substring(7)
        ' leaves "Options", which is the key looked up here.
        Dim mi As MenuItem = Commands()(Result.PhraseInfo.GetText().Substring(m_PreCommandString.Length + 1))
        If mi.Enabled Then mi.PerformClick()
    End Sub

    Private Sub miOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The form is never hidden any other way, so an opacity of 1 is what shows the options
        ' window.
        Opacity = 1
    End Sub

    ' Closing only hides the window; Exit removes this handler
    Private Sub Readers_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        ' Cancelling keeps the form and its tray icon alive, and opacity 0 makes it invisible
        ' again.
        e.Cancel = True
        Opacity = 0
        SaveOptions()
    End Sub

    ' Keeps the Directory text and saves the options
    Private Sub SaveOptions()
        ' The Directory box is copied into the field only here, so Record and Batch use the value
        ' saved at the last close or exit.
        directory = tbDirectory.Text
        SaveSetting("Readers", "Options", "Reader", reader)
        SaveSetting("Readers", "Options", "Volume", CStr(volume))
        SaveSetting("Readers", "Options", "Speed", CStr(speed))
        SaveSetting("Readers", "Options", "Pitch", CStr(pitch))
        SaveSetting("Readers", "Options", "Directory", directory)
    End Sub

    Private Sub lbVoice_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        reader = lbVoice.Text
        ' Works because lbVoice was filled in GetVoices order.
        spVoice.Voice = spVoice.GetVoices().Item(lbVoice.SelectedIndex)
    End Sub

    Private Sub tbVolume_Scroll(ByVal sender As Object, ByVal e As System.EventArgs)
        volume = tbVolume.Value
        labVolume.Text = CStr(volume)
        spVoice.Volume = volume
    End Sub

    Private Sub tbSpeed_Scroll(ByVal sender As Object, ByVal e As System.EventArgs)
        speed = tbSpeed.Value
        labSpeed.Text = CStr(speed)
        spVoice.Rate = speed
    End Sub

    Private Sub tbPitch_Scroll(ByVal sender As Object, ByVal e As System.EventArgs)
        pitch = tbPitch.Value
        ' Pitch is not a voice property, so Say applies it to each phrase instead.
        labPitch.Text = CStr(pitch)
    End Sub

    ' Speaks XML-escaped text at the pitch
    Private Sub Say(ByVal phrase As String, ByVal flags As SpeechVoiceSpeakFlags)
        ' Escape keeps characters such as < and & from breaking the SAPI XML. With pitch 3, "A &
        ' B" is sent as <pitch absmiddle="3">A &amp; B</pitch>.
        spVoice.Speak("<pitch absmiddle=""" & pitch & """>" & Security.SecurityElement.Escape(phrase.Trim()) & "</pitch>", flags Or SpeechVoiceSpeakFlags.SVSFIsXML)
    End Sub

    Private Sub MiSpeech_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        spVoice.DisplayUI(Handle.ToInt32(), "Speech Properties", "EngineProperties")
    End Sub

    Private Sub miAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        frmAbout = New About
        frmAbout.ShowDialog()
    End Sub

    ' A visible tray icon crashes Mono at exit
    Private Sub miExit_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Stops speech and restores Word's selection before the options are saved.
        miStop_Click(sender, e)
        SaveOptions()
        NotifyIcon1.Visible = False
        ' Without this, Close would be cancelled by Readers_Closing.
        RemoveHandler Me.Closing, AddressOf Readers_Closing
        Close()
    End Sub

    Private Sub NotifyIcon1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If reading Then miStop_Click(sender, e) Else miRead_Click(sender, e)
    End Sub

    Private Sub miRead_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Purges any current speech and resets the reading state before a new source is searched
        ' for.
        miStop_Click(sender, e)
        If Not FindText() Then Return
        ' Bookmarks, Fix and Automatic all act on Document, so they are enabled only once a Word
        ' document is being read.
        If processName = "WINWORD" Then
            miPutBookmark.Enabled = True
            miFix.Enabled = True
            miAutomatic.Enabled = True
        End If
        StartReading()
    End Sub

    ' Finds text in Word, else Internet Explorer, else Outlook; says so when none has any
    Private Function FindText() As Boolean
        processName = ""
        ' Created on first use and reused afterwards.
        If WordApp Is Nothing Then WordApp = New Word.ApplicationClass
        If WordApp.Documents.Count > 0 Then
            Document = WordApp.ActiveDocument
            rngSelect = WordApp.Selection.Range
            ' An empty selection (Start = End) reads from the cursor to the end. With the cursor
            ' at 120 in a document whose content ends at 5000, the range is 120..5000.
            rngSpeak = Document.Range(rngSelect.Start, If(rngSelect.Start = rngSelect.End, Document.Content.End, rngSelect.End))
            ' A selection that holds only whitespace lets the search fall through to Internet
            ' Explorer.
            If rngSpeak.Text.Trim() <> "" Then processName = "WINWORD" : Return True
        End If
        shellwindows = New SHDocVw.ShellWindowsClass
        ' The first window with text wins. A page's selection is preferred, and the whole body is
        ' used when nothing is selected.
        For Each IE In shellwindows
            HTMLDocument = IE.Document
            textRange = HTMLDocument.selection.createRange()
            If textRange.text = "" Then textRange = HTMLDocument.body.createTextRange()
            If textRange.text <> "" Then processName = "IEXPLORE" : Return True
        Next
        If OlApp Is Nothing Then OlApp = New Outlook.ApplicationClass
        myOlExp = OlApp.ActiveExplorer()
        myOlSel = myOlExp.Selection
        ' Restarts the Outlook selection from its first mail.
        olIndex = 0
        If myOlSel.Count > 0 Then processName = "OUTLOOK" : Return True
        Say("There is nothing to read.", SpeechVoiceSpeakFlags.SVSFlagsAsync)
        Return False
    End Function

    ' The next sentence (selected in Word), page or mail; "" at the end
    Private Function NextText() As String
        NextText = ""
        Select Case processName
            Case "WINWORD"
                ' An exhausted Word range yields "", which tells the callers to stop.
                If rngSpeak.Start >= rngSpeak.End Then Return ""
                rngShow = rngSpeak.Sentences.First
                rngShow.Select()
                ' Moving Start past the spoken sentence makes the next call return the following
                ' sentence.
                rngSpeak.Start = rngShow.End
                Return rngShow.Text
            Case "IEXPLORE"
                ' Internet Explorer text is returned once as a single phrase. Clearing textRange
                ' makes the next call return "".
                If textRange IsNot Nothing Then NextText = textRange.text
                textRange = Nothing
            Case "OUTLOOK"
                If olIndex >= myOlSel.Count Then Return ""
                olIndex += 1
                item = myOlSel.Item(olIndex)
                Return item.Subject & ". " & item.Body
        End Select
    End Function

    Private Sub StartReading()
        reading = True
        NotifyIcon1.Icon = iconStop
        SpeakNext()
    End Sub

    Private Sub SpeakNext()
        Dim phrase As String = NextText()
        If phrase = "" Then
            EndReading()
        Else
            Say(phrase, SpeechVoiceSpeakFlags.SVSFlagsAsync)
            ' AndAlso binds tighter than OrElse. Next is therefore enabled only while Word text or
            ' Outlook mails remain, and never for the single Internet Explorer phrase.
            miNext.Enabled = processName = "WINWORD" AndAlso rngSpeak.Start < rngSpeak.End OrElse processName = "OUTLOOK" AndAlso olIndex < myOlSel.Count
        End If
    End Sub

    Private Sub spVoice_EndStream(ByVal StreamNumber As Integer, ByVal StreamPosition As Object) Handles spVoice.EndStream
        ' Each asynchronous phrase ends with EndStream, which chains the next phrase until
        ' NextText returns "".
        If reading Then SpeakNext()
    End Sub

    ' Word's selection is restored
    Private Sub EndReading()
        reading = False
        NotifyIcon1.Icon = iconRead
        miNext.Enabled = False
        ' Only Word has a selection to give back.
        If processName = "WINWORD" Then rngSelect.Select()
    End Sub

    Private Sub miStop_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Speaking an empty string with the purge flag discards whatever is queued or playing.
        spVoice.Speak("", SpeechVoiceSpeakFlags.SVSFPurgeBeforeSpeak)
        EndReading()
    End Sub

    Private Sub miNext_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        spVoice.Speak("", SpeechVoiceSpeakFlags.SVSFPurgeBeforeSpeak)
        SpeakNext()
    End Sub

    Private Sub miPutBookmark_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Marks the sentence currently shown under the bookmark name "Readers". rngShow is set
        ' only after a Word sentence has been read.
        Document.Bookmarks.Add("Readers", rngShow)
        miGotoBookmark.Enabled = True
    End Sub

    Private Sub miGotoBookmark_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        miStop_Click(sender, e)
        ' Reading resumes from the bookmark to the end of the document.
        rngSelect = Document.Bookmarks.Item("Readers").Range
        rngSelect.Select()
        rngSpeak = Document.Range(rngSelect.Start, Document.Content.End)
        processName = "WINWORD"
        StartReading()
    End Sub

    Private Sub miRecord_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        sfdDoc.InitialDirectory = directory
        result = sfdDoc.ShowDialog()
        If result <> DialogResult.OK Then Return
        miStop_Click(sender, e)
        fileName = sfdDoc.FileName
        ' A name without an extension gets extension, so "talk" becomes "talk.wav".
        If IO.Path.GetExtension(fileName) = "" Then fileName &= extension
        ' Recording is synchronous and reading stays False throughout, so EndStream events from it
        ' do not advance the text. EndReading afterwards restores Word's selection.
        If FindText() Then RecordTo(fileName) : EndReading()
    End Sub

    ' Speaks all that was found into the file
    Private Sub RecordTo(ByVal name As String)
        SPFile = New SpFileStreamClass
        SPFile.Open(name, SpeechStreamFileMode.SSFMCreateForWrite)
        ' All speech goes to the file until the output stream is reset below.
        spVoice.AudioOutputStream = SPFile
        Dim phrase As String = NextText()
        Do Until phrase = ""
            ' The synchronous speak finishes each phrase before NextText moves on, so the whole
            ' source is written in order.
            Say(phrase, SpeechVoiceSpeakFlags.SVSFDefault)
            phrase = NextText()
        Loop
        SPFile.Close()
        ' Sends speech back to the default audio output.
        spVoice.AudioOutputStream = Nothing
    End Sub

    Private Sub miBatch_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If directory = "" OrElse Not IO.Directory.Exists(directory) Then
            MessageBox.Show("Set the directory in Options first.", "Batch Reading")
            Return
        End If
        If WordApp Is Nothing Then WordApp = New Word.ApplicationClass
        ' Every .txt file and then every .doc file is opened in Word and recorded whole.
        For Each path In IO.Directory.GetFiles(directory, "*.txt").Concat(IO.Directory.GetFiles(directory, "*.doc"))
            Document = WordApp.Documents.Open(path)
            rngSpeak = Document.Content
            processName = "WINWORD"
            ' Each recording sits beside its source, so notes.txt gives notes.wav.
            fileName = IO.Path.ChangeExtension(path, extension)
            RecordTo(fileName)
            Document.Close()
        Next
        ' Cleared so later actions do not treat the closed document as the Word source.
        processName = ""
    End Sub

    ' A line end inside a sentence becomes a space
    Private Sub miFix_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        rngSelect = WordApp.Selection.Range
        ' With no selection the whole document is used, which requires Document to have been set
        ' by an earlier Word reading.
        If rngSelect.Start = rngSelect.End Then rngSelect = Document.Content
        Dim chars() As Char = rngSelect.Text.ToCharArray()
        ' Word ends paragraphs with Cr. Starting at 1 and stopping at Length-2 guarantees both
        ' neighbours exist, so the first and last characters never change.
        For n As Integer = 1 To chars.Length - 2
            ' A Cr after .!?: ends a sentence, and a doubled Cr marks a paragraph break, so both
            ' are kept. For example, "one" Cr "two." Cr "three" becomes "one two." Cr "three".
            If chars(n) = Cr AndAlso ".!?:".IndexOf(chars(n - 1)) < 0 AndAlso chars(n - 1) <> Cr AndAlso chars(n + 1) <> Cr Then chars(n) = " "c
        Next
        rngSelect.Text = New String(chars)
    End Sub

    Private Sub miAutomatic_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        automatic = Not automatic
        miAutomatic.Checked = automatic
    End Sub

    ' Every minute; the README on the first start
    Private Sub aTimer_Elapsed(ByVal sender As Object, ByVal e As ElapsedEventArgs) Handles aTimer.Elapsed
        ' Saves the document last read in Word, once a minute.
        If automatic Then Document.Save()
        If showReadMe Then
            showReadMe = False
            miHelp_Click(sender, e)
        End If
    End Sub

    Private Sub miTime_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Time = Not Time
        miTime.Checked = Time
        aTimer2.Enabled = Time
        ' Speaks the time at once when switched on, instead of waiting up to 15 minutes.
        If Time Then aTimer2_Elapsed(sender, Nothing)
    End Sub

    Private Sub aTimer2_Elapsed(ByVal sender As Object, ByVal e As ElapsedEventArgs) Handles aTimer2.Elapsed
        Say("It is " & Now.ToShortTimeString() & ".", SpeechVoiceSpeakFlags.SVSFlagsAsync)
    End Sub

    Private Sub miHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' README.md is read from the executable's directory and shown as plain text.
        MessageBox.Show(IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "README.md")), "Readers Help")
    End Sub

End Class
