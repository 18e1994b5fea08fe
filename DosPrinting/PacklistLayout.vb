''' <summary>The layout of pack lists (SNDRPTPACKLISTDOCUMENT).</summary>
Public Class PacklistLayout
    Inherits DosDocument

    Public Sub New()
        Title = "PACKING LIST" : PartyCaption = "Customer"
        Header = {F("DOC_NO", "Packlist No"), F("DOC_DATE", "Date", 0, "dd/MM/yyyy"), F("REF_NO", "Order No"), F("CASES", "Cases")}
        Columns = {F("#", "Sr", 3, "0"), F("PROD_NAME", "Product", 30), F("PACK", "Pack", 6), F("BATCH_NO", "Batch", 10), F("EXP_DATE", "Exp.", 5, "MM/yy"),
                   F("QTY", "Qty", 7, "0"), F("FREE_QTY", "Free", 6, "0"), F("CASE_NO", "Case No", 8)}
        Totals = {F("", "Total Qty", 0, "0", "QTY"), F("", "Total Free", 0, "0", "FREE_QTY")}
    End Sub

End Class

Public Class bsPacklistTablet
    Inherits PacklistLayout
End Class
