''' <summary>
''' Zero-height tool window centred on screen that shows only its starting title.
''' </summary>
Public Class Splash
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        '
        'Splash
        '
        Me.ClientSize = New System.Drawing.Size(240, 0)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Readers is starting..."

    End Sub

End Class
