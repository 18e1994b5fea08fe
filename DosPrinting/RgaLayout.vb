''' <summary>The layout of goods returned by customers (SndRptRgaDocument).</summary>
Public Class RgaLayout
    Inherits DosDocument

    Public Sub New()
        Title = "GOODS RETURN ADVICE" : PartyCaption = "Customer"
        Header = {F("DOC_NO", "RGA No"), F("DOC_DATE", "Date", 0, "dd/MM/yyyy"), F("REF_NO", "Invoice No"), F("REF_DATE", "Inv Date", 0, "dd/MM/yyyy"),
                  F("TRANSPORTER", "Transporter"), F("LR_NO", "LR No")}
        Columns = {F("#", "Sr", 3, "0"), F("PROD_NAME", "Product", 24), F("BATCH_NO", "Batch", 10), F("EXP_DATE", "Exp.", 5, "MM/yy"), F("QTY", "Qty", 6, "0"),
                   F("RATE", "Rate", 8, "0.00"), F("AMOUNT", "Amount", 10, "0.00"), F("REASON", "Reason", 14)}
        Totals = {F("GROSS_AMT", "Gross Amount", 0, "0.00", "AMOUNT"), F("TOTAL_TAX", "Tax", 0, "0.00", "TAX_AMT"), F("NET_AMT", "Net Amount", 0, "0.00")}
    End Sub

End Class

Public Class bsRGAPrint
    Inherits RgaLayout
End Class

Public Class bsRGAAdd
    Inherits RgaLayout
End Class

Public Class bsRGAAlmerix
    Inherits RgaLayout
End Class

Public Class bsRGAbsv
    Inherits RgaLayout
End Class

Public Class bsRGADorrilio
    Inherits RgaLayout
End Class

Public Class bsRGAElan
    Inherits RgaLayout
End Class

Public Class bsRGAElder
    Inherits RgaLayout
End Class

Public Class bsRGAElrito
    Inherits RgaLayout
End Class

Public Class bsRGAFentafen
    Inherits RgaLayout
End Class

Public Class bsRGAFidelity
    Inherits RgaLayout
End Class

Public Class bsRGAGarvoro
    Inherits RgaLayout
End Class

Public Class bsRGAHexagon
    Inherits RgaLayout
End Class

Public Class bsRGANorbenia
    Inherits RgaLayout
End Class

Public Class bsRGANorneren
    Inherits RgaLayout
End Class

Public Class bsRGAPrintElderia
    Inherits RgaLayout
End Class

Public Class bsRGASted
    Inherits RgaLayout
End Class

Public Class bsRGASunrise
    Inherits RgaLayout
End Class

Public Class bsRGATablet
    Inherits RgaLayout
End Class

Public Class bsRGAZen
    Inherits RgaLayout
End Class
