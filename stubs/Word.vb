' Stand-in for Word, missing here: the document open is the text file named by WORD_DOCUMENT
Namespace Global.Word

    Public Class ApplicationClass
        Public Documents As New Documents

        Public Sub New()
            If Environ("WORD_DOCUMENT") <> "" Then Documents.Open(Environ("WORD_DOCUMENT"))
        End Sub

        Public Function ActiveDocument() As DocumentClass
            Return Documents(Documents.Count - 1)
        End Function

        Public Function Selection() As Selection
            Return New Selection With {.Range = ActiveDocument.Range(ActiveDocument.selStart, ActiveDocument.selEnd)}
        End Function
    End Class

    Public Class Documents
        Inherits List(Of DocumentClass)

        Public Function Open(FileName As String) As DocumentClass
            Add(New DocumentClass With {.FullName = FileName, .documents = Me, .text = String.Join(vbCr, IO.File.ReadAllLines(FileName))})
            Return Item(Count - 1)
        End Function
    End Class

    Public Class DocumentClass
        Friend documents As Documents
        Friend text As String
        Friend selStart, selEnd As Integer
        Public FullName As String
        Public Bookmarks As New Bookmarks

        Public Function Content() As Range
            ' The range ends at the last character, with no closing paragraph mark, unlike Word,
            ' whose content always ends with one.
            Return Range(0, text.Length)
        End Function

        Public Function Range(Start As Integer, [End] As Integer) As Range
            Return New Range With {.document = Me, .Start = Start, .End = [End]}
        End Function

        Public Sub Save()
            IO.File.WriteAllLines(FullName, Split(text, vbCr))
        End Sub

        Public Sub Close()
            documents.Remove(Me)
        End Sub
    End Class

    Public Class Range
        Friend document As DocumentClass
        Public Start, [End] As Integer

        Public Property Text As String
            Get
                Return document.text.Substring(Start, [End] - Start)
            End Get
            Set(value As String)
                document.text = document.text.Substring(0, Start) & value & document.text.Substring([End])
                [End] = Start + value.Length
            End Set
        End Property

        Public Function Sentences() As Sentences
            Return New Sentences With {.range = Me}
        End Function

        Public Sub [Select]()
            document.selStart = Start
            document.selEnd = [End]
        End Sub
    End Class

    ' A sentence ends at . ! ? or a paragraph's end, and takes the spaces that follow
    Public Class Sentences
        Friend range As Range

        Public Function First() As Range
            Dim m As Match = Regex.Match(range.Text, "^[^\r]*?([.!?](?=\s|$)|\r|$)\s*", RegexOptions.Singleline)
            Return range.document.Range(range.Start, range.Start + m.Length)
        End Function
    End Class

    Public Class Selection
        Public Range As Range
    End Class

    Public Class Bookmarks
        Inherits Dictionary(Of String, Bookmark)

        Public Overloads Sub Add(Name As String, Range As Range)
            ' The given Range is kept as it is, so later edits to the text do not move the
            ' bookmark, unlike Word, where bookmarks shift with inserted or deleted text.
            Item(Name) = New Bookmark With {.Range = Range}
        End Sub
    End Class

    Public Class Bookmark
        Public Range As Range
    End Class

End Namespace
