''' <summary>The layout of excise invoices and transfers (SndRptExciseInvoiceDocument, SndRptExciseSTNDocument).</summary>
Public Class ExciseLayout
    Inherits DosDocument

    ''' <summary>
    ''' The base constructor runs first, so the layout tables set here replace the empty ones of
    ''' DosDocument and apply to every excise class that does not set them again.
    ''' </summary>
    Public Sub New()
        Title = "EXCISE INVOICE" : PartyCaption = "Consignee"
        Header = {F("DOC_NO", "Doc No"), F("DOC_DATE", "Date", 0, "dd/MM/yyyy"), F("REF_NO", "Order No"), F("TRANSPORTER", "Transporter"), F("LR_NO", "LR No")}
        Columns = {F("#", "Sr", 3, "0"), F("PROD_NAME", "Product", 24), F("TARIFF_NO", "Tariff", 8), F("BATCH_NO", "Batch", 10), F("QTY", "Qty", 6, "0"),
                   F("RATE", "Rate", 8, "0.00"), F("AMOUNT", "Amount", 10, "0.00"), F("EXCISE_PER", "Exc%", 5, "0.00"), F("EXCISE_AMT", "Excise", 9, "0.00")}
        Totals = {F("GROSS_AMT", "Gross Amount", 0, "0.00", "AMOUNT"), F("TOTAL_EXCISE", "Excise Duty", 0, "0.00", "EXCISE_AMT"),
                  F("TOTAL_TAX", "Tax", 0, "0.00", "TAX_AMT"), F("NET_AMT", "Net Amount", 0, "0.00")}
    End Sub


End Class

Public Class bsExciseInvoicePCIL
    Inherits ExciseLayout
End Class
''' <summary>The excise stock transfer: the excise layout under its own title.</summary>
Public Class bsExciseSTNPCIL
    Inherits ExciseLayout
    Public Sub New()
        ' The ExciseLayout constructor runs first, so only the title changes; columns, totals and
        ' the Consignee caption are kept.
        Title = "EXCISE STOCK TRANSFER NOTE"
    End Sub
End Class
