''' <summary>The layout of goods receipt notes (SndRptGrnDocument).</summary>
Public Class GrnLayout
    Inherits DosDocument

    Public Sub New()
        Title = "GOODS RECEIPT NOTE" : PartyCaption = "Supplier"
        Header = {F("DOC_NO", "GRN No"), F("DOC_DATE", "Date", 0, "dd/MM/yyyy"), F("REF_NO", "Supp Inv No"), F("REF_DATE", "Inv Date", 0, "dd/MM/yyyy"),
                  F("TRANSPORTER", "Transporter"), F("LR_NO", "LR No")}
        ' Exp. has a date format, so its value is parsed as a date, printed as month/year and
        ' left-aligned. Numeric columns are right-aligned, and a caption that is too long keeps
        ' its rightmost characters. Widths of 83 plus 8 gaps make a page 91 wide.
        Columns = {F("#", "Sr", 3, "0"), F("PROD_NAME", "Product", 26), F("PACK", "Pack", 6), F("BATCH_NO", "Batch", 10), F("EXP_DATE", "Exp.", 5, "MM/yy"),
                   F("QTY", "Recd Qty", 8, "0"), F("FREE_QTY", "Free", 5, "0"), F("RATE", "Rate", 9, "0.00"), F("AMOUNT", "Amount", 11, "0.00")}
        ' Gross Amount and Tax fall back to adding up AMOUNT and TAX_AMT over all rows when the
        ' first row's total is blank. Net Amount has no fallback, so it is left out when the first
        ' row has none.
        Totals = {F("GROSS_AMT", "Gross Amount", 0, "0.00", "AMOUNT"), F("TOTAL_TAX", "Tax", 0, "0.00", "TAX_AMT"), F("NET_AMT", "Net Amount", 0, "0.00")}
    End Sub

End Class

Public Class bsGRNPrint
    Inherits GrnLayout
End Class

Public Class bsGRNAdd
    Inherits GrnLayout
End Class

Public Class bsGRNAlmerix
    Inherits GrnLayout
End Class

Public Class bsGRNbsv
    Inherits GrnLayout
End Class

Public Class bsGRNDorrilio
    Inherits GrnLayout
End Class

Public Class bsGRNElan
    Inherits GrnLayout
End Class

Public Class bsGrnElder
    Inherits GrnLayout
End Class

Public Class bsGRNFentafen
    Inherits GrnLayout
End Class

Public Class bsGRNGarvefen
    Inherits GrnLayout
End Class

Public Class bsGRNGarvoro
    Inherits GrnLayout
End Class

Public Class bsGRNHexagon
    Inherits GrnLayout
End Class

Public Class bsGRNMicroMivivioDalravo
    Inherits GrnLayout
End Class

Public Class bsGRNNorbenia
    Inherits GrnLayout
End Class

Public Class bsGRNNorneren
    Inherits GrnLayout
End Class

Public Class bsGRNSted
    Inherits GrnLayout
End Class

Public Class bsGRNTablet
    Inherits GrnLayout
End Class

Public Class bsGRNZen
    Inherits GrnLayout
End Class

''' <summary>
''' Adds nothing to GrnLayout; PrintDocument passes this class's name to LinePrinter as the job
''' name.
''' </summary>
Public Class bsGRNZenririx
    Inherits GrnLayout
End Class
