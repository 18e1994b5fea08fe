''' <summary>The layout of miscellaneous debit notes (spSndRptCNDNMiscellaneous: the table SndRptCNDNMiscellaneous).</summary>
Public Class DebitNoteLayout
    Inherits DosDocument

    ''' <summary>
    ''' Differs from the credit-note layout only in title and party caption; FileArgument stays 0,
    ''' so output never goes to a file named in the arguments.
    ''' </summary>
    Public Sub New()
        ' "Debited To" is padded to 12 before the colon; NARRATION prints as a Remarks line only
        ' when it is not empty.
        Title = "DEBIT NOTE" : PartyCaption = "Debited To" : RemarksField = "NARRATION"
        Header = {F("DOC_NO", "Note No"), F("DOC_DATE", "Date", 0, "dd/MM/yyyy"), F("REF_NO", "Ref No"), F("REF_DATE", "Ref Date", 0, "dd/MM/yyyy")}
        ' Sr is the row's 1-based position after sorting by SR_NO when that column exists, not a
        ' source column.
        Columns = {F("#", "Sr", 3, "0"), F("PARTICULARS", "Particulars", 40), F("GL_NAME", "Account", 22), F("AMOUNT", "Amount", 12, "0.00")}
        ' Totals print right-aligned to the 80-character line width; a computed sum uses the
        ' invariant "0.00" format.
        Totals = {F("GROSS_AMT", "Amount", 0, "0.00", "AMOUNT"), F("TOTAL_TAX", "Tax", 0, "0.00", "TAX_AMT"), F("NET_AMT", "Net Amount", 0, "0.00")}
    End Sub

End Class

''' <summary>
''' Inherits the debit layout unchanged; PrintDocument hands its type name to LinePrinter.Print.
''' </summary>
Public Class bsCNDNMiscDebit
    Inherits DebitNoteLayout
End Class

Public Class bsCNDNMiscDebitAdd
    Inherits DebitNoteLayout
End Class

Public Class bsCNDNMiscDebitArex
    Inherits DebitNoteLayout
End Class

Public Class bsCNDNMiscDebitElan
    Inherits DebitNoteLayout
End Class

Public Class bsCNDNMiscDebitEmenox
    Inherits DebitNoteLayout
End Class

Public Class bsCNDNMiscDebitHexagon
    Inherits DebitNoteLayout
End Class

Public Class bsCNDNMiscDebitMicroCherrishFlorrish
    Inherits DebitNoteLayout
End Class

Public Class bsCNDNMiscDebitMolekule
    Inherits DebitNoteLayout
End Class

Public Class bsCNDNMiscDebitPlethico
    Inherits DebitNoteLayout
End Class

Public Class bsCNDNMiscDebitShreya
    Inherits DebitNoteLayout
End Class

Public Class bsCNDNMiscDebitSunrise
    Inherits DebitNoteLayout
End Class

Public Class bsCNDNMiscDebitTablet
    Inherits DebitNoteLayout
End Class

Public Class bsCNDNMiscDebitWison
    Inherits DebitNoteLayout
End Class

Public Class bsCNDNMiscDebitZen
    Inherits DebitNoteLayout
End Class

Public Class bsCNDNMisDebitMas
    Inherits DebitNoteLayout
End Class

Public Class bsDebitMis
    Inherits DebitNoteLayout
End Class

Public Class bsDebitMisBesins
    Inherits DebitNoteLayout
End Class

Public Class bsDebitMisFidelity
    Inherits DebitNoteLayout
End Class

Public Class bsDebitMisMed
    Inherits DebitNoteLayout
End Class
