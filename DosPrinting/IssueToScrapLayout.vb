''' <summary>The layout of stock issued to scrap (SndRptSamIssueToScrap, also named spSndRptSamIssueToScrap; SndRptNonSalebaleStnDocument).</summary>
Public Class IssueToScrapLayout
    Inherits DosDocument

    Public Sub New()
        Title = "ISSUE TO SCRAP" : PartyCaption = "Issued To"
        Header = {F("DOC_NO", "Doc No"), F("DOC_DATE", "Date", 0, "dd/MM/yyyy"), F("REF_NO", "Ref No")}
        Columns = {F("#", "Sr", 3, "0"), F("PROD_NAME", "Product", 26), F("PACK", "Pack", 6), F("BATCH_NO", "Batch", 10), F("EXP_DATE", "Exp.", 5, "MM/yy"),
                   F("QTY", "Qty", 6, "0"), F("RATE", "Rate", 8, "0.00"), F("AMOUNT", "Value", 10, "0.00"), F("REASON", "Reason", 14)}
        Totals = {F("", "Total Qty", 0, "0", "QTY"), F("NET_AMT", "Total Value", 0, "0.00", "AMOUNT")}
    End Sub

End Class

Public Class bsIssueToScrapDorrilio
    Inherits IssueToScrapLayout
End Class

Public Class bsIssueToScrapElan
    Inherits IssueToScrapLayout
End Class

Public Class bsIssuetoScrapElrito
    Inherits IssueToScrapLayout
End Class

Public Class bsIssueToScrapGarvefen
    Inherits IssueToScrapLayout
End Class

Public Class bsIssueToScrapHexagon
    Inherits IssueToScrapLayout
End Class

Public Class bsIssueToScrapSted
    Inherits IssueToScrapLayout
End Class

Public Class bsIssueToScrapZen
    Inherits IssueToScrapLayout
End Class

Public Class bsIssueToScrapZenririx
    Inherits IssueToScrapLayout
End Class
