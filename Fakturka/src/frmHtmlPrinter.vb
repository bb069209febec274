''' <summary>
''' Empty form class; it adds no fields, properties or handlers.
''' </summary>
Public Class frmHtmlPrinter

End Class
