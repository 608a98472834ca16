' Stand-in for the Stimulsoft report engine's barcode component, a commercial renderer that can't
' be had here. It holds the barcode kind and code expression the program sets; nothing is drawn.

Imports Stimulsoft.Report.Components

Namespace Stimulsoft.Report.BarCodes

    Public Class StiBarCode
        Inherits StiComponent

        Public Property BarCodeType As StiBarCodeTypeService
        Public Property Code As StiBarCodeExpression
        Public Property AutoScale As Boolean
        Public Property ShowLabelText As Boolean

    End Class

    Public MustInherit Class StiBarCodeTypeService
    End Class

    Public Class StiInterleaved2of5BarCodeType
        Inherits StiBarCodeTypeService
    End Class

    Public Class StiCode39BarCodeType
        Inherits StiBarCodeTypeService

        Public Property CheckSum As StiCheckSum

    End Class

    Public Class StiCode128aBarCodeType
        Inherits StiBarCodeTypeService
    End Class

    Public Enum StiCheckSum
        No
        Yes
    End Enum

End Namespace
