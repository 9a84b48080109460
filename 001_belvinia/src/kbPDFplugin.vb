' Contract for loading a named PDF file and returning a string.
Namespace belvinia
Friend Interface kbPDFplugin
    Function LoadPDF(PDFfileName As String) As String
End Interface
End Namespace
