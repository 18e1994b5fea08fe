''' <summary>The layout of invoices: the invoice report source (SndRptInvoiceDocument).</summary>
Public Class InvoiceLayout
    Inherits DosDocument

    Public Sub New()
        ' Bill To labels only the first party line, and the lines after it are indented under that
        ' label. A document with no party values still prints the caption alone.
        Title = "TAX INVOICE" : PartyCaption = "Bill To"
        ' Up to seven items and the page mark stack on the right. An item that is blank in the
        ' first row is dropped, so the header block can shrink.
        Header = {F("DOC_NO", "Invoice No"), F("DOC_DATE", "Date", 0, "dd/MM/yyyy"), F("REF_NO", "Order No"), F("REF_DATE", "Order Date", 0, "dd/MM/yyyy"),
                  F("TRANSPORTER", "Transporter"), F("LR_NO", "LR No"), F("CASES", "Cases")}
        ' Twelve columns with a total width of 97 and 11 gaps make a page 108 wide, which leaves
        ' 72 for the party block. Take a page length of 66, two party lines, all header items and
        ' five totals: the header takes 15 lines and the footer 9. That leaves 42 lines of body
        ' per page, so a 100-line document prints on 3 pages.
        Columns = {F("#", "Sr", 3, "0"), F("PROD_NAME", "Product", 24), F("PACK", "Pack", 6), F("BATCH_NO", "Batch", 10), F("EXP_DATE", "Exp.", 5, "MM/yy"),
                   F("QTY", "Qty", 6, "0"), F("FREE_QTY", "Free", 5, "0"), F("MRP", "MRP", 8, "0.00"), F("RATE", "Rate", 8, "0.00"),
                   F("DISC_AMT", "Disc", 7, "0.00"), F("TAX_PER", "Tax%", 5, "0.00"), F("AMOUNT", "Amount", 10, "0.00")}
        ' Round Off and Net Amount print only when the first row holds them. The other three
        ' totals add up their line column when the first row's value is blank.
        Totals = {F("GROSS_AMT", "Gross Amount", 0, "0.00", "AMOUNT"), F("TOTAL_DISC", "Discount", 0, "0.00", "DISC_AMT"),
                  F("TOTAL_TAX", "Tax", 0, "0.00", "TAX_AMT"), F("ROUND_OFF", "Round Off", 0, "0.00"), F("NET_AMT", "Net Amount", 0, "0.00")}
    End Sub

End Class

''' <summary>The invoice saved as a text file: the 14th argument names the file.</summary>
Public Class bsInvoicePrint
    Inherits InvoiceLayout
    Public Sub New()
        ' Argument 14 is objArg14; when the caller leaves it out, the file name handed to
        ' LinePrinter stays blank.
        FileArgument = 14
    End Sub
End Class

Public Class bsInvoiceAdd
    Inherits InvoiceLayout
End Class

Public Class bsInvoiceArex
    Inherits InvoiceLayout
End Class

Public Class bsInvoiceBesins
    Inherits InvoiceLayout
End Class

Public Class bsInvoiceBSV
    Inherits InvoiceLayout
End Class

Public Class bsInvoiceElan
    Inherits InvoiceLayout
End Class

Public Class bsInvoiceElder
    Inherits InvoiceLayout
End Class

Public Class bsInvoiceEmenox
    Inherits InvoiceLayout
End Class

Public Class bsInvoiceGlenmarksCnF
    Inherits InvoiceLayout
End Class

Public Class bsInvoiceGlenmarksDist
    Inherits InvoiceLayout
End Class

Public Class bsInvoiceHexagon
    Inherits InvoiceLayout
End Class

Public Class bsInvoiceMas
    Inherits InvoiceLayout
End Class

Public Class bsInvoiceMedmanor
    Inherits InvoiceLayout
End Class

Public Class bsInvoiceMicroCherrishFlorrish
    Inherits InvoiceLayout
End Class

Public Class bsInvoiceMicroMivivioDalravotext
    Inherits InvoiceLayout
End Class

Public Class bsInvoiceMicroPark
    Inherits InvoiceLayout
End Class

Public Class bsInvoiceMolekule
    Inherits InvoiceLayout
End Class

Public Class bsInvoicePlethico
    Inherits InvoiceLayout
End Class

Public Class bsInvoicePrePrintedAdd
    Inherits InvoiceLayout
End Class

Public Class bsInvoicePrePrintedElan
    Inherits InvoiceLayout
End Class

Public Class bsInvoicePrePrintedElder
    Inherits InvoiceLayout
End Class

Public Class bsInvoicePrePrintedEldeRia
    Inherits InvoiceLayout
End Class

Public Class bsInvoicePrePrintedHospitalTablet
    Inherits InvoiceLayout
End Class

Public Class bsInvoicePrePrintedTablet
    Inherits InvoiceLayout
End Class

Public Class bsInvoicePrePrintNorneren
    Inherits InvoiceLayout
End Class

Public Class bsInvoiceShreya
    Inherits InvoiceLayout
End Class

Public Class bsInvoiceSted
    Inherits InvoiceLayout
End Class

Public Class bsInvoiceSunrise
    Inherits InvoiceLayout
End Class

Public Class bsInvoiceTablet
    Inherits InvoiceLayout
End Class

Public Class bsInvoicetext
    Inherits InvoiceLayout
End Class

Public Class bsInvoiceWanbury
    Inherits InvoiceLayout
End Class

Public Class bsInvoiceWiscon
    Inherits InvoiceLayout
End Class

Public Class bsInvoiceZEN
    Inherits InvoiceLayout
End Class

Public Class bsInvoiceZenGeneric
    Inherits InvoiceLayout
End Class

Public Class bsInvPCIL
    Inherits InvoiceLayout
End Class

Public Class bsPrePrintedInvoiceBSV
    Inherits InvoiceLayout
End Class

''' <summary>
''' Adds nothing to InvoiceLayout; like the other classes here with no constructor, it prints the
''' invoice layout unchanged under its own class name.
''' </summary>
Public Class bsRetailInvoiceADD
    Inherits InvoiceLayout
End Class
