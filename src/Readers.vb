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

    Private shellwindows As SHDocVw.ShellWindowsClass
    Private HTMLDocument As mshtml.HTMLDocumentClass
    Private frameDocument As mshtml.HTMLDocumentClass
    Private textRange As mshtml.IHTMLTxtRange
    Private IE As SHDocVw.InternetExplorer
    Private Const m_GrammarId As Integer = 10
    Private olIndex As Integer
    Private myOlExp As Outlook.Explorer
    Private myOlSel As Outlook.Selection

    Private Grammar As ISpeechRecoGrammar
    Private TopRule As ISpeechGrammarRule
    Private ListItemsRule As ISpeechGrammarRule
    Private m_PreCommandString As String
    Private m_SpeechEnabled As Boolean

    Public frmAbout As About
    Public frmSplash As Splash
    Public SPFile As SpFileStreamClass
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
    Dim reader As String
    ''' <summary>
    ''' Volume runs from 0 to 100 and starts at 50, while speed and pitch run from -10 to 10 and
    ''' start at 0, matching the track bars.
    ''' </summary>
    Dim volume, speed, pitch As Integer
    Dim strToken As String
    Dim WordApp As Word.ApplicationClass
    Dim Document As Word.DocumentClass
    Dim rngSpeak As Word.Range           'Used as the range to be spoken each time
    Dim rngSelect As Word.Range
    Dim rngShow As Word.Range
    Dim junk As String
    Dim strVoice As String

    Dim i As Long
    Dim processName As String
    Dim path As String
    Dim processID As IntPtr
    Dim fileName As String
    Dim extantion As String
    Dim automatic As Boolean
    ''' <summary>
    ''' Elapsed fires on a thread-pool thread unless SynchronizingObject is set, so handlers that
    ''' touch the form must marshal back to the UI thread.
    ''' </summary>
    Public WithEvents aTimer As System.Timers.Timer
    Public WithEvents aTimer2 As System.Timers.Timer
    Dim Time As Boolean
    Dim showReadMe As Boolean
    Dim reading As Boolean
    Dim directory As String

    Dim iconStop As System.Drawing.Icon
    Dim iconRead As System.Drawing.Icon

    ''' <summary>
    ''' Each opening of the tray menu clears showReadMe.
    ''' </summary>
    Private Sub ContextMenu1_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenu1.Popup
        showReadMe = False
    End Sub

End Class
