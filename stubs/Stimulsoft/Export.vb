' Stand-in for the Stimulsoft report engine's PDF export service, a commercial renderer that can't
' be had here. StiReport.ExportDocument writes the report's data as plain text whatever the service.

Namespace Stimulsoft.Report.Export

    Public Class StiPdfExportService
    End Class

End Namespace
