' Stand-in for Internet Explorer's document library (mshtml), which cannot be had here. A
' document of the stand-in browser holds no elements.
Namespace mshtml
    Public Interface IHTMLElement
        Property innerText As String
        Sub setAttribute(strName As String, objValue As Object, Optional lFlags As Integer = 1)
        Sub click()
    End Interface

    Public Class IHTMLElementCollection
        Inherits List(Of IHTMLElement)
    End Class

    Public Interface HTMLDocument
        Function getElementsByName(strName As String) As IHTMLElementCollection
        Function getElementsByTagName(strTag As String) As IHTMLElementCollection
    End Interface

    ''' <summary>
    ''' Each lookup returns a new empty collection whatever name or tag it is given, unlike Internet
    ''' Explorer's document, which returns the elements that match; so no element is ever found to
    ''' fill in or click.
    ''' </summary>
    Public Class HTMLDocumentClass
        Implements HTMLDocument

        Public Function getElementsByName(strName As String) As IHTMLElementCollection Implements HTMLDocument.getElementsByName
            Return New IHTMLElementCollection()
        End Function

        Public Function getElementsByTagName(strTag As String) As IHTMLElementCollection Implements HTMLDocument.getElementsByTagName
            Return New IHTMLElementCollection()
        End Function
    End Class
End Namespace
