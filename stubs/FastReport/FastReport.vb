' Stand-in for the FastReport reporting library, which no package registry here serves.
Namespace FastReport
    Public Class Report
    End Class
    Public Class ReportPage
    End Class
End Namespace
Namespace FastReport.Data
End Namespace
Namespace FastReport.Preview
    Public Class PreviewControl
        Inherits System.Windows.Forms.UserControl
        Public Event PageChanged As System.EventHandler
    End Class
End Namespace
Namespace FastReport.Utils
    Public Enum UIStyle
        VisualStudio
    End Enum
End Namespace
Namespace FastReport.Export
    Public Class ExportBase
    End Class
End Namespace
Namespace FastReport.Export.Pdf
    Public Class PDFExport
        Inherits FastReport.Export.ExportBase
    End Class
End Namespace
Namespace FastReport.Export.Html
    Public Class HTMLExport
        Inherits FastReport.Export.ExportBase
    End Class
End Namespace
Namespace FastReport.Export.OoXML
    Public Class Excel2007Export
        Inherits FastReport.Export.ExportBase
    End Class
    Public Class Word2007Export
        Inherits FastReport.Export.ExportBase
    End Class
End Namespace
