''' <summary>The layout of stock transfer notes (SNDRPTSTNDOCUMENT; the proforma invoice of a transfer reads SndRptProformaInvoiceDocument).</summary>
Public Class StnLayout
    Inherits DosDocument

    Public Sub New()
        Title = "STOCK TRANSFER NOTE" : PartyCaption = "Consignee"
        Header = {F("DOC_NO", "STN No"), F("DOC_DATE", "Date", 0, "dd/MM/yyyy"), F("REF_NO", "Order No"), F("TRANSPORTER", "Transporter"),
                  F("LR_NO", "LR No"), F("VEHICLE_NO", "Vehicle No"), F("ROAD_PERMIT", "Road Permit"), F("CASES", "Cases")}
        Columns = {F("#", "Sr", 3, "0"), F("PROD_NAME", "Product", 28), F("PACK", "Pack", 6), F("BATCH_NO", "Batch", 10), F("EXP_DATE", "Exp.", 5, "MM/yy"),
                   F("QTY", "Qty", 7, "0"), F("RATE", "Rate", 9, "0.00"), F("AMOUNT", "Amount", 11, "0.00")}
        Totals = {F("GROSS_AMT", "Total Value", 0, "0.00", "AMOUNT"), F("TOTAL_TAX", "Tax", 0, "0.00", "TAX_AMT"), F("NET_AMT", "Net Value", 0, "0.00")}
    End Sub

End Class

''' <summary>The transfer saved as a text file: the 13th argument names the file.</summary>
Public Class bsSTNPCS
    Inherits StnLayout
    Public Sub New()
        FileArgument = 13
    End Sub
End Class

''' <summary>The transfer's proforma invoice: the 13th argument names a file, blank prints.</summary>
Public Class bsProformaInv
    Inherits StnLayout
    Public Sub New()
        Title = "PROFORMA INVOICE" : FileArgument = 13
    End Sub
End Class

Public Class bsProfomaInvDALRODOR
    Inherits StnLayout
End Class

Public Class bsSTNAdd
    Inherits StnLayout
End Class

Public Class bsSTNArex
    Inherits StnLayout
End Class

Public Class bsSTNBesins
    Inherits StnLayout
End Class

Public Class bsSTNBSV
    Inherits StnLayout
End Class

Public Class bsSTNElan
    Inherits StnLayout
End Class

Public Class bsSTNElder
    Inherits StnLayout
End Class

Public Class bsSTNElderia
    Inherits StnLayout
End Class

Public Class bsSTNEmenox
    Inherits StnLayout
End Class

Public Class bsSTNGlenmarks
    Inherits StnLayout
End Class

Public Class bsSTNHexagon
    Inherits StnLayout
End Class

Public Class bsSTNMas
    Inherits StnLayout
End Class

Public Class bsSTNMedmanor
    Inherits StnLayout
End Class

Public Class bsSTNMicroCherrishFlorrish
    Inherits StnLayout
End Class

Public Class bsSTNMicropark
    Inherits StnLayout
End Class

Public Class bsSTNMolekule
    Inherits StnLayout
End Class

Public Class bsSTNPCIL
    Inherits StnLayout
End Class

Public Class bsSTNPrePrintedAdd
    Inherits StnLayout
End Class

Public Class bsSTNPrePrintedBSV
    Inherits StnLayout
End Class

Public Class bsSTNPrePrintedHospitalTablet
    Inherits StnLayout
End Class

Public Class bsSTNPrePrintedTablet
    Inherits StnLayout
End Class

Public Class bsSTNShreya
    Inherits StnLayout
End Class

Public Class bsSTNstedman
    Inherits StnLayout
End Class

Public Class bsSTNSunrise
    Inherits StnLayout
End Class

Public Class bsSTNTablet
    Inherits StnLayout
End Class

Public Class bsSTNtext
    Inherits StnLayout
End Class

Public Class bsSTNWanbury
    Inherits StnLayout
End Class

Public Class bsSTNWiscon
    Inherits StnLayout
End Class

Public Class bsSTNZen
    Inherits StnLayout
End Class
