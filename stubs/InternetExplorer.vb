' Stand-in for Internet Explorer (SHDocVw, mshtml), missing here: one window shows the page IE_PAGE
Namespace Global.SHDocVw

    Public Class ShellWindowsClass
        Inherits List(Of InternetExplorer)

        Public Sub New()
            If Environ("IE_PAGE") <> "" Then Add(New InternetExplorer With {.Document = New mshtml.HTMLDocumentClass With {.html = IO.File.ReadAllText(Environ("IE_PAGE"))}})
        End Sub
    End Class

    Public Class InternetExplorer
        Public Document As mshtml.HTMLDocumentClass
    End Class

End Namespace

Namespace Global.mshtml

    Public Class HTMLDocumentClass
        Friend html As String
        Public selection As New IHTMLSelectionObject

        Public Function body() As IHTMLBodyElement
            Dim text As String = Regex.Replace(html, "(?is).*<body[^>]*>|</body>.*|<[^>]*>", " ")
            Return New IHTMLBodyElement With {.text = Regex.Replace(Net.WebUtility.HtmlDecode(text), "\s+", " ").Trim()}
        End Function
    End Class

    Public Class IHTMLSelectionObject
        Public Function createRange() As IHTMLTxtRange
            ' The text is always empty here, unlike a real selection range, which holds the text
            ' selected in the page.
            Return New IHTMLTxtRange With {.text = ""}
        End Function
    End Class

    Public Class IHTMLBodyElement
        Friend text As String

        Public Function createTextRange() As IHTMLTxtRange
            Return New IHTMLTxtRange With {.text = text}
        End Function
    End Class

    Public Class IHTMLTxtRange
        Public text As String
    End Class

End Namespace
