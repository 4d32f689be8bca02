Partial Class Readers
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Readers))
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.miRead = New System.Windows.Forms.MenuItem
        Me.miStop = New System.Windows.Forms.MenuItem
        Me.miNext = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.miBatch = New System.Windows.Forms.MenuItem
        Me.miRecord = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.miPutBookmark = New System.Windows.Forms.MenuItem
        Me.miGotoBookmark = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.miAutomatic = New System.Windows.Forms.MenuItem
        Me.miFix = New System.Windows.Forms.MenuItem
        Me.miTime = New System.Windows.Forms.MenuItem
        Me.miOptions = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.miHelp = New System.Windows.Forms.MenuItem
        Me.miAbout = New System.Windows.Forms.MenuItem
        Me.miExit = New System.Windows.Forms.MenuItem
        Me.sfdDoc = New System.Windows.Forms.SaveFileDialog
        Me.labReaders = New System.Windows.Forms.Label
        Me.GBVolume = New System.Windows.Forms.GroupBox
        Me.labVolume = New System.Windows.Forms.Label
        Me.tbVolume = New System.Windows.Forms.TrackBar
        Me.lbVoice = New System.Windows.Forms.ListBox
        Me.GBSpeed = New System.Windows.Forms.GroupBox
        Me.labSpeed = New System.Windows.Forms.Label
        Me.tbSpeed = New System.Windows.Forms.TrackBar
        Me.Label1 = New System.Windows.Forms.Label
        Me.tbDirectory = New System.Windows.Forms.TextBox
        Me.GBPitch = New System.Windows.Forms.GroupBox
        Me.labPitch = New System.Windows.Forms.Label
        Me.tbPitch = New System.Windows.Forms.TrackBar
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MiSpeech = New System.Windows.Forms.MenuItem
        Me.GBVolume.SuspendLayout()
        CType(Me.tbVolume, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GBSpeed.SuspendLayout()
        CType(Me.tbSpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GBPitch.SuspendLayout()
        CType(Me.tbPitch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenu = Me.ContextMenu1
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "Readers"
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miRead, Me.miStop, Me.miNext, Me.MenuItem1, Me.miBatch, Me.miRecord, Me.MenuItem14, Me.miPutBookmark, Me.miGotoBookmark, Me.MenuItem15, Me.MenuItem3, Me.miOptions, Me.MenuItem2, Me.miHelp, Me.miAbout, Me.miExit})
        '
        'miRead
        '
        Me.miRead.DefaultItem = True
        Me.miRead.Index = 0
        Me.miRead.Text = "&Read"
        '
        'miStop
        '
        Me.miStop.Index = 1
        Me.miStop.Text = "&Stop"
        '
        'miNext
        '
        Me.miNext.Enabled = False
        Me.miNext.Index = 2
        Me.miNext.Text = "&Next"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 3
        Me.MenuItem1.Text = "-"
        '
        'miBatch
        '
        Me.miBatch.Enabled = False
        Me.miBatch.Index = 4
        Me.miBatch.Text = "&Batch Reading"
        '
        'miRecord
        '
        Me.miRecord.Enabled = False
        Me.miRecord.Index = 5
        Me.miRecord.Text = "Re&cord to File..."
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 6
        Me.MenuItem14.Text = "-"
        '
        'miPutBookmark
        '
        Me.miPutBookmark.Enabled = False
        Me.miPutBookmark.Index = 7
        Me.miPutBookmark.Text = "&Put Bookmark"
        '
        'miGotoBookmark
        '
        Me.miGotoBookmark.Enabled = False
        Me.miGotoBookmark.Index = 8
        Me.miGotoBookmark.Text = "&Go to Bookmark"
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 9
        Me.MenuItem15.Text = "-"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 10
        Me.MenuItem3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MiSpeech, Me.miFix, Me.MenuItem4, Me.miAutomatic, Me.miTime})
        Me.MenuItem3.Text = "&Tools"
        '
        'miAutomatic
        '
        Me.miAutomatic.Enabled = False
        Me.miAutomatic.Index = 3
        Me.miAutomatic.Text = "&Automatic Save"
        '
        'miFix
        '
        Me.miFix.Enabled = False
        Me.miFix.Index = 1
        Me.miFix.Text = "&Fix Ends of Line"
        '
        'miTime
        '
        Me.miTime.Enabled = False
        Me.miTime.Index = 4
        Me.miTime.Text = "&Say Time"
        '
        'miOptions
        '
        Me.miOptions.Index = 11
        Me.miOptions.Text = "&Options..."
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 12
        Me.MenuItem2.Text = "-"
        '
        'miHelp
        '
        Me.miHelp.Index = 13
        Me.miHelp.Text = "&Help"
        '
        'miAbout
        '
        Me.miAbout.Index = 14
        Me.miAbout.Text = "&About Readers..."
        '
        'miExit
        '
        Me.miExit.Index = 15
        Me.miExit.Text = "&Exit"
        '
        'sfdDoc
        '
        Me.sfdDoc.CheckPathExists = False
        Me.sfdDoc.FileName = "doc1"
        Me.sfdDoc.OverwritePrompt = False
        Me.sfdDoc.RestoreDirectory = True
        Me.sfdDoc.Title = "Type a NEW file name"
        '
        'labReaders
        '
        Me.labReaders.Location = New System.Drawing.Point(16, 16)
        Me.labReaders.Name = "labReaders"
        Me.labReaders.Size = New System.Drawing.Size(80, 24)
        Me.labReaders.TabIndex = 0
        Me.labReaders.Text = "&Reader:"
        '
        'GBVolume
        '
        Me.GBVolume.Controls.AddRange(New System.Windows.Forms.Control() {Me.labVolume, Me.tbVolume})
        Me.GBVolume.Location = New System.Drawing.Point(184, 40)
        Me.GBVolume.Name = "GBVolume"
        Me.GBVolume.Size = New System.Drawing.Size(232, 80)
        Me.GBVolume.TabIndex = 2
        Me.GBVolume.TabStop = False
        Me.GBVolume.Text = "&Volume"
        '
        'labVolume
        '
        Me.labVolume.Location = New System.Drawing.Point(192, 40)
        Me.labVolume.Name = "labVolume"
        Me.labVolume.Size = New System.Drawing.Size(32, 16)
        Me.labVolume.TabIndex = 5
        Me.labVolume.Text = "50"
        '
        'tbVolume
        '
        Me.tbVolume.Location = New System.Drawing.Point(16, 24)
        Me.tbVolume.Maximum = 100
        Me.tbVolume.Name = "tbVolume"
        Me.tbVolume.Size = New System.Drawing.Size(168, 42)
        Me.tbVolume.TabIndex = 4
        Me.tbVolume.TickFrequency = 10
        Me.tbVolume.Value = 50
        '
        'lbVoice
        '
        Me.lbVoice.Location = New System.Drawing.Point(17, 40)
        Me.lbVoice.Name = "lbVoice"
        Me.lbVoice.Size = New System.Drawing.Size(144, 277)
        Me.lbVoice.TabIndex = 1
        '
        'GBSpeed
        '
        Me.GBSpeed.Controls.AddRange(New System.Windows.Forms.Control() {Me.labSpeed, Me.tbSpeed})
        Me.GBSpeed.Location = New System.Drawing.Point(184, 140)
        Me.GBSpeed.Name = "GBSpeed"
        Me.GBSpeed.Size = New System.Drawing.Size(231, 80)
        Me.GBSpeed.TabIndex = 3
        Me.GBSpeed.TabStop = False
        Me.GBSpeed.Text = "&Speed"
        '
        'labSpeed
        '
        Me.labSpeed.Location = New System.Drawing.Point(192, 40)
        Me.labSpeed.Name = "labSpeed"
        Me.labSpeed.Size = New System.Drawing.Size(32, 16)
        Me.labSpeed.TabIndex = 5
        Me.labSpeed.Text = "0"
        '
        'tbSpeed
        '
        Me.tbSpeed.Location = New System.Drawing.Point(16, 24)
        Me.tbSpeed.Minimum = -10
        Me.tbSpeed.Name = "tbSpeed"
        Me.tbSpeed.Size = New System.Drawing.Size(168, 42)
        Me.tbSpeed.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 344)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 23)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "&Directory"
        '
        'tbDirectory
        '
        Me.tbDirectory.Location = New System.Drawing.Point(88, 344)
        Me.tbDirectory.Name = "tbDirectory"
        Me.tbDirectory.Size = New System.Drawing.Size(328, 20)
        Me.tbDirectory.TabIndex = 6
        Me.tbDirectory.Text = ""
        '
        'GBPitch
        '
        Me.GBPitch.Controls.AddRange(New System.Windows.Forms.Control() {Me.labPitch, Me.tbPitch})
        Me.GBPitch.Location = New System.Drawing.Point(184, 240)
        Me.GBPitch.Name = "GBPitch"
        Me.GBPitch.Size = New System.Drawing.Size(231, 80)
        Me.GBPitch.TabIndex = 4
        Me.GBPitch.TabStop = False
        Me.GBPitch.Text = "&Pitch"
        '
        'labPitch
        '
        Me.labPitch.Location = New System.Drawing.Point(192, 40)
        Me.labPitch.Name = "labPitch"
        Me.labPitch.Size = New System.Drawing.Size(32, 16)
        Me.labPitch.TabIndex = 5
        Me.labPitch.Text = "0"
        '
        'tbPitch
        '
        Me.tbPitch.Location = New System.Drawing.Point(16, 24)
        Me.tbPitch.Minimum = -10
        Me.tbPitch.Name = "tbPitch"
        Me.tbPitch.Size = New System.Drawing.Size(168, 42)
        Me.tbPitch.TabIndex = 4
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 2
        Me.MenuItem4.Text = "-"
        '
        'MiSpeech
        '
        Me.MiSpeech.Index = 0
        Me.MiSpeech.Text = "&Speech Properties..."
        '
        'Readers
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(434, 383)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.GBPitch, Me.tbDirectory, Me.Label1, Me.labReaders, Me.GBVolume, Me.lbVoice, Me.GBSpeed})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Readers"
        Me.Opacity = 0.0R
        Me.ShowInTaskbar = False
        Me.Text = "Options"
        Me.TopMost = True
        Me.GBVolume.ResumeLayout(False)
        CType(Me.tbVolume, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GBSpeed.ResumeLayout(False)
        CType(Me.tbSpeed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GBPitch.ResumeLayout(False)
        CType(Me.tbPitch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents miOptions As System.Windows.Forms.MenuItem
    Friend WithEvents miExit As System.Windows.Forms.MenuItem
    Friend WithEvents miAbout As System.Windows.Forms.MenuItem
    Friend WithEvents MiSpeech As System.Windows.Forms.MenuItem
    Friend WithEvents miTime As System.Windows.Forms.MenuItem
    Friend WithEvents miStop As System.Windows.Forms.MenuItem
    Friend WithEvents miRead As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents miPutBookmark As System.Windows.Forms.MenuItem
    Friend WithEvents miGotoBookmark As System.Windows.Forms.MenuItem
    Friend WithEvents miAutomatic As System.Windows.Forms.MenuItem
    Friend WithEvents miRecord As System.Windows.Forms.MenuItem
    Friend WithEvents miBatch As System.Windows.Forms.MenuItem
    Friend WithEvents GBSpeed As System.Windows.Forms.GroupBox
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents GBVolume As System.Windows.Forms.GroupBox
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents labVolume As System.Windows.Forms.Label
    Friend WithEvents miFix As System.Windows.Forms.MenuItem
    Friend WithEvents tbVolume As System.Windows.Forms.TrackBar
    Friend WithEvents lbVoice As System.Windows.Forms.ListBox
    Friend WithEvents labSpeed As System.Windows.Forms.Label
    Friend WithEvents labPitch As System.Windows.Forms.Label
    Friend WithEvents tbSpeed As System.Windows.Forms.TrackBar
    Friend WithEvents sfdDoc As System.Windows.Forms.SaveFileDialog
    Friend WithEvents tbDirectory As System.Windows.Forms.TextBox
    Friend WithEvents tbPitch As System.Windows.Forms.TrackBar
    Friend WithEvents miNext As System.Windows.Forms.MenuItem
    Friend WithEvents miHelp As System.Windows.Forms.MenuItem
    Friend WithEvents GBPitch As System.Windows.Forms.GroupBox
    Friend WithEvents labReaders As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
