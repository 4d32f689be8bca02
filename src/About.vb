''' <summary>
''' Dialog that shows the program name and assembly version; OK closes it with an OK result.
''' </summary>
Public Class About
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.labReaders = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'labReaders
        '
        Me.labReaders.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labReaders.Text = "Readers" & vbCrLf & "Version " & GetType(About).Assembly.GetName().Version.ToString()
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnOK.Text = "OK"
        '
        'About
        '
        Me.AcceptButton = Me.btnOK
        Me.ClientSize = New System.Drawing.Size(200, 80)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.labReaders, Me.btnOK})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Text = "About Readers"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents labReaders As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button

End Class
