''' <summary>The layout of miscellaneous credit notes (spSndRptCNDNMiscellaneous: the table SndRptCNDNMiscellaneous).</summary>
Public Class CreditNoteLayout
    Inherits DosDocument

    ''' <summary>
    ''' Sets only what LayOut reads; FileArgument stays 0, so no argument names an output file.
    ''' </summary>
    Public Sub New()
        Title = "CREDIT NOTE" : PartyCaption = "Credited To" : RemarksField = "NARRATION"
        ' Header items ignore their width: each prints as its caption padded to 11 and then the
        ' value, and is dropped when the value is blank.
        Header = {F("DOC_NO", "Note No"), F("DOC_DATE", "Date", 0, "dd/MM/yyyy"), F("REF_NO", "Ref No"), F("REF_DATE", "Ref Date", 0, "dd/MM/yyyy")}
        ' The line width is 3+40+22+12 plus three separating spaces, which is 80, the minimum. Sr
        ' and Amount have number formats, so they are right-aligned, and the text columns are cut
        ' or padded.
        Columns = {F("#", "Sr", 3, "0"), F("PARTICULARS", "Particulars", 40), F("GL_NAME", "Account", 22), F("AMOUNT", "Amount", 12, "0.00")}
        ' A blank or missing GROSS_AMT or TOTAL_TAX falls back to summing AMOUNT or TAX_AMT over
        ' the rows, where the source has that column; a blank NET_AMT prints no line.
        Totals = {F("GROSS_AMT", "Amount", 0, "0.00", "AMOUNT"), F("TOTAL_TAX", "Tax", 0, "0.00", "TAX_AMT"), F("NET_AMT", "Net Amount", 0, "0.00")}
    End Sub

End Class

''' <summary>
''' Keeps the layout unchanged; its type name is what PrintDocument passes to LinePrinter.Print.
''' </summary>
Public Class bsCNDNMiscCredit
    Inherits CreditNoteLayout
End Class

Public Class bsCNDNMiscCreditAdd
    Inherits CreditNoteLayout
End Class

Public Class bsCNDNMiscCreditArex
    Inherits CreditNoteLayout
End Class

Public Class bsCNDNMiscCreditElan
    Inherits CreditNoteLayout
End Class

Public Class bsCNDNMiscCreditEmenox
    Inherits CreditNoteLayout
End Class

Public Class bsCNDNMiscCreditHexagon
    Inherits CreditNoteLayout
End Class

Public Class bsCNDNMiscCreditMas
    Inherits CreditNoteLayout
End Class

Public Class bsCNDNMiscCreditMicroCherrishFlorrish
    Inherits CreditNoteLayout
End Class

Public Class bsCNDNMiscCreditMolekule
    Inherits CreditNoteLayout
End Class

Public Class bsCNDNMiscCREDITPCIL
    Inherits CreditNoteLayout
End Class

Public Class bsCNDNMiscCreditPlethico
    Inherits CreditNoteLayout
End Class

Public Class bsCNDNMiscCreditShreya
    Inherits CreditNoteLayout
End Class

Public Class bsCNDNMiscCreditSunrise
    Inherits CreditNoteLayout
End Class

Public Class bsCNDNMiscCreditTablet
    Inherits CreditNoteLayout
End Class

Public Class bsCNDNMiscCreditWiscon
    Inherits CreditNoteLayout
End Class

Public Class bsCNDNMiscCreditZen
    Inherits CreditNoteLayout
End Class

Public Class bsCNDNMisCreditMed
    Inherits CreditNoteLayout
End Class

Public Class bsCNDNMisCreditSted
    Inherits CreditNoteLayout
End Class

Public Class bsCreditMis
    Inherits CreditNoteLayout
End Class

Public Class bsCreditMisBesins
    Inherits CreditNoteLayout
End Class

Public Class bsCreditMisFidelity
    Inherits CreditNoteLayout
End Class
