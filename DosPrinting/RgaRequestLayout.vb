''' <summary>The layout of requests to return goods (SndRptRGARequestDocument).</summary>
Public Class RgaRequestLayout
    Inherits DosDocument

    Public Sub New()
        Title = "RGA REQUEST" : PartyCaption = "Customer"
        Header = {F("DOC_NO", "Request No"), F("DOC_DATE", "Date", 0, "dd/MM/yyyy"), F("REF_NO", "Invoice No"), F("REF_DATE", "Inv Date", 0, "dd/MM/yyyy")}
        Columns = {F("#", "Sr", 3, "0"), F("PROD_NAME", "Product", 26), F("PACK", "Pack", 6), F("BATCH_NO", "Batch", 10), F("EXP_DATE", "Exp.", 5, "MM/yy"),
                   F("QTY", "Qty", 6, "0"), F("RATE", "Rate", 8, "0.00"), F("AMOUNT", "Value", 10, "0.00"), F("REASON", "Reason", 14)}
        Totals = {F("", "Total Qty", 0, "0", "QTY"), F("NET_AMT", "Total Value", 0, "0.00", "AMOUNT")}
    End Sub

End Class

Public Class bsRGARequest
    Inherits RgaRequestLayout
End Class

Public Class bsRGARequestAlmerix
    Inherits RgaRequestLayout
End Class

Public Class bsRGARequestElder
    Inherits RgaRequestLayout
End Class

Public Class bsRGARequestElderia
    Inherits RgaRequestLayout
End Class

Public Class bsRGARequestNorneren
    Inherits RgaRequestLayout
End Class

Public Class bsRGARequestZen
    Inherits RgaRequestLayout
End Class
