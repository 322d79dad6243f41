' Stand-in for mshtml, the COM interfaces of Internet Explorer's document: the three the module casts
' to, to read the selected text of a page.
Namespace mshtml
    Public Interface IHTMLTxtRange
        ReadOnly Property text As String
    End Interface

    Public Interface IHTMLSelectionObject
        Function createRange() As Object
    End Interface

    Public Interface IHTMLDocument2
        ReadOnly Property selection As IHTMLSelectionObject
    End Interface
End Namespace
