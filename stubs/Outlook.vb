' Stand-in for Outlook, missing here: the selected mails are the .txt files in OUTLOOK_SELECTION
Namespace Global.Outlook

    Public Class ApplicationClass
        Public Function ActiveExplorer() As Explorer
            Return New Explorer
        End Function
    End Class

    Public Class Explorer
        Public Selection As New Selection
    End Class

    Public Class Selection
        Inherits List(Of String)

        Public Sub New()
            If Environ("OUTLOOK_SELECTION") <> "" Then AddRange(IO.Directory.GetFiles(Environ("OUTLOOK_SELECTION"), "*.txt")) : Sort()
        End Sub

        Default Public Shadows ReadOnly Property Item(Index As Integer) As MailItemClass
            Get
                Dim lines() As String = IO.File.ReadAllLines(MyBase.Item(Index - 1))
                Return New MailItemClass With {.Subject = lines(0), .Body = String.Join(vbCrLf, lines.Skip(1))}
            End Get
        End Property
    End Class

    Public Class MailItemClass
        Public Subject, Body As String
    End Class

    ''' <summary>
    ''' These classes are empty here, unlike the Outlook classes of these names, which have members.
    ''' </summary>
    Public Class NameSpaceClass : End Class
    Public Class FoldersClass : End Class
    Public Class MAPIFolder : End Class
    Public Class ItemsClass : End Class

End Namespace
